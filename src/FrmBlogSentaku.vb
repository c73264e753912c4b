Imports System.Runtime.InteropServices

''' <summary>
''' Dialog that lists the blog accounts usable under the current setting. It stores the user's
''' checked choices as a comma list under blog/ChooseBlog in a per-machine, per-user ini file.
''' </summary>
Public Class FrmBlogSentaku
    ''' <summary>
    ''' Holds the setting whose per-service account data builds the list. It is given through
    ''' SetName before Load runs StartUp, and it is swapped after the authentication dialog.
    ''' </summary>
    Private _settings As XMLDatablg

    Private Sub FrmBlogSentaku_Load(sender As Object, e As EventArgs) Handles Me.Load
        CCommon.GetAccountNameList()
        ' The setting must be in place before StartUp, which closes the form when it is Nothing.
        ' CheckRead comes after StartUp so the items it checks already exist.
        Me.SetName = frmBlogMain.m_SettingName
        StartUp()
        CheckRead()
        clbBlogItem.CheckOnClick = True
    End Sub
    Private Sub CheckRead()
        'チェックをいれる
        Try
            'iniファイルから読み込み
            Dim ChkTmp() As String = GetIni("blog", "ChooseBlog", "", _
                                                   frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini").Split(",")
            If ChkTmp.Length <= 0 Then
                Exit Sub
            Else
                ' Every list item whose text equals a saved entry is checked. Saved entries that
                ' match no current item are ignored.
                For CtLst1 As Int32 = 0 To clbBlogItem.Items.Count - 1
                    For CtLst2 As Int32 = 0 To ChkTmp.Length - 1
                        If clbBlogItem.Items(CtLst1) = ChkTmp(CtLst2) Then
                            clbBlogItem.SetItemChecked(CtLst1, True)
                            Continue For
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Exit Sub
        End Try
    End Sub
    Private Sub StartUp()
        'SNS初期設定のハンドル情報を再読み込み

        '認証画面の設定が必要であると判断
        If _settings Is Nothing Then
            '認証設定ボタンを消し、認証設定の呼び出しを指示
            btnNinsho.Visible = False
            ' With no setting, the form warns the user and closes itself without building the
            ' list.
            MsgBox("認証設定がありません。" & vbCrLf & "認証設定を選択してください。", MsgBoxStyle.Exclamation, "認証設定がありません")
            Me.Close()
            Exit Sub
        End If
        '使用可能リストの作成
        Try
            ' Clearing first lets StartUp run again after re-authentication without duplicating
            ' items.
            Me.clbBlogItem.Items.Clear()

            ' Covers seven service slots (0 to 6), each with five account slots (0 to 4). A
            ' missing service entry is skipped.
            For SnsIdx As Int32 = 0 To 6
                If _settings.BlgPerData(SnsIdx) Is Nothing Then
                    Continue For
                End If
                For DatIdx As Int32 = 0 To 4
                    ' An account is listed only when its Id, UserName and Password are all
                    ' non-empty.
                    If (String.IsNullOrEmpty(_settings.BlgPerData(SnsIdx).Id(DatIdx))) Or _
                    (String.IsNullOrEmpty(_settings.BlgPerData(SnsIdx).UserName(DatIdx))) Or _
                    (String.IsNullOrEmpty(_settings.BlgPerData(SnsIdx).Password(DatIdx))) Then
                        '情報不足なのでPASS
                    Else
                        '必要な情報分満たされる場合
                        Dim PrvJudge As String = PreviewJudge(SnsIdx)
                        ' The item text is the service name, " -" and the 1-based account number,
                        ' so account index 2 of an enabled service becomes "name -3". CheckRead
                        ' and BtnSave compare and store this same text.
                        If Not String.IsNullOrEmpty(PrvJudge) Then
                            clbBlogItem.Items.Add(PrvJudge & " -" & (DatIdx + 1).ToString())
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Exit Sub
        End Try
    End Sub
    Private Function PreviewJudge(ByVal sIdx As Int32) As String
        '使用可能判定
        Dim strIdx As String = String.Empty

        ' Only a service whose right equals 1 in frmBlogMain.sSts gives its name. Any other value
        ' yields an empty result, which StartUp skips.
        If frmBlogMain.sSts(sIdx).right = 1 Then
            '有効にする
            strIdx = frmBlogMain.sSts(sIdx).servName
        End If

        Return strIdx
    End Function

    Private Sub BtnNinsho_Click(sender As Object, e As EventArgs) Handles btnNinsho.Click
        Using frmBS As New frmBlogSetting
            Try
                '認証画面を開く
                frmBS.StartPosition = FormStartPosition.CenterParent
                ' The dialog opens modally with the current setting name, and Using disposes it
                ' after it closes.
                frmBS.SetName = _settings.SettingName
                frmBS.ShowDialog()
            Catch ex As Exception
                MsgBox("認証設定画面を開けませんでした", MsgBoxStyle.Exclamation, "認証画面を開けませんでした")
                CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
                Exit Sub
            End Try
        End Using

        'XMLの再読み込み
        Dim recfg() As XMLDatablg = XMLData.XMLReader("")
        Try
            '再設定
            For CtLst As Int32 = 0 To recfg.Length - 1
                If recfg(CtLst).SettingName = _settings.SettingName Then
                    _settings = recfg(CtLst)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            ' Exit Try still runs Finally, and the list is then rebuilt.
            Exit Try
        Finally
            'XML関連オブジェクトの破棄
            If Not recfg Is Nothing Then
                recfg = Nothing
            End If
        End Try

        ' Rebuilding clears the list, so checks made since the last save are replaced by those
        ' read from the ini file.
        StartUp()
        CheckRead()
    End Sub

    Private Sub BtnAllClear_Click(sender As Object, e As EventArgs) Handles btnAllClear.Click
        'チェックを全てクリアする
        Try
            ' Answering No leaves every check as it is.
            If MsgBox("チェックをクリアします。よろしいでしょうか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "クリア確認") = _
                MsgBoxResult.No Then
                Exit Sub
            End If
            For CtLst As Int32 = 0 To clbBlogItem.Items.Count - 1
                clbBlogItem.SetItemCheckState(CtLst, CheckState.Unchecked)
            Next
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Exit Sub
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim tmpChk As String = ""
        Try
            For CtLst As Int32 = 0 To clbBlogItem.Items.Count - 1
                If clbBlogItem.GetItemChecked(CtLst) Then
                    ' Checked item texts are joined with commas, e.g. "A -1,B -2,", and the
                    ' trailing comma is trimmed next. With nothing checked, the key is written
                    ' empty.
                    tmpChk = tmpChk & clbBlogItem.Items(CtLst) & ","
                End If
            Next
            If tmpChk.EndsWith(",") Then
                tmpChk = tmpChk.TrimEnd(",")
            End If


            PutIni("blog", "ChooseBlog", tmpChk, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")

            MsgBox("保存しました。", MsgBoxStyle.Information, "保存完了")
            ' The form closes after the write and the confirmation. An exception shows an error
            ' and keeps it open.
            Me.Close()
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Write-only: the form keeps the setting but offers no way to read it back.
    ''' </summary>
    Public WriteOnly Property SetName() As XMLDatablg
        Set(value As XMLDatablg)
            _settings = value
        End Set
    End Property
    Public Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        '初期設定読み込み
        Dim Temp As String
        ' GetPrivateProfileString fills the buffer with a null-terminated value, so at most 1023
        ' characters come back. The text before the first Chr(0) is returned.
        Temp = Space(1024) '1024文字分のスペースを返す
        GetPrivateProfileString(ApName, KeyName, Defaults, Temp, Len(Temp), Filename)
        GetIni = Strings.Left(Temp, InStr(Temp, Chr(0)) - 1)
    End Function
    Public Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        ' Writes the value under the given section and key of the ini file, which
        ' WritePrivateProfileString creates if it does not exist.
        WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub

End Class
