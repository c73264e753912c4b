Imports System.Reflection

''' <summary>
''' Answers the program's modal windows while it waits on them: message boxes are closed with
''' Yes (OK) and their "title: text" kept in Messages; other windows are handed to the handler queued
''' for their Name by OnShown, which runs from the window's own message loop, so that the windows
''' it opens in turn are answered too.
''' </summary>
Public Module Dialogs
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The first exception thrown by a handler.</summary>
    Public Failure As Exception
    Private ReadOnly handlers As New Dictionary(Of String, Queue(Of Action(Of Form)))
    Private ReadOnly seen As New HashSet(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 100}

    Public Sub Start()
        timer.Start()
    End Sub

    Public Sub OnShown(formName As String, handler As Action(Of Form))
        If Not handlers.ContainsKey(formName) Then handlers(formName) = New Queue(Of Action(Of Form))
        handlers(formName).Enqueue(handler)
    End Sub

    ''' <summary>The last message box's "title: text".</summary>
    Public Function LastMessage() As String
        Return If(Messages.Count = 0, "", Messages(Messages.Count - 1))
    End Function

    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse seen.Contains(f) Then Continue For
            Dim name As String = f.GetType().Name
            If name = "MessageBoxForm" Then
                seen.Add(f)
                Messages.Add(f.Text & ": " & CStr(Field(f, "msgbox_text")))
                f.DialogResult = DialogResult.Yes
                Continue For
            End If
            Dim key As String = If(name = "DialogForm", "FileDialog", f.Name)
            If handlers.ContainsKey(key) AndAlso handlers(key).Count > 0 Then
                seen.Add(f)
                Answer(f, handlers(key).Dequeue())
            End If
        Next
    End Sub

    ''' <summary>Runs the handler later from the window's message loop; a failure closes the window and is kept.</summary>
    Private Sub Answer(f As Form, handler As Action(Of Form))
        f.BeginInvoke(New Action(
            Sub()
                Try
                    handler(f)
                Catch ex As Exception
                    If Failure Is Nothing Then Failure = ex
                    f.Close()
                End Try
            End Sub))
    End Sub

    ''' <summary>Chooses fileName in an open file dialog window.</summary>
    Public Sub ChooseFile(dialogForm As Form, fileName As String)
        Dim owner As Object = Field(dialogForm, "owner")
        CType(Field(owner, "fileNameComboBox"), ComboBox).Text = fileName
        CType(Field(owner, "openSaveButton"), Button).PerformClick()
    End Sub

    Public Function Field(target As Object, name As String) As Object
        Dim t As Type = target.GetType()
        While t IsNot Nothing
            Dim fi As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If fi IsNot Nothing Then Return fi.GetValue(target)
            t = t.BaseType
        End While
        Throw New MissingFieldException(target.GetType().Name, name)
    End Function

    ''' <summary>A control of the form by name.</summary>
    Public Function Ctl(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function
End Module
