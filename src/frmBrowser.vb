Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Preview window that remembers its size and position. It uses the same per-machine, per-user ini
''' file and blog section as the blog selection dialog, with its own keys.
''' </summary>
Public Class frmBrowser


    Private Sub FrmBrowser_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'ウィンドウサイズ・位置記憶
        ' A minimized window's place and size are not its own, so the last saved ones stay.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        ' The Integer size and position values are written as text through implicit conversion.
        PutIni("blog", "PrevHeight", Me.Height, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        PutIni("blog", "PrevWidth", Me.Width, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        PutIni("blog", "PrevTop", Me.Top, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        PutIni("blog", "PrevLeft", Me.Left, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
    End Sub

    Private Sub FrmBrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ウィンドウサイズ・位置復元
        Me.Height = GetIni("blog", "PrevHeight", "483", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        Me.Width = GetIni("blog", "PrevWidth", "693", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        Me.Top = GetIni("blog", "PrevTop", "30", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        Me.Left = GetIni("blog", "PrevLeft", "30", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
    End Sub

    Public Sub UrlGet(ByVal UrlString As String)
        ' GetFullPath resolves a relative path against the current directory, so the preview
        ' control always receives an absolute local path.
        WBBPreview.Navigate(System.IO.Path.GetFullPath(UrlString))
    End Sub
    Public Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        '初期設定読み込み
        Dim Temp As String
        ' The 255-character buffer limits a read value to 254 characters. The text before the
        ' first Chr(0) is returned.
        Temp = Space(255) '255文字分のスペースを返す
        GetPrivateProfileString(ApName, KeyName, Defaults, Temp, Len(Temp), Filename)
        GetIni = Strings.Left(Temp, InStr(Temp, Chr(0)) - 1)
    End Function
    Public Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub

End Class
