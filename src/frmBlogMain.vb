' Main window for writing, posting, listing and deleting blog entries over XML-RPC, with settings
' and templates kept in XML files and window state kept in a per-machine, per-user ini file. On
' load it chooses a data folder from the command-line argument and merges settings and template
' files found in other folders into the startup folder's B_SNS folder. It then restores the window
' geometry and fills the shared service-to-endpoint table that every remote call uses to build its
' URL. ControlSet switches the same controls between a compose mode and a list mode. Sending walks
' the comma-separated blog list stored in the ini, finds each entry's account from the current
' setting by name prefix and trailing digit, uploads the images the body refers to, swaps their
' local paths for the returned URLs, and then posts.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports CookComputing.XmlRpc

''' <summary>
''' One form serves both modes; the Shared fields keep the endpoint table, current setting, data
''' folder and image list at class level rather than per window.
''' </summary>
Public Class frmBlogMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Maps each enabled service name to its XML-RPC endpoint. ProctSet fills it during load, and
    ''' each call site here looks up its URL by the blog entry name with its last three characters
    ''' removed. Being Shared, it is one table for every instance of the form.
    ''' </summary>
    Public Shared BlogItems As New Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' The authentication setting in use. Dialogs replace it, and ListPreview, BtnSend_Click and
    ''' BtnDelete_Click read the account id, user name and password from its BlgPerData by service
    ''' index and account number, so it has to be set before those run.
    ''' </summary>
    Public Shared m_SettingName As New XMLDatablg
    ''' <summary>
    ''' Starts as the startup folder. Load adds a trailing backslash and StartUpCheck redirects it
    ''' to the B_SNS\ or SNS\ subfolder. The ini file, logs, the preview page and converted images
    ''' all sit under it, so it must hold its final value before any GetIni call.
    ''' </summary>
    Public Shared DirName As String = Application.StartupPath
    ''' <summary>
    ''' Server records read by ProctSet; only records whose right is 1 reach BlogItems.
    ''' </summary>
    Public Shared sSts() As ServStatus
    Public Const msgTitle As String = "＠dream"
    ''' <summary>
    ''' Key-to-value items read from the file named on the command line. They fill lstBukken and
    ''' replace placeholders in templates, and they stay empty when the form starts without an
    ''' argument.
    ''' </summary>
    Private EachItems As New Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Tag menu label to HTML snippet, filled by HtmlTagSetting. The word test inside a snippet
    ''' marks where the selected text goes.
    ''' </summary>
    Private HtmlTagItems As New Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' The single preview window. BtnPreview_Click creates it and BlgPreview writes into it. A
    ''' failed preview sets it back to Nothing, so later edits stop refreshing it.
    ''' </summary>
    Private Shared _frmBrowserInstance As frmBrowser
    ''' <summary>各ブログからサーバ情報をファイルから読み込む</summary>
    Private Sub ProctSet()
        sSts = ReadServSt()
        ' Builds BlogItems in the order of each record's number. The outer loop walks the numbers
        ' 0 to the last index, and the inner loop finds the record carrying that number. Example:
        ' records numbered 2, 0, 1 are added in the order 0, 1, 2. The first match ends the inner
        ' search whether the record is enabled or not, and a number that no record carries is
        ' skipped.
        For Cnt As Integer = 0 To UBound(sSts)
            For PCnt As Integer = 0 To UBound(sSts)

                If Cnt = sSts(PCnt).number Then
                    ' Only records with right equal to 1 get an endpoint. Any other service stays
                    ' out of BlogItems, so BtnSend_Click passes over it and BlogListData returns
                    ' Nothing for it.
                    If sSts(PCnt).right = 1 Then
                        BlogItems.Add(sSts(PCnt).servName, sSts(PCnt).endPoint)
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Opens frmBlogSettings modally without handing it the current setting, unlike
    ''' BtnNinshoSettings_Click, and disposes it once it closes.
    ''' </summary>
    Private Sub BtnSettings_Click(sender As Object, e As EventArgs)
        Dim bSettings As New frmBlogSettings
        bSettings.ShowDialog()
        bSettings.Dispose()
    End Sub
    ''' <summary>テンプレート情報のコンボボックスリストに表示</summary>
    Private Sub TemplateSetting()
        ' Rebuilds the template list and keeps the user's choice: the selected name is saved
        ' before Clear, and after reloading, the index of the entry with the same name is selected
        ' again. If the name is gone, cnt stays 0 and the first entry is picked; if names repeat,
        ' the last match wins.
        Dim str As String = ""
        Dim cnt As Integer = 0
        If cmbTemp.Items.Count > 0 Then
            str = cmbTemp.SelectedItem
        End If
        cmbTemp.Items.Clear()
        ' TempReader is called with an empty path. A Nothing or empty result leaves the combo
        ' cleared with nothing selected.
        Dim template() As XMLTemplate = TempReader("")
        Try
            If template Is Nothing Then Exit Sub
            If template.Length = 0 Or template Is Nothing Then Exit Sub
            For TempCnt As Integer = 0 To template.Length - 1
                ' Every template is read, but only those whose ServiceName is blog are listed.
                If template(TempCnt).ServiceName = "blog" Then
                    cmbTemp.Items.Add(template(TempCnt).SettingName)
                End If
            Next
            For TempCnt As Integer = 0 To cmbTemp.Items.Count - 1
                If cmbTemp.Items(TempCnt) = str Then
                    cnt = TempCnt
                End If
            Next
            If cmbTemp.Items.Count > cnt Then
                ' Setting SelectedIndex raises CmbTemp_SelectedIndexChanged, which overwrites
                ' txtHonbun with the template text. Callers that need to keep the body save it
                ' first and restore it afterwards.
                cmbTemp.SelectedIndex = cnt
            Else
                If cmbTemp.Items.Count > 0 Then cmbTemp.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox("エラーが発生しました。" + vbCrLf _
                       + ex.Message, vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        Finally
            If Not template Is Nothing Then template = Nothing
        End Try
    End Sub

    ''' <summary>終了時処理</summary>    
    Private Sub FrmBlogMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Window geometry, the current setting and the template are stored under the blog section
        ' of a per-machine, per-user ini file. Example: machine PC1 and user user1 give DirName
        ' followed by PC1-user1sns.ini. FrmBlogMain_Load reads the same keys back, so the key
        ' names must match there.
        PutIni("blog", "FormHeight", Me.Height, DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        PutIni("blog", "FormWidth", Me.Width, DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        PutIni("blog", "FormTop", Me.Top, DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        PutIni("blog", "FormLeft", Me.Left, DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        ' When no setting is current, an empty setting name is stored.
        If (Not m_SettingName Is Nothing) Then
            PutIni("blog", "SettingName", m_SettingName.SettingName, DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        Else
            PutIni("blog", "SettingName", "", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        End If
        ' The template name is saved only when templates are in use. StartUpCheck hides cmbTemp
        ' when the form is started without a file argument.
        If cmbTemp.Visible = True Then
            PutIni("blog", "SettingTempName", cmbTemp.Text, DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        End If
    End Sub
    ''' <summary>XMLマージ</summary>    
    Private Sub MergeXML(_path As String)
        ' ファイルが存在しているか調べる
        Dim path As String = FilePathSet(Application.StartupPath)
        ' Both paths are given a trailing backslash before they are compared, so C:\app and
        ' C:\app\ count as the same folder, and merging the startup folder into itself is skipped.
        Dim oldPath = FilePathSet(_path)
        If path = oldPath Then
            Exit Sub
        End If
        ' Only a folder holding one of the two files is merged and then removed.
        If Directory.Exists(oldPath + "B_SNS") And (File.Exists(oldPath + "B_SNS\BlogSettings.xml") Or File.Exists(oldPath + "B_SNS\snsTemplate.xml")) Then
            If File.Exists(oldPath + "B_SNS\BlogSettings.xml") Then
                '認証設定書き込み
                MergeSettings(oldPath + "B_SNS\BlogSettings.xml", path + "B_SNS\BlogSettings.xml", True)
            End If
            'テンプレート書き込み
            If File.Exists(oldPath + "B_SNS\snsTemplate.xml") Then
                MergeTemplates(oldPath + "B_SNS\snsTemplate.xml", path + "B_SNS\snsTemplate.xml", True)
            End If
            ' Checked after both merges: the folder and its contents are deleted only when both
            ' merges have removed their source files. If either merge fails, its file remains and
            ' so does the folder.
            If File.Exists(oldPath + "B_SNS\BlogSettings.xml") = False _
            And File.Exists(oldPath + "B_SNS\snsTemplate.xml") = False Then
                Directory.Delete(oldPath + "B_SNS", True)
            End If
        End If
    End Sub
    ''' <summary>xmlファイルマージ</summary>    
    Private Sub MergeSettings(cPath As String, aPath As String, Optional ByVal DeleteFlg As Boolean = True)
        ' Merges every setting in cPath into aPath, renaming name clashes instead of overwriting.
        ' A source that reads as Nothing is deleted and nothing is merged. A missing target gets a
        ' plain copy of the source, and the source is then deleted. Otherwise each entry is
        ' appended to the target array and XMLWriter is called; the source is deleted only if that
        ' call returned True and DeleteFlg is set.
        Dim xmlBLG As XMLDatablg() = XMLReader(cPath)
        Dim newBLG As XMLDatablg() = XMLReader(aPath)
        Dim spCnt As Integer
        Dim cnt As Integer
        Dim ninshoCheck As Boolean = True
        Dim settingName As String = String.Empty
        Try
            If xmlBLG Is Nothing Then
                File.Delete(cPath)
                Exit Sub
            End If

            ' If the target exists but reads as Nothing, newBLG.Length raises an exception below.
            ' The catch reports it, and both files stay as they were because neither the write nor
            ' the delete is reached.
            If File.Exists(aPath) = False Then
                '統合先がない場合ファイルコピーして移動元書き込み実施
                File.Copy(cPath, aPath)
                File.Delete(cPath)
                InfoLog(DirName, "[MachineName:" + Environment.MachineName + " UserName:" + Environment.UserName + " DirPath:" + cPath + "] " + "ファイルコピー(認証設定)")
                Exit Sub
            End If
            For Each td As XMLDatablg In xmlBLG
                spCnt = 0
                settingName = td.SettingName
                ' Finds a free name. Each pass checks the candidate against every target name, and
                ' on a clash it builds the next candidate from the original name, not from the
                ' previous candidate. Example: if A and Aコピー(1) both exist, A becomes Aコピー(1),
                ' clashes again, then becomes Aコピー(2), which is kept.
                Do
                    ninshoCheck = False
                    For cnt = 0 To newBLG.Length - 1
                        If td.SettingName = newBLG(cnt).SettingName Then
                            ninshoCheck = True
                        End If
                    Next
                    If ninshoCheck = False Then
                        Exit Do
                    End If
                    spCnt = spCnt + 1
                    td.SettingName = settingName + "コピー(" + spCnt.ToString + ")"
                Loop
                '一致してないので追加書き込み
                ReDim Preserve newBLG(newBLG.Length)
                newBLG(newBLG.Length - 1) = td
                ' Logs the original and the final name of every merged entry, including ones that
                ' kept their name.
                InfoLog(DirName, "[MachineName:" + Environment.MachineName + " UserName:" + Environment.UserName + " DirPath:" + cPath + "] " + "設定名(認証設定):" + settingName + " → " + td.SettingName)
            Next

            ' XMLWriter is given only the array. aPath is used for reading, the existence check
            ' and the copy, and XMLWriter decides where the merged data is written.
            If XMLWriter(newBLG) = True And DeleteFlg = True Then
                File.Delete(cPath)
            End If
        Catch ex As Exception
            ' Any exception shows the message and logs the stack trace. The source file is kept,
            ' because the delete is never reached.
            MsgBox("エラーが発生しました。" + vbCrLf _
                       + ex.Message, vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        Finally
            If Not newBLG Is Nothing Then newBLG = Nothing
            If Not xmlBLG Is Nothing Then xmlBLG = Nothing
        End Try
    End Sub
    ''' <summary>xmlテンプレファイルマージ</summary>    
    Private Sub MergeTemplates(cPath As String, aPath As String, Optional ByVal DeleteFlg As Boolean = True)
        ' Same procedure as MergeSettings, applied to templates through TempReader and TempWriter.
        ' Clashing template names get the same numbered suffix, built from the original name.
        Dim xmlTemp As XMLTemplate() = TempReader(cPath)
        Dim newTemp As XMLTemplate() = TempReader(aPath)
        Dim spCnt As Integer
        Dim cnt As Integer
        Dim tempCheck As Boolean = True
        Dim settingName As String = String.Empty

        Try
            If xmlTemp Is Nothing Then
                File.Delete(cPath)
                Exit Sub
            End If

            If File.Exists(aPath) = False Then
                '統合先がない場合ファイルコピーして移動元書き込み実施
                File.Copy(cPath, aPath)
                File.Delete(cPath)
                InfoLog(DirName, "[MachineName:" + Environment.MachineName + " UserName:" + Environment.UserName + " DirPath:" + cPath + "] " + "ファイルコピー(Template設定)")
                Exit Sub
            End If

            For Each td As XMLTemplate In xmlTemp
                spCnt = 0
                settingName = td.SettingName
                Do
                    tempCheck = False
                    For cnt = 0 To newTemp.Length - 1
                        If td.SettingName = newTemp(cnt).SettingName Then
                            tempCheck = True
                        End If
                    Next
                    If tempCheck = False Then
                        Exit Do
                    End If
                    spCnt = spCnt + 1
                    td.SettingName = settingName + "コピー(" + spCnt.ToString + ")"
                Loop
                '一致してないので追加書き込み
                ReDim Preserve newTemp(newTemp.Length)
                newTemp(newTemp.Length - 1) = td
                InfoLog(DirName, "[MachineName:" + Environment.MachineName + " UserName:" + Environment.UserName + " DirPath:" + cPath + "] " + "設定名(Template設定):" + settingName + " → " + td.SettingName)
            Next

            ' The source is removed only after a successful write when DeleteFlg is set.
            ' BtnSecret_Click passes False so that the imported file is kept.
            If TempWriter(newTemp) = True And DeleteFlg = True Then
                File.Delete(cPath)
            End If
        Catch ex As Exception
            MsgBox("エラーが発生しました。" + vbCrLf _
                       + ex.Message, vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        Finally
            If Not newTemp Is Nothing Then newTemp = Nothing
            If Not xmlTemp Is Nothing Then xmlTemp = Nothing
        End Try
    End Sub

    ''' <summary>初期表示</summary>    
    Private Sub FrmBlogMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Must run first, because later code appends file names directly onto DirName.
        DirName = FilePathSet(DirName)
        ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        '// ToolTipの設定を行う
        With ToolTip1
            '// ToolTipを表示するまでのマウスのホバー時間
            .InitialDelay = 500
            '// 2つ目のToolTipに移る際のマウスのホバー時間
            .ReshowDelay = 2000
            '// ToolTipを自動で表示し続ける時間
            .AutoPopDelay = 20000
            '// フォームがアクティブでない場合でもホバー時にToolTipを表示するかどうか？
            .ShowAlways = True
        End With
        'コントロールに関連づけるToolTipを設定する
        ToolTip1.SetToolTip(btnJugemAdjust, "JUGEMへの投稿時間がずれてしまう場合の設定です")

        ' blogStatus.xml is looked for in the startup folder itself, not in DirName, because
        ' StartUpCheck has not yet redirected DirName at this point.
        If Not File.Exists(FilePathSet(Application.StartupPath) & "blogStatus.xml") Then
            MsgBox("設定ファイルがありません！", vbExclamation + vbOKOnly, "エラー")
            Me.Close()
        End If
        'XML マージするか確認
        StartUpCheck()

        Try
            'XMLマージ
            MergeXML(Path.GetFullPath("."))
            MergeXML(Path.GetFullPath(Environment.GetFolderPath(Environment.SpecialFolder.Desktop)))
            MergeXML(Path.GetFullPath(Environment.GetFolderPath(Environment.SpecialFolder.System)))
            MergeXML(Path.GetFullPath(Environment.GetFolderPath(Environment.SpecialFolder.Programs)))
        Catch ex As Exception
        End Try

        ' Saved geometry is read as text and converted to numbers. The defaults are 604 high by
        ' 892 wide at position 30,30.
        Dim y As Long = CType(GetIni("blog", "FormHeight", "604", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini"), Long)
        Dim x As Long = CType(GetIni("blog", "FormWidth", "892", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini"), Long)
        Dim formTop As Long = CType(GetIni("blog", "FormTop", "30", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini"), Long)
        Dim formLeft As Long = CType(GetIni("blog", "FormLeft", "30", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini"), Long)
        ' Keeps the window on the working area. Negative positions become 0, the size is capped at
        ' the area, and the position is pulled back so the far edge fits. Example: with an area
        ' 1040 high, a saved height of 604 and top of 900 give top 1040 - 604 = 436; a saved
        ' height of 1200 becomes 1040 with top 0.
        formTop = IIf(formTop < 0, 0, formTop)
        formLeft = IIf(formLeft < 0, 0, formLeft)
        y = IIf(y > Screen.GetWorkingArea(Me).Height, Screen.GetWorkingArea(Me).Height, y)
        x = IIf(x > Screen.GetWorkingArea(Me).Width, Screen.GetWorkingArea(Me).Width, x)
        formTop = IIf(formTop > Screen.GetWorkingArea(Me).Height - y, Screen.GetWorkingArea(Me).Height - y, formTop)
        formLeft = IIf(formLeft > Screen.GetWorkingArea(Me).Width - x, Screen.GetWorkingArea(Me).Width - x, formLeft)
        Me.Height = CType(y, Integer)
        Me.Width = CType(x, Integer)
        Me.Top = CType(formTop, Integer)
        Me.Left = CType(formLeft, Integer)
        'コンボボックスに登録
        TemplateSetting()
        If cmbTemp.Items.Count > 0 Then cmbTemp.SelectedIndex = 0
        GetAccountNameList()
        ' BlogItems must be filled before any list, send or delete call looks up an endpoint.
        ProctSet()
        HtmlTagSetting()
        ' Starts in compose mode. ControlSet also keeps the template-item controls hidden when
        ' StartUpCheck has disabled btnTempSettings.
        ControlSet(True)
        'DGVBlogData  読み取り専用
        DGVBlogData.ReadOnly = True
        ' The last template name is restored only when templates are enabled.
        If cmbTemp.Visible = True Then
            cmbTemp.Text = GetIni("blog", "SettingTempName", "", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")
        End If
        If cmbTemp.Text = "指定なし" And cmbTemp.Items.Count > 0 Then cmbTemp.SelectedIndex = 0
        ' Without templates, the body that was filled while the hidden combo was loaded is
        ' cleared, so the user starts from an empty body.
        If cmbTemp.Visible = False Then
            txtHonbun.Text = String.Empty
        End If
        SettingNameLabel()
    End Sub
    ''' <summary>新規追加ボタン押下処理</summary>    
    Private Sub BtnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        ControlSet(True)
    End Sub

    ''' <summary>編集ボタン押下処理</summary>    
    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        ' ControlSet(False) hides pnlEdit, so the panel is shown again before the grid is loaded.
        ControlSet(False)
        pnlEdit.Visible = True
        ListPreview()

    End Sub
    ''' <summary>ブログ名置換（一覧表示のため）]</summary>    
    Private Function BlgIndexRe(blgNm As String)
        ' Maps a blog entry name to its BlgPerData index by prefix. Example: gooXY3 gives 2. A
        ' name that matches no prefix also gives 0, the same as the first service. The return type
        ' is Object, so callers convert the result.
        If blgNm.StartsWith("FC2") Then
            Return 0
        End If
        If blgNm.StartsWith("DTI") Then
            Return 1
        End If
        If blgNm.StartsWith("goo") Then
            Return 2
        End If
        If blgNm.StartsWith("seesaa") Then
            Return 3
        End If
        If blgNm.StartsWith("JUGEM") Then
            Return 4
        End If
        If blgNm.StartsWith("ココログ") Then
            Return 5
        End If
        If blgNm.StartsWith("ウェブリブログ") Then
            Return 6
        End If
        Return 0
    End Function
    ''' <summary>ブログ名置換（一覧表示のため）]</summary>    
    Private Function BlgNameRe(blgNm As Integer) As String
        ' Inverse of BlgIndexRe for the indexes 0 to 6.
        If blgNm = 0 Then
            Return "FC2"
        End If
        If blgNm = 1 Then
            Return "DTI"
        End If
        If blgNm = 2 Then
            Return "goo"
        End If
        If blgNm = 3 Then
            Return "seesaa"
        End If
        If blgNm = 4 Then
            Return "JUGEM"
        End If
        If blgNm = 5 Then
            Return "ココログ"
        End If
        If blgNm = 6 Then
            Return "ウェブリブログ"
        End If
        Return CInt(0)
    End Function

    ''' <summary>一覧情報リスト表示処理]</summary>    
    Private Sub ListPreview()
        ' Starts from an empty grid so that the row counter gCnt below matches the row indexes.
        DGVBlogData.Rows.Clear()

        Dim chooseBlg As String
        ' ChooseBlog holds a comma-separated list of blog entries. Removing an entry's last three
        ' characters gives the BlogItems key, and its last character, a digit, is the 1-based
        ' account number. Example: gooXY3 uses service key goo, BlgPerData(2), and account index 3
        ' - 1 = 2.
        chooseBlg = GetIni("blog", "ChooseBlog", "", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")

        If String.IsNullOrEmpty(chooseBlg) Then
            MsgBox("表示ブログ設定がありません。表示ブログ設定ボタンを押下し表示ブログを選んでください。", vbInformation + vbOKOnly, "表示ブログ設定なし")
            Exit Sub
        End If

        ' With no current setting, or no per-service data in it, nothing is listed and no message
        ' is shown.
        If m_SettingName Is Nothing Then
        ElseIf m_SettingName.BlgPerData Is Nothing Then
        Else

            Dim lstBlg As String() = chooseBlg.Split(",")
            Dim waitDia As WaitDialog
            waitDia = New WaitDialog
            waitDia.Owner = Me
            waitDia.MainMsg = "ブログ情報を取得しています……"
            ' One progress step for each blog entry.
            waitDia.ProgressMax = lstBlg.Length
            waitDia.ProgressMin = 0
            waitDia.ProgressStep = 1
            waitDia.ProgressValue = 0
            waitDia.ProgressMsg = ""

            'WAIT画面が表示している間、他のフォームを触らせない
            Me.Enabled = False
            waitDia.Show()

            Try

                'ブログ取得
                Dim uBlog As BlogList()
                ReDim uBlog(lstBlg.Length * 20)
                Dim gCnt As Integer = 0
                For lCnt As Integer = 0 To lstBlg.Length - 1
                    waitDia.SubMsg = "『" + lstBlg(lCnt) + "』 の一覧を取得中"
                    ' DoEvents lets the wait dialog repaint between the blocking XML-RPC calls.
                    Application.DoEvents()
                    waitDia.PerformStep()
                    ' Not (empty Or empty Or empty) means the id, user name and password must all
                    ' be present. An entry lacking any of them is skipped without a message.
                    If Not (String.IsNullOrEmpty(m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).Id(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1)) _
                        Or String.IsNullOrEmpty(m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).UserName(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1)) _
                        Or String.IsNullOrEmpty(m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).Password(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1))) Then

                        ' Asks for the latest 20 posts of this entry.
                        Dim sBlgLst As BlogList() = BlogListData(lstBlg(lCnt), m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).Id(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).UserName(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).Password(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), 20)

                        If Not sBlgLst Is Nothing Then
                            For gLstCnt As Integer = 0 To sBlgLst.Length - 1
                                ' Posts without a date are dropped. This also drops the extra
                                ' element at the end of the array from BlogListData, whose fields
                                ' are all Nothing.
                                If Not sBlgLst(gLstCnt).blogDate Is Nothing Then
                                    DGVBlogData.Rows.Add()
                                    DGVBlogData.Rows(gCnt).Cells(clmBlog.Index).Value = sBlgLst(gLstCnt).blogName
                                    ' Storing a Date value with format G shows the general date
                                    ' and time and lets the later sort compare dates.
                                    DGVBlogData.Rows(gCnt).Cells(clmDate.Index).ValueType = GetType(Date)
                                    DGVBlogData.Rows(gCnt).Cells(clmDate.Index).Style.Format = "G"
                                    DGVBlogData.Rows(gCnt).Cells(clmDate.Index).Value = CDate(sBlgLst(gLstCnt).blogDate)
                                    DGVBlogData.Rows(gCnt).Cells(clmTitle.Index).Value = sBlgLst(gLstCnt).blogTitle
                                    DGVBlogData.Rows(gCnt).Cells(clmHonbun.Index).Value = sBlgLst(gLstCnt).blogHonbun
                                    DGVBlogData.Rows(gCnt).Cells(clmURL.Index).Value = sBlgLst(gLstCnt).blogURL
                                    ' The post id is kept in the row so that BtnDelete_Click can
                                    ' delete the post by it.
                                    DGVBlogData.Rows(gCnt).Cells(clmPostId.Index).Value = sBlgLst(gLstCnt).blogNum
                                    gCnt = gCnt + 1
                                End If
                            Next
                        End If
                    End If
                Next
                ' The date cells hold Date values, so this sort orders by date, not by text.
                DGVBlogData.Sort(clmDate, System.ComponentModel.ListSortDirection.Descending)
            Catch ex As Exception
                MsgBox("エラーが発生しました。" + vbCrLf _
                           + ex.Message, vbExclamation + vbOKOnly, "エラー")
                ErrLog(DirName, ex.StackTrace)
            Finally
                Me.Activate()
                waitDia.Close()

                'WAIT画面が閉じたら、他のフォームを触れるようにする
                Me.Enabled = True
            End Try
        End If
    End Sub
    ''' <summary>ブログ一覧情報を返す]</summary>    
    Public Function BlogListData(blogName As String, blogID As String, userName As String, password As String, num As Integer)
        ' Returns the recent posts of one entry as BlogList items. It returns Nothing when the
        ' service has no endpoint, the server returns no posts or raises a fault, or any other
        ' error occurs. The reply is read late-bound: each post is a struct whose keys are matched
        ' by name.
        Dim blg As IProxtBlogGet = CType(XmlRpcProxyGen.Create(GetType(IProxtBlogGet)), IProxtBlogGet)
        ' The entry's last three characters are removed to get the service key, as in ListPreview.
        If BlogItems(blogName.Substring(0, blogName.Length - 3)) Is Nothing Then
            Return Nothing
        End If

        ' The proxy URL comes from CProxt.ProxtReturn, which is given the endpoint and the blog
        ' id.
        blg.Url = CStr(CProxt.ProxtReturn(BlogItems(blogName.Substring(0, blogName.Length - 3)), blogID, ""))
        Try
            Dim result As Object = blg.GetRecentPosts(blogID, userName, password, num)
            ' An empty reply gives Nothing rather than an empty array.
            If result.length = 0 Then
                Return Nothing
            End If

            Dim spCnt(5) As Integer
            Dim cnt As Integer
            Dim retList() As BlogList
            For cnt = 0 To CInt(result(0).keys.count - 1)
                If result(0).keys(cnt) = "dateCreated" Then
                    spCnt(0) = cnt
                ElseIf result(0).keys(cnt) = "title" Then
                    spCnt(1) = cnt
                ElseIf result(0).keys(cnt) = "description" Then
                    spCnt(2) = cnt
                ElseIf result(0).keys(cnt) = "link" Then
                    spCnt(3) = cnt
                ElseIf result(0).keys(cnt) = "postid" Then
                    spCnt(4) = cnt
                End If
            Next
            ' ReDim with result.Length gives one element more than there are posts; the extra
            ' element keeps Nothing fields.
            ReDim retList(CInt(result.Length))

            For ndaCnt As Integer = 0 To CInt(result.Length - 1)
                retList(ndaCnt).blogName = blogName
                For ndaCat As Integer = 0 To CInt(result(ndaCnt).keys.count - 1)
                    ' Keys are matched by name for each post, so their order may differ from post
                    ' to post, and keys not listed here are ignored.
                    If result(ndaCnt).keys(ndaCat) = "dateCreated" Then
                        retList(ndaCnt).blogDate = result(ndaCnt).Values(ndaCat)
                    ElseIf result(ndaCnt).keys(ndaCat) = "title" Then
                        retList(ndaCnt).blogTitle = result(ndaCnt).Values(ndaCat)
                    ElseIf result(ndaCnt).keys(ndaCat) = "description" Then
                        ' Descriptions under 100 characters are kept whole, and longer ones are
                        ' cut to their first 50 characters for the grid. Example: a description of
                        ' 120 characters shows as 50.
                        If result(ndaCnt).Values(ndaCat).ToString.Length < 100 Then
                            retList(ndaCnt).blogHonbun = result(ndaCnt).Values(ndaCat).ToString
                        Else
                            retList(ndaCnt).blogHonbun = result(ndaCnt).Values(ndaCat).ToString.Substring(0, 50)
                        End If
                    ElseIf result(ndaCnt).keys(ndaCat) = "link" Then
                        retList(ndaCnt).blogURL = result(ndaCnt).Values(ndaCat)
                    ElseIf result(ndaCnt).keys(ndaCat) = "postid" Then
                        retList(ndaCnt).blogNum = result(ndaCnt).Values(ndaCat)
                    End If

                Next ndaCat
            Next ndaCnt
            Return retList
        Catch ex As XmlRpcFaultException
            Return Nothing
        Catch ex As XmlRpcServerException
            If (blogName.StartsWith("JUGEM")) Then
                Exit Function
            Else
                Exit Function
            End If
        Catch ex As Exception
            MsgBox("エラーが発生しました。" + vbCrLf _
                     + ex.Message, vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Tests credentials by asking for recent posts. Unlike BlogListData, it uses blogName as the
    ''' BlogItems key unchanged. Success returns True. A server exception returns False, with a
    ''' message about the blog ID for names starting with JUGEM. A fault or any other error returns
    ''' Nothing after the message. The return type is Object, so Nothing and False stay distinct
    ''' values.
    ''' </summary>
    Public Function BlogNinshoCheck(blogName As String, blogID As String, userName As String, password As String, num As Integer)
        Dim blg As IProxtBlogGet = CType(XmlRpcProxyGen.Create(GetType(IProxtBlogGet)), IProxtBlogGet)
        blg.Url = CStr(CProxt.ProxtReturn(BlogItems(blogName), blogID, ""))

        Try
            blg.GetRecentPosts(blogID, userName, password, num)
            Return True
        Catch ex As XmlRpcFaultException
            MsgBox("認証できませんでした。", vbExclamation + vbOKOnly, "認証エラー")
            DebugLog(DirName, ex.StackTrace)
            Return Nothing
        Catch ex As XmlRpcServerException
            If (blogName.StartsWith("JUGEM")) Then
                MsgBox("ブログIDが間違っています。", vbExclamation + vbOKOnly, "認証エラー")

                DebugLog(DirName, ex.StackTrace)
                Return False
            Else
                MsgBox("認証できませんでした。", vbExclamation + vbOKOnly, "認証エラー")
                DebugLog(DirName, ex.StackTrace)
                Return False
            End If
        Catch ex As Exception
            MsgBox("認証できませんでした。", vbExclamation + vbOKOnly, "認証エラー")
            DebugLog(DirName, ex.StackTrace)
            Return Nothing
        End Try
    End Function

    Private Sub BtnNinshoSettings_Click(sender As Object, e As EventArgs) Handles btnNinshoSettings.Click
        Dim mSettings As New frmBlogSettings
        Try
            ' The current setting is handed to the dialog and replaced by the dialog's result only
            ' on OK.
            mSettings.SetData = m_SettingName
            mSettings.StartPosition = FormStartPosition.CenterParent

            If mSettings.ShowDialog() = DialogResult.OK Then
                m_SettingName = mSettings.SetData
                ' btnPrevBlog is visible only in list mode, so the grid is reloaded only while it
                ' is shown.
                If btnPrevBlog.Visible Then
                    ListPreview()
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("認証設定画面を開けませんでした", vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        Finally
            If Not mSettings Is Nothing Then
                mSettings.Dispose()
            End If
            ' Placed in Finally, so the label is refreshed after Cancel too: the Exit Sub inside
            ' Try still runs Finally.
            SettingNameLabel()
        End Try
    End Sub

    ''' <summary>テンプレート設定画面コール処理</summary>    
    Private Sub BtnTempSettings_Click(sender As Object, e As EventArgs) Handles btnTempSettings.Click
        Dim preHonbun As String
        ' The body is saved because TemplateSetting below reselects a template, which rewrites
        ' txtHonbun through CmbTemp_SelectedIndexChanged. The body is restored right after that.
        preHonbun = txtHonbun.Text
        Dim tSettings As New frmTemplate
        Try
            Dim result As String = ""

            'データをわたす
            tSettings.Items = EachItems
            tSettings.Tags = HtmlTagItems
            tSettings.ServiceName = "blog"
            result = tSettings.ShowDialog(Me)

            ' Settings are reloaded, and the one whose name equals result becomes current. With no
            ' match, the current setting stays as it was.
            Dim xmlBLG As XMLDatablg() = XMLReader("")
            If Not xmlBLG Is Nothing Then
                For Each bld As XMLDatablg In xmlBLG
                    If bld.SettingName = result Then
                        m_SettingName = bld
                        Exit For
                    End If
                Next
            End If

            TemplateSetting()
            txtHonbun.Text = preHonbun

        Catch ex As Exception
            MsgBox("テンプレート設定画面を開けませんでした", vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        Finally
            If Not tSettings Is Nothing Then
                tSettings.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>終了ボタン押下処理]</summary>    
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub DGVBlogData_Paint(sender As Object, e As PaintEventArgs) Handles DGVBlogData.Paint
        ' Full-row selection is set again on every paint of the grid.
        DGVBlogData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub
    ''' <summary>
    ''' Allows one selected row: finding a second row shows a warning and jumps past the loop. In
    ''' both cases the form returns to compose mode with btnChoose disabled.
    ''' </summary>
    Private Sub DgvDoubleClick()
        ' 複数行選択されているか
        Dim index As Integer = -1
        Dim dr As DataGridViewRow
        For Each dr In DGVBlogData.SelectedRows
            If index <> -1 Then
                MsgBox("複数行選択されています", vbExclamation + vbOKOnly, "複数行選択")
                GoTo RETURN_METHOD
            End If
            index = dr.Index
        Next
RETURN_METHOD:
        ControlSet(True)
        btnChoose.Enabled = False
    End Sub
    ''' <summary>削除ボタン押下処理]</summary>    
    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If DGVBlogData.SelectedRows().Count < 1 Then
            Exit Sub
        End If

        ' The confirmation states the number of selected rows; each row becomes one deletePost
        ' call.
        If MsgBox(DGVBlogData.SelectedRows().Count & "件削除します。よろしいでしょうか？", vbQuestion + vbYesNo, "削除確認") = vbNo Then
            Exit Sub
        End If
        If DGVBlogData.SelectedRows().Count > 0 Then
            Dim waitDia As WaitDialog
            waitDia = New WaitDialog
            Try
                waitDia.Owner = Me
                waitDia.MainMsg = "選択された日記を削除中です……"
                waitDia.ProgressMax = DGVBlogData.SelectedRows().Count
                waitDia.ProgressMin = 0
                waitDia.ProgressStep = 1
                waitDia.ProgressValue = 0
                waitDia.ProgressMsg = ""
                'WAIT画面が表示している間、他のフォームを触らせない
                Me.Enabled = False
                waitDia.Show()
                Dim dr As DataGridViewRow
                Dim waitCnt As Integer = 1

                ' Rows are read from the grid's current selection, and the grid is reloaded only
                ' after every deletion.
                For Each dr In DGVBlogData.SelectedRows
                    waitDia.SubMsg = waitCnt.ToString() + "件目削除中です。"
                    Application.DoEvents()
                    waitDia.PerformStep()
                    waitCnt = waitCnt + 1
                    ' Uses the same account lookup as ListPreview, taken from the blog name in
                    ' clmBlog. The post ID comes from the hidden clmPostId column.
                    BlogListDel(CStr(DGVBlogData.Item(clmBlog.Index, dr.Index).Value), m_SettingName.BlgPerData(CInt(BlgIndexRe(CStr(DGVBlogData.Item(clmBlog.Index, dr.Index).Value)))).Id(Integer.Parse(DGVBlogData.Item(clmBlog.Index, dr.Index).Value.ToString.Substring(DGVBlogData.Item(clmBlog.Index, dr.Index).Value.ToString.Length - 1) - 1)), m_SettingName.BlgPerData(CInt(BlgIndexRe(CStr(DGVBlogData.Item(clmBlog.Index, dr.Index).Value)))).UserName(Integer.Parse(DGVBlogData.Item(clmBlog.Index, dr.Index).Value.ToString.Substring(DGVBlogData.Item(clmBlog.Index, dr.Index).Value.ToString.Length - 1) - 1)), m_SettingName.BlgPerData(CInt(BlgIndexRe(CStr(DGVBlogData.Item(clmBlog.Index, dr.Index).Value)))).Password(Integer.Parse(DGVBlogData.Item(clmBlog.Index, dr.Index).Value.ToString.Substring(DGVBlogData.Item(clmBlog.Index, dr.Index).Value.ToString.Length - 1) - 1)), CStr(DGVBlogData.Item(clmPostId.Index, dr.Index).Value))

                Next
                ' BlogListDel shows and logs its own errors, so one failed post does not stop the
                ' rest, and this message is shown after the loop.
                MsgBox("削除しました。", vbInformation + vbOKOnly, "削除完了")
            Catch ex As Exception
                MsgBox("エラーが発生しました。" + vbCrLf _
                       + ex.Message, vbExclamation + vbOKOnly, "エラー")
                ErrLog(DirName, ex.StackTrace)
            Finally
                Me.Activate()
                waitDia.Close()

                'WAIT画面が閉じたら、他のフォームを触れるようにする
                Me.Enabled = True
            End Try
        End If

        'リスト再表示
        ListPreview()
    End Sub
    ''' <summary>ブログ削除処理]</summary>    
    Private Sub BlogListDel(blogName As String, blogID As String, userName As String, password As String, num As String)
        ' Deletes one post by id, passing an empty application key and publish True, with the same
        ' endpoint lookup as BlogListData. Errors are shown and logged, not rethrown.
        Dim blg As IProxtDeletePost = CType(XmlRpcProxyGen.Create(GetType(IProxtDeletePost)), IProxtDeletePost)
        blg.Url = CStr(CProxt.ProxtReturn(BlogItems(blogName.Substring(0, blogName.Length - 3)), blogID, ""))

        Try
            blg.DeletePost("", num, userName, password, True)

        Catch ex As Exception
            MsgBox("エラーが発生しました。" + vbCrLf _
                     + ex.Message, vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        End Try
    End Sub

#Region " Function / コントロール内部制御 "
    ''' <summary>コントロール]</summary>  
    ''' <param name="flg">Trueの場合追加ボタン用Falseの場合編集ボタン用</param>
    Private Sub ControlSet(flg As Boolean)
        ' Switches the form between compose mode (flg True) and list mode (flg False) by walking
        ' every nested control. Types are compared exactly with Is, so a subclass of these control
        ' types matches no branch and is left unchanged.
        Dim allCtl() As Control = GetAllControls(Me)
        For Each ctl As Control In allCtl
            If ctl.GetType() Is GetType(Button) Then
                ' Compose-only buttons follow flg.
                If ctl.Name = "btnChoose" Or ctl.Name = "btnClear" Or ctl.Name = "btnHtmlTag" Or ctl.Name = "btnPic" Or ctl.Name = "btnPreview" Or ctl.Name = "btnSend" Or ctl.Name = "btnSecret" Or ctl.Name = "btnJugemAdjust" Then
                    ctl.Visible = flg
                ElseIf ctl.Name = "btnBukken" Then
                    ' btnBukken, lblBukken and lstBukken appear only while btnTempSettings is
                    ' enabled; StartUpCheck disables it when there is no file argument, and this
                    ' check keeps them from being shown again.
                    If btnTempSettings.Enabled Then
                        ctl.Visible = flg
                    Else
                        ctl.Visible = False
                    End If
                ElseIf ctl.Name = "btnTemplateSentaku" Then
                    ' btnTemplateSentaku follows flg either way, but it is also disabled when
                    ' templates are off.
                    If btnTempSettings.Enabled Then
                        ctl.Visible = flg
                    Else
                        ctl.Enabled = False
                        ctl.Visible = flg
                    End If

                ElseIf ctl.Name = "btnDelete" Or ctl.Name = "btnPrevBlog" _
                        Or ctl.Name = "" _
                        Or ctl.Name = "" _
                        Or ctl.Name = "" Then
                    ' List-mode buttons are shown when flg is False.
                    ctl.Visible = Not flg
                ElseIf ctl.Name = "btnClose" Or ctl.Name = "btnEdit" Or ctl.Name = "btnNew" Or ctl.Name = "btnNinshoSettings" _
                    Or ctl.Name = "btnTempSettings" Or ctl.Name = "" Then
                Else
                    ' Buttons named in the branch above keep their current state; any other button
                    ' is hidden in both modes.
                    ctl.Visible = False
                End If
            ElseIf ctl.GetType() Is GetType(TextBox) Then
                If ctl.Name = "txtDai" Or ctl.Name = "txtHonbun" Then
                    ctl.Visible = flg
                End If
            ElseIf ctl.GetType() Is GetType(Label) Then
                If ctl.Name = "lblDai" Or ctl.Name = "lblHonbun" Or ctl.Name = "lblHtmlTag" Or ctl.Name = "" Or ctl.Name = "" Then
                    ctl.Visible = flg
                ElseIf ctl.Name = "lblBukken" Then
                    If btnTempSettings.Enabled Then
                        lblBukken.Visible = flg
                    Else
                        lblBukken.Visible = False

                    End If

                ElseIf ctl.Name = "lblKensu" Or ctl.Name = "lblNum" Then
                    ' The count label and its caption belong to list mode.
                    ctl.Visible = Not flg
                End If

            ElseIf ctl.GetType() Is GetType(ComboBox) Then
                ' Only cmbKensu is switched. cmbTemp is left alone, so StartUpCheck's hiding of it
                ' lasts.
                If ctl.Name = "cmbKensu" Then
                    ctl.Visible = Not flg
                End If
            ElseIf ctl.GetType() Is GetType(DataGridView) Then
                If ctl.Name = "DGVBlogData" Then
                    ctl.Visible = Not flg
                End If
            ElseIf ctl.GetType() Is GetType(SplitContainer) Then
                ' Split containers hold both layouts, so they are always shown.
                ctl.Visible = True
            ElseIf ctl.GetType() Is GetType(Panel) Then
                If ctl.Name = "pnlEdit" Then
                    ctl.Visible = flg
                End If
            ElseIf ctl.GetType() Is GetType(ListBox) Then
                If ctl.Name = "lstHtmlTag" Then
                    ctl.Visible = flg
                ElseIf ctl.Name = "lstBukken" Then
                    If btnTempSettings.Enabled Then
                        ctl.Visible = flg
                    Else
                        ctl.Visible = False

                    End If

                End If
            ElseIf ctl.GetType() Is GetType(LinkLabel) Then
                If ctl.Name = "lnkAfter" Or ctl.Name = "lnkBefore" Then
                    ctl.Visible = Not flg
                End If
            End If
        Next
    End Sub

    ''' <summary>コントロールを取得する処理]</summary>  
    Private Function GetAllControls(ByVal top As Control) As Control()
        ' Depth-first: each control is added before its own children, so all descendants of top
        ' are returned, not only its direct children.
        Dim ctls As New ArrayList()
        For Each c As Control In top.Controls
            ctls.Add(c)
            ctls.AddRange(GetAllControls(c))
        Next
        Return CType(ctls.ToArray(GetType(Control)), Control())
    End Function


    Private Sub TxtDai_TextChanged(sender As Object, e As EventArgs) Handles txtDai.TextChanged
    End Sub

    Private Sub TxtHonbun_TextChanged(sender As Object, e As EventArgs) Handles txtHonbun.TextChanged
        ' Every edit of the body refreshes the preview when the preview is open; edits of the
        ' subject alone do not.
        BlgPreview()
    End Sub
#End Region
    Private Sub BlgPreview()
        ' Does nothing unless the preview window exists and is visible.
        If Not (_frmBrowserInstance Is Nothing) AndAlso _frmBrowserInstance.Visible Then
            Try
                ' Builds a small page with the subject as title and the body with CRLF turned into
                ' <br> and square metres rewritten by SpecialStrRep.
                Dim link As String = "<HEAD>" & vbCrLf
                link = link + "<TITLE>" & vbCrLf
                link = link + txtDai.Text & vbCrLf
                link = link + "</TITLE>" & vbCrLf
                link = link + "</HEAD>" & vbCrLf
                link = link + "<BODY>" & vbCrLf
                link = link + SpecialStrRep(txtHonbun.Text.Replace(vbCrLf, "<br>") & vbCrLf)
                link = link + "</BODY>" & vbCrLf
                link = link + "</HTML>"
                Dim objSW As StreamWriter
                ' The page is written to test.html in DirName in Shift_JIS, replacing the previous
                ' one, and the browser window is pointed at that file.
                objSW = New StreamWriter(DirName + "test.html", False, System.Text.Encoding.GetEncoding("shift_jis"))
                objSW.Write(link)
                objSW.Close()
                _frmBrowserInstance.UrlGet(DirName + "test.html")
            Catch ex As Exception
                MsgBox("エラーが発生し、プレビュー画面を表示できませんでした。" + vbCrLf _
                                   + ex.Message, vbExclamation + vbOKOnly, "エラー")
                ' Dropping the reference stops later edits from retrying until BtnPreview_Click
                ' creates a new window.
                If (_frmBrowserInstance IsNot Nothing) Then
                    _frmBrowserInstance = Nothing
                End If
                ErrLog(DirName, ex.StackTrace)
            End Try

        End If
    End Sub
    Private Sub BtnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' Keeps a single preview window: a visible one is left as it is, and a hidden one is
        ' disposed and replaced.
        If _frmBrowserInstance IsNot Nothing Then
            If _frmBrowserInstance.Visible Then
                Return
            Else
                _frmBrowserInstance.Dispose()
                _frmBrowserInstance = Nothing
            End If
        End If
        _frmBrowserInstance = New frmBrowser
        _frmBrowserInstance.Visible = True
        BlgPreview()

    End Sub

    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' There is nothing to clear when both boxes are empty; otherwise the user must confirm.
        If String.IsNullOrEmpty(txtDai.Text) And String.IsNullOrEmpty(txtHonbun.Text) Then Exit Sub
        If MsgBox("件名と本文をクリアします。よろしいですか？", vbYesNo + vbQuestion, "クリア確認") = vbYes Then
            txtDai.Text = ""
            txtHonbun.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Fills the tag menu. In each snippet the word test marks where BtnHtmlTag_Click puts the
    ''' selected text. The two list snippets have three lines, open tag, item and close tag, which
    ''' that method splits to wrap each selected line as an item.
    ''' </summary>
    Private Sub HtmlTagSetting()
        ''フォントサイズ
        ' 文字の大きさは4,5,6,7の順に大きくなる
        HtmlTagItems.Add("文字サイズ大", "<font size=""7"">" + "test" + "</font>")
        ' 文字の大きさは4,5,6,7の順に大きくなる
        HtmlTagItems.Add("文字サイズ中", "<font size=""5"">" + "test" + "</font>")
        ' 文字の大きさは1～4の範囲
        HtmlTagItems.Add("文字サイズ小", "<font size=""1"">" + "test" + "</font>")
        ''フォントスタイル
        ' リンク
        HtmlTagItems.Add("リンク", "<a href=""" + "test" + """>" + "test" + "</a>")
        ' 強調
        HtmlTagItems.Add("強調", "<strong>" + "test" + "</strong>")
        ' 斜体
        HtmlTagItems.Add("斜体", "<i>" + "test" + "</i>")
        ' 打消
        HtmlTagItems.Add("打消", "<s>" + "test" + "</s>")
        ' 下線
        HtmlTagItems.Add("下線", "<u>" + "test" + "</u>")
        ''図形
        ' 水平線
        HtmlTagItems.Add("水平線", "<hr>")
        ''画像
        HtmlTagItems.Add("画像表示", "<img src=""" + "test" + """ alt=""" + "" + """>")
        ''要素
        ' 箇条書き
        HtmlTagItems.Add("箇条書き", "<ul>" & vbCrLf & "<li>" + "test" + "</li>" & vbCrLf & "</ul>")
        ' 番号つき箇条書き
        HtmlTagItems.Add("箇条書き(数字)", "<ol>" & vbCrLf & "<li>" + "test" + "</li>" & vbCrLf & "</ol>")
        ' 点滅
        HtmlTagItems.Add("点滅表示", "<Blink>" + "test" + "</Blink>")
        ' ヘッドライン
        HtmlTagItems.Add("マーカー", "<Marquee>" + "test" + "</Marquee>")
        ' 上付き
        HtmlTagItems.Add("上付き文字", "<Sup>" + "test" + "</Sup>")
        ' 下付き
        HtmlTagItems.Add("下付き文字", "<Sub>" + "test" + "</Sub>")
        ' 色の設定
        HtmlTagItems.Add("赤色文字", "<font Color = " + """red""" + ">" + "test" + "</font>")
        HtmlTagItems.Add("青色文字", "<font Color = " + """blue""" + ">" + "test" + "</font>")
        HtmlTagItems.Add("白色文字", "<font Color = " + """white""" + ">" + "test" + "</font>")

        ' The menu lists labels in the order they were added, and the snippet is looked up again
        ' by label when a tag is inserted.
        For Count As Integer = 0 To HtmlTagItems.Count - 1
            lstHtmlTag.Items.Add(HtmlTagItems.Keys(Count))
        Next

    End Sub
    ''' <summary>選択ボタン押下処理]</summary>  
    Private Sub BtnChoose_Click(sender As Object, e As EventArgs) Handles btnChoose.Click

        ' Choosing blogs needs a current setting, which is handed to the chooser.
        If m_SettingName Is Nothing Then
            MsgBox("認証設定がありません。" + vbCrLf + "認証設定を選択してください。", vbExclamation + vbOKOnly, "認証設定がありません")
            Exit Sub
        End If
        Dim mBlogToroku As New FrmBlogSentaku
        mBlogToroku.StartPosition = FormStartPosition.CenterParent
        mBlogToroku.SetName = m_SettingName
        mBlogToroku.ShowDialog()
        mBlogToroku.Dispose()
    End Sub
    ''' <summary>送信ボタン押下処理]</summary>    
    Private Sub BtnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim chooseBlg As String
        ' Posts the subject and body to each blog entry listed in ChooseBlog. The list, the
        ' per-service data and a subject are required; the body may be empty.
        chooseBlg = GetIni("blog", "ChooseBlog", "", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini")

        If String.IsNullOrEmpty(chooseBlg) Then
            MsgBox("送信ブログ設定がありません。ブログ選択設定ボタンをクリックし送信したいブログを選んでください。", vbInformation + vbOKOnly, "ブログ設定未選択")
            Exit Sub
        End If
        If m_SettingName.BlgPerData Is Nothing Then
            MsgBox("送信ブログ設定がありません。ブログ選択設定ボタンをクリックし送信したいブログを選んでください。", vbInformation + vbOKOnly, "送信ブログ未選択")
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtDai.Text) Then
            MsgBox("件名が入力されていません。件名を入力してから送信してください。", vbInformation + vbOKOnly, "件名未入力")
            Exit Sub
        End If
        Dim waitDia As WaitDialog
        waitDia = New WaitDialog
        Try
            ' Entries are taken as written; each one must end in the account digit, and its last
            ' three characters are removed to get the service key.
            Dim lstBlg As String() = chooseBlg.Split(",")
            Dim honbun As String = txtHonbun.Text
            Dim ret As String
            Dim imgFlg As Boolean = True

            Dim msgRe As String = String.Empty
            waitDia.Owner = Me
            waitDia.MainMsg = "ブログ投稿中です……"
            waitDia.ProgressMax = lstBlg.Length - 1
            waitDia.ProgressMin = 0
            waitDia.ProgressStep = 1
            waitDia.ProgressValue = 0
            waitDia.ProgressMsg = ""
            'WAIT画面が表示している間、他のフォームを触らせない
            Me.Enabled = False
            waitDia.Show()
            For lCnt As Integer = 0 To lstBlg.Length - 1
                '項目がない場合
                If String.IsNullOrEmpty(m_SettingName.BlgPerData(CInt(BlgIndexRe(lstBlg(lCnt)))).Id(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1)) _
                            Or String.IsNullOrEmpty(m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).UserName(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1)) _
                            Or String.IsNullOrEmpty(m_SettingName.BlgPerData(CType(BlgIndexRe(lstBlg(lCnt)), Integer)).Password(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1)) Then
                    waitDia.SubMsg = "『" + lstBlg(lCnt) + "』 の設定がなかったのでスキップします"
                    Application.DoEvents()
                    waitDia.PerformStep()
                    Threading.Thread.Sleep(3000)
                ElseIf Not BlogItems(lstBlg(lCnt).Substring(0, lstBlg(lCnt).Length - 3)) Is Nothing Then
                    ' imgFlg is passed ByRef and the callees only ever set it to False, so it is
                    ' reset to True before each entry.
                    imgFlg = True
                    waitDia.SubMsg = "『" + lstBlg(lCnt) + "』 に送信中"
                    Application.DoEvents()
                    waitDia.PerformStep()

                    ' Registered images that appear in the body are uploaded first and their local
                    ' paths replaced by the returned URLs. If an upload fails, imgFlg turns False
                    ' and nothing is posted to this blog.
                    ret = BlogPicSend(lstBlg(lCnt), m_SettingName.BlgPerData(CInt(BlgIndexRe(lstBlg(lCnt)))).Id(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), m_SettingName.BlgPerData(CInt(BlgIndexRe(lstBlg(lCnt)))).UserName(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), m_SettingName.BlgPerData(CInt(BlgIndexRe(lstBlg(lCnt)))).Password(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), txtHonbun.Text, imgFlg)
                    If imgFlg = False Then
                        If Not String.IsNullOrEmpty(msgRe) Then msgRe = msgRe + vbCrLf
                        msgRe = msgRe + "『" + lstBlg(lCnt) + "』" + " 画像送信ができませんでした。"
                    ElseIf imgFlg = True Then
                        ' After the images, square metres are rewritten and the post is sent.
                        ' BlogSend sets imgFlg to False on failure, which picks the line added to
                        ' the summary.
                        ret = SpecialStrRep(ret)
                        BlogSend(lstBlg(lCnt), m_SettingName.BlgPerData(CInt(BlgIndexRe(lstBlg(lCnt)))).Id(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), m_SettingName.BlgPerData(CInt(BlgIndexRe(lstBlg(lCnt)))).UserName(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), m_SettingName.BlgPerData(CInt(BlgIndexRe(lstBlg(lCnt)))).Password(Integer.Parse(lstBlg(lCnt).Substring(lstBlg(lCnt).Length - 1)) - 1), ret, imgFlg)
                        If imgFlg = True Then
                            If Not String.IsNullOrEmpty(msgRe) Then msgRe = msgRe + vbCrLf
                            msgRe = msgRe + "『" + lstBlg(lCnt) + "』" + " 送信に成功しました。"
                        Else
                            If Not String.IsNullOrEmpty(msgRe) Then msgRe = msgRe + vbCrLf
                            msgRe = msgRe + "『" + lstBlg(lCnt) + "』" + " 送信に失敗しました。"
                        End If
                    End If
                End If
            Next

            ' The summary has one line for each blog that was attempted; skipped entries add no
            ' line.
            MsgBox("終了しました。" + vbCrLf + msgRe, vbInformation + vbOKOnly, "完了")
        Catch ex As Exception
            MsgBox("送信に失敗しました。", vbExclamation + vbOKOnly, "送信失敗")
            ErrLog(DirName, ex.StackTrace)
        Finally
            Me.Activate()
            waitDia.Close()

            'WAIT画面が閉じたら、他のフォームを触れるようにする
            Me.Enabled = True
        End Try

    End Sub
    Private Function SpecialStrRep(honbun As String) As String
        If String.IsNullOrEmpty(honbun) Then Return honbun
        ' "50㎡" becomes "50m&sup2;".
        honbun = honbun.Replace("㎡", "m&sup2;")
        Return honbun
    End Function
    ''' <summary>ブログの送信処理]</summary>    
    Private Sub BlogSend(blogName As String, blogID As String, userName As String, password As String, ByRef honbun As String, ByRef okFlg As Boolean)
        ' Posts a new entry with publish True, using the same endpoint lookup as BlogListData. The
        ' title is read from txtDai, and CRLF in the body becomes <br>.
        Dim blg As IProxtBlogPost = CType(XmlRpcProxyGen.Create(GetType(IProxtBlogPost)), IProxtBlogPost)
        blg.Url = CStr(CProxt.ProxtReturn(BlogItems(blogName.Substring(0, blogName.Length - 3)), blogID, ""))
        Dim postContent As New Content
        Dim jugemAdjust As Long
        ' The post date comes from TimeAdjust, plus the JugemAdjust hours from the ini for JUGEM
        ' blogs. Example: at 10:00 a JUGEM post gets 19:00, and with JugemAdjust set to -1 it gets
        ' 18:00.
        postContent.dateCreated = TimeAdjust(blogName)
        jugemAdjust = CType(GetIni("blog", "JugemAdjust", "0", DirName + Environment.MachineName + "-" + Environment.UserName + "sns.ini"), Long)
        If blogName.StartsWith("JUGEM") And jugemAdjust <> 0 Then
            postContent.dateCreated = DateAdd(DateInterval.Hour, jugemAdjust, postContent.dateCreated)
        End If
        postContent.description = honbun.Replace(vbCrLf, "<br>")
        postContent.title = txtDai.Text
        Try
            Dim result As Object = blg.NewPost(blogID, userName, password, postContent, True)
            ' An empty reply or any exception shows a message and sets okFlg to False. This method
            ' never sets okFlg to True.
            If String.IsNullOrEmpty(CType(result, String)) Then
                MsgBox("送信に失敗しました。", vbExclamation + vbOKOnly, "送信失敗")
                okFlg = False
            End If
        Catch ex As Exception
            MsgBox("エラーが発生しました。" + vbCrLf _
                     + ex.Message, vbExclamation + vbOKOnly, "エラー")
            okFlg = False
            ErrLog(DirName, ex.StackTrace)
        End Try
    End Sub


    Private Function TimeAdjust(blogName As String) As Date

        ' Shifts the local time by +9 hours for names starting with JUGEM and by -9 hours for
        ' names starting with ウェブリ; every other name gets the local time unchanged.
        If blogName.StartsWith("JUGEM") Then
            ' JUGEMは+9
            Return DateAdd(DateInterval.Hour, 9, Now)
        ElseIf blogName.StartsWith("ウェブリ") Then
            Return DateAdd(DateInterval.Hour, -9, Now)
        Else
            Return Now
        End If


    End Function
    ''' <summary>画像の送信処理]</summary>    
    Private Function PicSend(blogName As String, blogID As String, userName As String, password As String, fn As String, ByRef okflg As Boolean)
        ' Uploads one image with newMediaObject and returns the url member of the reply. On any
        ' error it shows the message, sets okflg to False and returns an empty string.
        Dim Blg As ISendPic = CType(XmlRpcProxyGen.Create(GetType(ISendPic)), ISendPic)
        Dim NewFileName As String = String.Empty
        Try
            Blg.Url = CStr(CProxt.ProxtReturn(BlogItems(blogName.Substring(0, blogName.Length - 3)), blogID, ""))
            Dim blogFile As New Blgfile

            ' ファイルがない時は例外発生
            If StrConv(Path.GetExtension(fn), vbLowerCase) = ".jpg" Or StrConv(Path.GetExtension(fn), vbLowerCase) = ".jpeg" Then
                blogFile.type = "image/jpeg"
            ElseIf StrConv(Path.GetExtension(fn), vbLowerCase) = ".png" Then
                blogFile.type = "image/png"
            ElseIf StrConv(Path.GetExtension(fn), vbLowerCase) = ".gif" Then
                blogFile.type = "image/gif"
            ElseIf StrConv(Path.GetExtension(fn), vbLowerCase) = ".bmp" Then
                ' A bitmap is first saved again as JPEG in DirName under the same base name, and
                ' that copy is uploaded and then deleted after a successful call. Example:
                ' photo.BMP becomes photo.jpg in DirName.
                blogFile.type = "image/jpeg"
                Dim newMedia = New Bitmap(fn)
                fn = DirName + Path.GetFileNameWithoutExtension(fn) + ".jpg"
                NewFileName = fn
                newMedia.Save(fn, ImageFormat.Jpeg)
                newMedia.Dispose()

            End If
            'バイトの配列
            Dim fs As New FileStream(fn, FileMode.Open, FileAccess.Read)
            ' The whole file is read into bits, which XML-RPC.NET sends as base64.
            Dim bs(fs.Length - 1) As Byte
            fs.Read(bs, 0, CType(fs.Length, Integer))
            fs.Close()
            blogFile.bits = bs
            blogFile.name = Path.GetFileName(fn)
            Dim ret As XmlRpcStruct = Blg.SendPicFile(blogID, userName, password, blogFile)

            If Not String.IsNullOrEmpty(NewFileName) Then File.Delete(NewFileName)
            ' The url member is the address the server gives to the upload; BlogPicSend puts it in
            ' place of the local path.
            Return ret("url")
        Catch ex As Exception
            MsgBox("エラーが発生しました。" + vbCrLf _
                   + ex.Message, vbExclamation + vbOKOnly, "エラー")
            okflg = False
            ErrLog(DirName, ex.StackTrace)
            Return ""
        End Try

    End Function

    Private Sub BtnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click
        DgvDoubleClick()
    End Sub
    ''' <summary>
    ''' Sets the mode and the data folder from the command line. With no argument, templates and
    ''' fixed items are turned off and DirName becomes the existing B_SNS\ folder or, failing that,
    ''' SNS\. An argument naming an existing file fills EachItems and lstBukken. Anything else is
    ''' reported and the form is asked to close.
    ''' </summary>
    Private Sub StartUpCheck()
        If String.IsNullOrEmpty(Command()) Then

            lblAttention.Text = "＠dreamから起動されていないので" + vbCrLf + "テンプレートが使用できません。"
            ' テンプレート使わないので判定文字列をセット
            cmbTemp.Visible = False
            btnTempSettings.Enabled = False
            lblBukken.Visible = False
            lstBukken.Visible = False
            btnBukken.Visible = False
            ' B_SNS\ is preferred when both folders exist; with neither, there is no data folder
            ' and the form closes.
            If Directory.Exists(FilePathSet(Application.StartupPath) & "B_SNS\") Then
                DirName = FilePathSet(Application.StartupPath) & "B_SNS\"
            ElseIf Directory.Exists(FilePathSet(Application.StartupPath) & "SNS\") Then
                DirName = FilePathSet(Application.StartupPath) & "SNS\"
            Else
                MsgBox("設定ディレクトリがありません。一度＠dreamから起動してください。", vbExclamation + vbOKOnly, "エラー")
                Me.Close()
            End If
        ElseIf File.Exists(Command()) Then

            EachItems = ClsDataCreate.StartUp(Command())

            ' A file name starting with B_ selects B_SNS\, and any other name selects SNS\. The
            ' folder is created if it is missing.
            If Path.GetFileName(Command()).Substring(0, 2) = "B_" Then
                DirName = FilePathSet(Application.StartupPath) & "B_SNS\"
            Else
                DirName = FilePathSet(Application.StartupPath) & "SNS\"
            End If
            If Not Directory.Exists(DirName) Then Directory.CreateDirectory(DirName)

            lblAttention.Text = ""
            lstBukken.Items.Clear()
            For Count As Integer = 0 To EachItems.Count - 1
                lstBukken.Items.Add(EachItems.Keys(Count))
            Next
        Else
            MsgBox("ファイルが見つかりませんでした。" + vbCrLf + "再度＠dreamから起動してください。", vbExclamation + vbOKOnly, "エラー")
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Puts the chosen blog template into the body, with placeholders filled by CreateHonbun.
    ''' Templates are read again on every change, so edits made in the template dialog appear; when
    ''' no template has that name the body is cleared.
    ''' </summary>
    Private Sub CmbTemp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTemp.SelectedIndexChanged
        Dim templates As XMLTemplate() = TempReader("")
        If Not templates Is Nothing Then
            Dim snsCont As String = ""
            For Each td As XMLTemplate In templates
                If td.ServiceName = "blog" And td.SettingName = cmbTemp.Text Then
                    snsCont = td.Tempcontent
                    Exit For
                End If
            Next
            txtHonbun.Text = CreateHonbun(snsCont)
        End If
    End Sub

    ''' <summary>
    ''' Image paths that BlogPicSend uploads and replaces at send time. It is Shared, reset by
    ''' CreateHonbun and grown by FilePathAdd; it has no declared type, so its elements are Object.
    ''' </summary>
    Public Shared picFilePath()
    Private Sub FilePathAdd(filePath As String)
        ' Only jpg, jpeg, gif, png and bmp files are kept, with the extension compared in lower
        ' case, and a path already present is not added twice. Example: adding C:\a.PNG to an
        ' empty list creates a one-element array.
        Select Case StrConv(Path.GetExtension(filePath), vbLowerCase)
            Case ".jpg", ".jpeg", ".gif", ".png", ".bmp"
                If Not picFilePath Is Nothing Then
                    For cnt As Integer = 0 To picFilePath.Length - 1
                        If picFilePath(cnt) = filePath Then
                            Exit Sub
                        End If
                    Next
                    ReDim Preserve picFilePath(picFilePath.Length)
                    picFilePath(picFilePath.Length - 1) = filePath
                Else
                    ReDim Preserve picFilePath(0)
                    picFilePath(0) = filePath
                End If
        End Select
    End Sub
    Private Function CreateHonbun(template As String)
        ' Reset first, so images from a previous template no longer count.
        picFilePath = Nothing

        For Count As Integer = 0 To EachItems.Count - 1
            ' Each placeholder is written as [[ %key% ]], spaces included. Example: key price with
            ' value 1000 turns [[ %price% ]] into 1000. A value that names an existing file and
            ' appears in the text is passed to FilePathAdd, which keeps it only if it is an image.
            template = template.Replace("[[ %" + EachItems.Keys(Count) + "% ]]", EachItems(Count))
            If File.Exists(EachItems(Count)) Then
                If template.IndexOf(EachItems(Count)) >= 0 Then
                    FilePathAdd(EachItems(Count))
                End If
            End If
        Next
        ' Bare LF line ends become CRLF for the text box.
        Return template.Replace(vbLf, vbCrLf)
    End Function
    ''' <summary>HTMLタグ追加]</summary>    
    Private Sub BtnHtmlTag_Click(sender As Object, e As EventArgs) Handles btnHtmlTag.Click
        Dim htmlNm As String
        If lstHtmlTag.SelectedIndex < 0 Then
            MsgBox("選択してから追加してください。", vbExclamation + vbOKOnly, "タグ未選択")
            Exit Sub
        End If
        ' The caret position and the selection are read before Text is reassigned, because
        ' assigning Text resets them.
        Dim tmp As Integer = txtHonbun.SelectionStart
        Dim html As String() = HtmlTagItems.GetValues(lstHtmlTag.SelectedItem)

        ' A one-line snippet replaces every test with the selected text, so the link snippet uses
        ' it as both address and label. Example: selecting abc and choosing 強調 gives
        ' <strong>abc</strong> in place of the selection, and the caret moves to just after it.
        If html(0).IndexOf(vbCrLf) < 0 Then
            htmlNm = html(0).Replace("test", txtHonbun.SelectedText)
            txtHonbun.Text = txtHonbun.Text.Substring(0, tmp) + htmlNm + txtHonbun.Text.Substring(tmp + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - tmp - txtHonbun.SelectedText.Length)
            txtHonbun.Focus()
            txtHonbun.Select(tmp + htmlNm.Length, 0)
        Else
            ' A multi-line list snippet with no selection is inserted at the caret with an empty
            ' item.
            If txtHonbun.SelectedText.Length <= 0 Then
                txtHonbun.Text = txtHonbun.Text.Substring(0, tmp) + html(0).Replace("test", "") + txtHonbun.Text.Substring(tmp, txtHonbun.Text.Length - tmp)
            Else
                ' With a selection, the first and third snippet lines open and close the list, and
                ' the middle line is repeated for each non-empty selected line. Example: selecting
                ' a and b on two lines with 箇条書き gives <ul>, <li>a</li>, <li>b</li> and </ul>,
                ' each followed by CRLF.
                Dim kuGiri() As String = Split(html(0), vbCrLf)
                Dim sendHonbun As String = kuGiri(0) + vbCrLf
                Dim honbunSp() As String = Split(txtHonbun.SelectedText, vbCrLf)
                For Each spText In honbunSp
                    If Not String.IsNullOrEmpty(spText) Then
                        sendHonbun = sendHonbun + kuGiri(1).Replace("test", spText) + vbCrLf
                    End If
                Next
                sendHonbun = sendHonbun + kuGiri(2) + vbCrLf
                txtHonbun.Text = txtHonbun.Text.Substring(0, tmp) + sendHonbun + txtHonbun.Text.Substring(tmp + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - tmp - txtHonbun.SelectedText.Length)
            End If
        End If
    End Sub
    ''' <summary>物件情報追加]</summary>    
    Private Sub BtnBukken_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        ' Inserts the value of the chosen fixed item at the caret without replacing any selection,
        ' then passes it to FilePathAdd, which keeps it only if it is an image path.
        Dim Text As String
        If lstBukken.SelectedIndex < 0 Then
            MsgBox("選択してから追加してください。", vbExclamation + vbOKOnly, "固定キー未選択")
            Exit Sub
        End If
        Dim tmp As Integer = txtHonbun.SelectionStart
        Text = EachItems.Item(lstBukken.SelectedItem).ToString()
        txtHonbun.Text = txtHonbun.Text.Substring(0, tmp) + Text + txtHonbun.Text.Substring(tmp, txtHonbun.Text.Length - tmp)
        txtHonbun.Focus()
        txtHonbun.Select(tmp + Text.Length, 0)
        FilePathAdd(Text)
    End Sub

    Public Shared Function GetIni(ApName As String, KeyName As String, Defaults As String, Filename As String) As String

        Dim Buffer As String

        ' A 1024-character buffer, long enough for every blog in ChooseBlog. A missing key returns
        ' Defaults.
        Buffer = Space(1024)
        ' Reads the key through GetPrivateProfileString into the space-filled buffer, and the text
        ' before the first null character is returned.
        Call GetPrivateProfileString(ApName, KeyName, Defaults, _
             Buffer, Len(Buffer), Filename)
        GetIni = Strings.Left(Buffer, InStr(Buffer, Chr(0)) - 1)

    End Function
    Public Shared Sub PutIni(ApName As String, KeyName As String, Param As String, Filename As String)
        ' Writes through WritePrivateProfileString. Numbers such as Me.Height reach Param through
        ' VB's implicit conversion to text.
        Call WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub

    Private Sub BtnPic_Click(sender As Object, e As EventArgs) Handles btnPic.Click
        Dim ofd = New OpenFileDialog()
        ofd.FileName = ""
        ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) '指定したフォルダーのパスを返す
        ' FilterIndex 1 opens the dialog on the JPEG filter.
        ofd.Filter = "画像ファイル(*.jpg;*.jpeg)|*.jpg;*.jpeg|画像ファイル(*.bmp)|*.bmp|画像ファイル(*.gif)|*.gif|画像ファイル(*.png)|*.png"

        ofd.FilterIndex = 1 'Filterの創原に使用
        ofd.Title = "開くファイルを選択してください"
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True 'すでに存在するファイル名を指定しない場合は警告を表示する
        ofd.CheckPathExists = True 'すでに存在するパスを指定しない場合は警告を表示する
        Dim tmp As String
        Dim tmp2 As Integer
        'ダイアログを表示する
        If ofd.ShowDialog() = DialogResult.OK Then
            tmp2 = txtHonbun.SelectionStart
            ' Inserts an img tag holding the local path in place of any selection. Registering the
            ' path lets BlogPicSend upload the file at send time and replace the path with the
            ' server's URL.
            tmp = "<img src=""" + ofd.FileName + """>"
            txtHonbun.Text = txtHonbun.Text.Substring(0, tmp2) + tmp + txtHonbun.Text.Substring(tmp2 + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - tmp2 - txtHonbun.SelectedText.Length)
            txtHonbun.Focus()
            txtHonbun.Select(tmp2 + tmp.Length, 0)
            FilePathAdd(ofd.FileName)
        End If
    End Sub

    Private Sub BtnPrevBlog_Click(sender As Object, e As EventArgs) Handles btnPrevBlog.Click
        Dim fsBlog As New FrmBlogSentaku
        Try
            fsBlog.SetName = m_SettingName
            fsBlog.ShowDialog()
            ' The grid is reloaded after the chooser closes, however it was closed.
            ListPreview()
        Catch ex As Exception
            MsgBox("エラーが発生しました。" + vbCrLf _
                + ex.Message, vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        Finally
            If Not fsBlog Is Nothing Then fsBlog.Dispose()

        End Try
    End Sub
    Private Sub DGVBlogData_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVBlogData.CellContentClick
        ' Only clicks in the URL column act, and only absolute http or https addresses are opened
        ' through the shell; other schemes and malformed text are ignored.
        If (e.ColumnIndex = clmURL.Index) Then
            Dim linkUri As Uri = Nothing
            If Uri.TryCreate(CStr(DGVBlogData(e.ColumnIndex, e.RowIndex).Value), UriKind.Absolute, linkUri) _
                AndAlso (linkUri.Scheme = Uri.UriSchemeHttp OrElse linkUri.Scheme = Uri.UriSchemeHttps) Then
                System.Diagnostics.Process.Start(linkUri.AbsoluteUri)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the body with each registered image path that appears in it replaced by its uploaded
    ''' URL; registered paths no longer in the body are not uploaded. The first failed upload stops
    ''' the loop with sendFlg False, and the caller then skips posting. Example: a body holding
    ''' C:\a.jpg twice has both occurrences replaced by the one returned URL.
    ''' </summary>
    Private Function BlogPicSend(BlogName As String, Id As String, UserName As String, Password As String, honbun As String, ByRef sendFlg As Boolean) As String
        If picFilePath Is Nothing Then
            Return honbun
        Else
            Dim cnt As Integer
            Dim ret As String
            For cnt = 0 To picFilePath.Length - 1
                If honbun.IndexOf(picFilePath(cnt)) >= 0 Then
                    ret = PicSend(BlogName, Id, UserName, Password, CStr(picFilePath(cnt)), sendFlg)
                    If sendFlg = False Then
                        Exit For
                    Else
                        honbun = Replace(honbun, CStr(picFilePath(cnt)), ret)
                    End If
                End If
            Next
            Return honbun
        End If
    End Function

    Private Sub SettingNameLabel()
        If m_SettingName Is Nothing Then
            lblSettingName.Text = "現在の設定名：なし"
            Exit Sub
        Else
            lblSettingName.Text = "現在の設定名：" + m_SettingName.SettingName
        End If

    End Sub

    ''' <summary>
    ''' Imports a chosen file into DirName: BlogSettings.xml goes through MergeSettings and any
    ''' other file through MergeTemplates, both with DeleteFlg False so that the chosen file is
    ''' kept.
    ''' </summary>
    Private Sub BtnSecret_Click(sender As Object, e As EventArgs) Handles btnSecret.Click
        Dim ofd = New OpenFileDialog()
        ofd.FileName = ""
        ofd.Filter = "認証設定ファイル|BlogSettings.xml|テンプレートファイル|snsTemplate.xml"

        ofd.FilterIndex = 1 'Filterの創原に使用
        ofd.Title = "開くファイルを選択してください"
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True 'すでに存在するファイル名を指定しない場合は警告を表示する
        ofd.CheckPathExists = True 'すでに存在するパスを指定しない場合は警告を表示する

        'ダイアログを表示する
        If ofd.ShowDialog() = DialogResult.OK Then
            If Path.GetFileName(ofd.FileName) = "BlogSettings.xml" Then
                MergeSettings(ofd.FileName, DirName + "BlogSettings.xml", False)
            Else
                MergeTemplates(ofd.FileName, DirName + "snsTemplate.xml", False)
            End If
        End If
    End Sub

    Private Sub BtnJugemAdjust_Click(sender As Object, e As EventArgs) Handles btnJugemAdjust.Click
        ' Modal dialog, disposed in Finally even when opening it fails.
        Dim fAdj As New frmJugemAdjust
        Try
            fAdj.StartPosition = FormStartPosition.CenterParent
            fAdj.ShowDialog()
        Catch ex As Exception
            MsgBox("開けませんでした", vbExclamation + vbOKOnly, "エラー")
            ErrLog(DirName, ex.StackTrace)
        Finally
            If Not fAdj Is Nothing Then fAdj.Dispose()
        End Try
    End Sub

    Public Shared Function FilePathSet(ByVal strFilePath As String)
        ' Ensures a trailing backslash. Example: C:\app becomes C:\app\, and a path that already
        ' ends in one is returned unchanged; Nothing or empty input gives an empty string. No
        ' return type is declared, so the result is Object.
        FilePathSet = ""
        If Not String.IsNullOrEmpty(strFilePath) Then
            If strFilePath.EndsWith("\") Then
                FilePathSet = strFilePath
            Else
                FilePathSet = strFilePath + "\"
            End If
        End If
    End Function
    Public Structure Blgfile
        ''' <summary>
        ''' Payload of newMediaObject: the file name, the MIME type and the file's bytes.
        ''' </summary>
        Dim name As String
        Dim type As String
        Dim bits() As Byte
    End Structure

    ''' <summary>ブログ一覧用構造体</summary> 
    Public Structure BlogList
        Dim blogName As String
        ''' <summary>
        ''' The date stays as text here and is converted with CDate when the grid is filled; blogNum
        ''' holds the post id that is used for deletion.
        ''' </summary>
        Dim blogDate As String
        Dim blogTitle As String
        Dim blogHonbun As String
        Dim blogURL As String
        Dim blogNum As String
    End Structure

    ''' <summary>新規投稿時用構造体</summary> 
    Public Structure Content
        ''' <summary>
        ''' newPost payload; dateCreated is set from TimeAdjust in BlogSend.
        ''' </summary>
        Dim title As String
        Dim description As String
        Dim dateCreated As Date
    End Structure
    ''' <summary>メディアオブジェクト設定時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface ISendPic
        Inherits IXmlRpcProxy
        ''' <summary>
        ''' Each interface below binds one method to a named XML-RPC call. The URL attribute is
        ''' blank, and every call site in this form sets Url on the generated proxy before calling.
        ''' </summary>
        <XmlRpcMethodAttribute("metaWeblog.newMediaObject")> _
        Function SendPicFile(blogid As String, username As String, password As String, file As Blgfile) As Object
    End Interface
    ''' <summary>新規投稿時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IProxtBlogPost
        Inherits IXmlRpcProxy
        ''' <summary>
        ''' publish True asks the server to make the post public straight away.
        ''' </summary>
        <XmlRpcMethodAttribute("metaWeblog.newPost")> _
        Function NewPost(blogid As String, username As String, password As String, content As Content, publish As Boolean) As Object
    End Interface

    ''' <summary>ユーザーブログ取得時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IGetUserBlogs
        Inherits IXmlRpcProxy
        <XmlRpcMethodAttribute("blogger.getUserBlogs")> _
        Function GetUserBlogs(appkey As String, username As String, password As String) As Object
    End Interface
    ''' <summary>ブログ取得時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IProxtBlogGet
        Inherits IXmlRpcProxy
        ''' <summary>
        ''' Used by BlogListData and BlogNinshoCheck; number limits how many posts come back.
        ''' </summary>
        <XmlRpcMethodAttribute("metaWeblog.getRecentPosts")> _
        Function GetRecentPosts(blogid As String, username As String, password As String, number As Integer) As Object
    End Interface

    ''' <summary>記事取得時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IProxtGetPost
        Inherits IXmlRpcProxy
        <XmlRpcMethodAttribute("metaWeblog.getPost")> _
        Function GetPost(postid As String, username As String, password As String) As Object
    End Interface

    ''' <summary>ブログ削除時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IProxtDeletePost
        Inherits IXmlRpcProxy
        ''' <summary>
        ''' blogger.deletePost takes an application key first; BlogListDel passes an empty key with
        ''' publish True.
        ''' </summary>
        <XmlRpcMethodAttribute("blogger.deletePost")> _
        Function DeletePost(appkey As String, postid As String, username As String, password As String, publish As Boolean) As Object
    End Interface

    ''' <summary>ブログ編集時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IProxtEditPost
        Inherits IXmlRpcProxy
        ''' <summary>
        ''' editPost uses the same Content structure as newPost.
        ''' </summary>
        <XmlRpcMethodAttribute("metaWeblog.editPost")> _
        Function EditPost(postid As String, username As String, password As String, content As Content, publish As Boolean) As Object
    End Interface

    ''' <summary>カテゴリ取得時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IProxtGetCategories
        Inherits IXmlRpcProxy
        <XmlRpcMethodAttribute("metaWeblog.getCategories")> _
        Function GetCategories(blogid As String, username As String, password As String) As Object
    End Interface

    ''' <summary>コメント数取得時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IGetCommentCount
        Inherits IXmlRpcProxy
        <XmlRpcMethodAttribute("blogger.getCommentCount")> _
        Function GetCommentCount(postid As String) As Object
    End Interface

    ''' <summary>ユーザー情報取得時用I/F</summary>     
    <XmlRpcUrlAttribute("")> _
    Public Interface IGetUserInfo
        Inherits IXmlRpcProxy
        <XmlRpcMethodAttribute("blogger.getUserInfo")> _
        Function GetUserInfo(appkey As String, username As String, password As String) As Object
    End Interface
End Class
