Imports System.IO
Imports System.Text

''' <summary>ログ出力（dirName のログファイルに日時つきで1行追記）</summary>
Public Module CLogger
    Public Sub ErrLog(dirName As String, text As String)
        WriteLog(dirName & "error.log", text)
    End Sub

    Public Sub InfoLog(dirName As String, text As String)
        WriteLog(dirName & "info.log", text)
    End Sub

    Public Sub DebugLog(dirName As String, text As String)
        WriteLog(dirName & "debug.log", text)
    End Sub

    Private Sub WriteLog(fileName As String, text As String)
        ' Each call opens the file, appends one line and closes it, creating the file if it is
        ' missing; the folder must already exist, and dirName must end with a separator because
        ' the name is joined by plain concatenation.
        File.AppendAllText(fileName, Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & text & vbCrLf, Encoding.UTF8)
    End Sub
End Module
