''' <summary>
''' Started by the tests in place of braravik.exe (mono braravik.Tests.exe [data file]), so that the
''' program sees the command line a user gives it. It runs the program's own entry point; once the
''' main window is idle, it runs the scenario named by BRARAVIK_SCENARIO against it and closes it.
''' Prints "MSG: title: text" for each message box, "FAIL: ..." when the scenario throws.
''' </summary>
Public Module Host
    Public Sub Main()
        Dim scenario As String = Environment.GetEnvironmentVariable("BRARAVIK_SCENARIO")
        Dim started As Boolean = False
        Dim failed As Boolean = False
        Dialogs.Start()
        AddHandler Application.Idle,
            Sub()
                Dim main As Form = Application.OpenForms("frmBlogMain")
                If started OrElse main Is Nothing OrElse Not main.Visible Then Return
                started = True
                Try
                    GetType(Scenarios).GetMethod(scenario).Invoke(Nothing, {main})
                Catch ex As Exception
                    Console.WriteLine("FAIL: " & If(ex.InnerException, ex).ToString())
                    failed = True
                End Try
                If Dialogs.Failure IsNot Nothing Then
                    Console.WriteLine("FAIL: " & Dialogs.Failure.ToString())
                    failed = True
                End If
                main.Close()
            End Sub
        GetType(frmBlogMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        For Each msg As String In Dialogs.Messages
            Console.WriteLine("MSG: " & msg.Replace(vbCrLf, " "))
        Next
        Console.Out.Flush()
        Environment.Exit(If(failed, 1, 0))
    End Sub
End Module
