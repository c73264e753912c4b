''' <summary>共通処理</summary>
Public Module CCommon
    ''' <summary>
    ''' 現在の認証設定を BlogSettings.xml から読み直す。設定名がまだない起動時は、終了時に ini に保存した設定名で探す。
    ''' </summary>
    Public Sub GetAccountNameList()
        ' With no current setting object there is nothing to match against, so nothing is
        ' reloaded.
        If frmBlogMain.m_SettingName Is Nothing Then Exit Sub
        Dim name As String = frmBlogMain.m_SettingName.SettingName
        If String.IsNullOrEmpty(name) Then
            ' The ini file name is per machine and user: DirName, then machine name, a hyphen,
            ' user name and sns.ini.
            name = frmBlogMain.GetIni("blog", "SettingName", "", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        End If
        Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")
        If xmlBLG Is Nothing Then Exit Sub
        For Each bld As XMLDatablg In xmlBLG
            ' The first setting with a matching name wins; if nothing matches or the file cannot
            ' be read, m_SettingName is kept as it was.
            If bld.SettingName = name Then
                frmBlogMain.m_SettingName = bld
                Exit For
            End If
        Next
    End Sub
End Module
