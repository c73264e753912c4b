' Edits the named text templates of one service, stored by XMLData as a single array that holds
' records for every service and is filtered here by _ServiceName. Load restores the window layout
' from a per-machine, per-user ini file and then calls StartUp, which fills the three lists from
' Items, Tags and the stored templates, so those properties must be set before the form loads.
' Each editing button reads the whole array, changes the matching records, writes the whole array
' back, then calls StartUp and reselects by name. Text edits regenerate a preview file that is
' shown in one shared browser form, and TempEnabledSet runs after almost every action to match
' control states to the current selection.
Imports System.IO
Imports CookComputing.XmlRpc
Public Class frmTemplate
    ''' <summary>
    ''' Placeholder names, which fill lstTemplateItem, paired with the values CreateHonbun
    ''' substitutes into the preview. The Items setter replaces the whole collection.
    ''' </summary>
    Private _Items As New Specialized.NameValueCollection
    ''' <summary>
    ''' Tag snippets keyed by display name. Only the first value of each key is used, and "test"
    ''' inside it marks where the selected text goes. A snippet that contains CrLf is treated as
    ''' opener, per-line and closer lines.
    ''' </summary>
    Private _Tags As New Specialized.NameValueCollection
    ''' <summary>
    ''' Every read, rename, save and reorder matches records on this value together with
    ''' SettingName.
    ''' </summary>
    Private _ServiceName As String = ""
    ''' <summary>
    ''' Shared, so every instance of this form uses the same preview window. It is closed when the
    ''' form closes and whenever no template is selected.
    ''' </summary>
    Private Shared _frmBrowserInstance As frmBrowser

#Region "初期化,終了処理"
    ''' <summary>
    ''' Writes size, position and splitter distance under the "blog" section of the same ini path
    ''' that Load reads, so the next open restores this layout.
    ''' </summary>
    Private Sub FrmTemplate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        frmBlogMain.PutIni("blog", "TempHeight", Me.Height, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        frmBlogMain.PutIni("blog", "TempWidth", Me.Width, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        frmBlogMain.PutIni("blog", "TempTop", Me.Top.ToString, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        frmBlogMain.PutIni("blog", "TempLeft", Me.Left.ToString, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        frmBlogMain.PutIni("blog", "Border", SplitContainer1.SplitterDistance, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        If _frmBrowserInstance IsNot Nothing Then
            _frmBrowserInstance.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the stored layout with defaults of 489 by 855 at 30,30. Negative values are clamped to
    ''' 0, so a window saved off-screen to the left or top reopens at the edge.
    ''' </summary>
    Private Sub FrmTemplate_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim hei As Integer = frmBlogMain.GetIni("blog", "TempHeight", "489", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        If hei < 0 Then
            Me.Height = 0
        Else
            Me.Height = hei
        End If

        Dim wid As Integer = frmBlogMain.GetIni("blog", "TempWidth", "855", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        If wid < 0 Then
            Me.Width = 0
        Else
            Me.Width = wid
        End If

        Dim top As Integer = frmBlogMain.GetIni("blog", "TempTop", "30", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        If top < 0 Then
            Me.Top = 0
        Else
            Me.Top = top
        End If

        Dim lef As Integer = frmBlogMain.GetIni("blog", "TempLeft", "30", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        If lef < 0 Then
            Me.Left = 0
        Else
            Me.Left = lef
        End If

        SplitContainer1.SplitterDistance = frmBlogMain.GetIni("blog", "Border", 0, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")

        ' StartUp must come first because TempEnabledSet decides control states from the list it
        ' fills.
        Call StartUp()
        Call TempEnabledSet()
    End Sub

    '開始時の処理
    Private Sub StartUp()
        ' Rebuilds the three lists in stored order, keeping only this service's templates.
        ' Selecting entry 0 raises LstTemplateName_SelectedIndexChanged, which loads that body.
        ' Every caller that writes and then calls StartUp therefore loses its selection, and it
        ' reselects by name afterwards.
        Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
        Try
            '変数のクリア
            lstTemplateItem.Items.Clear()
            With _Items
                ' NameValueCollection keeps insertion order, so placeholders appear in the order
                ' the caller added them.
                For ii As Integer = 0 To .Count - 1
                    lstTemplateItem.Items.Add(_Items.GetKey(ii))
                Next
            End With
            btnPreview.Visible = True
            lstTemplateName.Items.Clear()
            If xmlTemplates IsNot Nothing Then
                For Each ttmp In xmlTemplates
                    If ttmp.ServiceName = _ServiceName Then
                        lstTemplateName.Items.Add(ttmp.SettingName)
                    End If
                Next
            End If
            'もうつかわないので
            xmlTemplates = Nothing
            ' With no templates for this service nothing is selected, and TempEnabledSet then
            ' disables editing and clears the body.
            If lstTemplateName.Items.Count > 0 Then
                lstTemplateName.SelectedIndex = 0
            End If
            lstHtmlTag.Items.Clear()
            For iii As Integer = 0 To _Tags.Count - 1
                lstHtmlTag.Items.Add(_Tags.Keys(iii))
            Next
        Catch ex As Exception
            ' Shows the message, then logs only the stack trace to the directory given by
            ' frmBlogMain.DirName.
            MsgBox($"エラーが発生しました。{vbCrLf}{ex.Message}",
                       vbExclamation, "エラー")
            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        Finally
            If xmlTemplates IsNot Nothing Then
                xmlTemplates = Nothing
            End If
        End Try
    End Sub
#End Region

#Region "ボタン動作"
    '新規作成
    Private Sub BtnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        ' Collects the names this service already uses, asks for a new name in frmEditBox, and
        ' creates an empty template through NewTempWriter.
        Dim SetteiName As String = String.Empty
        Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
        ' Starts as a zero-length array, so the dialog receives an empty list rather than Nothing
        ' when nothing is stored.
        Dim banName As String() = New String(-1) {}
        Dim banCount As Long = 0
        If xmlTemplates IsNot Nothing Then
            For count As Integer = 0 To xmlTemplates.Count - 1
                ' Names that the dialog refuses are gathered from this form's service only.
                If xmlTemplates(count).ServiceName = _ServiceName Then
                    ' Grows by one slot per match, so banName ends with exactly banCount entries.
                    ReDim Preserve banName(banCount)
                    banName(banCount) = xmlTemplates(count).SettingName
                    banCount += 1

                End If
            Next
        End If
        With frmEditBox
            .LblTextSet = "設定名を入力してください。"
            .TtlTextSet = "設定名入力"
            .TextInput = ""
            .LblWarningSet = "同じ設定名があります。"
            .BanStrSet = banName
            .TxtImeMode = ImeMode.Hiragana
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
            ' TextInput is read before Dispose, because the dialog's value is lost once it is
            ' disposed.
            SetteiName = .TextInput
            .Dispose()
        End With
        ' An empty or Nothing result is treated as cancel, and nothing is written.
        If String.IsNullOrEmpty(SetteiName) Then
            Exit Sub
        End If
        If XMLData.NewTempWriter(_ServiceName, SetteiName) = True Then
            ' StartUp resets the selection to entry 0, so the loop finds the new name and selects
            ' it, which loads its empty body.
            StartUp()
            For aa As Integer = 0 To lstTemplateName.Items.Count - 1
                If CStr(lstTemplateName.Items.Item(aa)) = SetteiName Then
                    lstTemplateName.SelectedIndex = aa
                    Exit For
                End If
            Next
            MsgBox(SetteiName & " を作成しました", vbInformation, "＠Contoso")
        Else
            MsgBox("新規作成に失敗しました", vbExclamation, "＠Contoso")
        End If
    End Sub

    '決定ボタンの有効設定
    Private Sub TempEnabledSet()
        ' Both disabled cases act the same: every editing control is switched off, the body is
        ' cleared and the preview is closed. btnNew, btnUp and btnDown are never changed here, so
        ' creating a template stays possible with an empty list.
        Select Case lstTemplateName.Items.Count
            Case 0
                btnDel.Enabled = False
                btnSetCopy.Enabled = False
                btnSetChenge.Enabled = False
                btnAdd.Enabled = False
                btnSave.Enabled = False
                btnClear.Enabled = False
                btnPreview.Enabled = False
                txtHonbun.Enabled = False
                txtHonbun.Text = ""
                If _frmBrowserInstance IsNot Nothing Then
                    _frmBrowserInstance.Close()
                End If
            Case Else
                If lstTemplateName.SelectedIndex < 0 Then
                    btnDel.Enabled = False
                    btnSetCopy.Enabled = False
                    btnSetChenge.Enabled = False
                    btnAdd.Enabled = False
                    btnSave.Enabled = False
                    btnClear.Enabled = False
                    btnPreview.Enabled = False
                    txtHonbun.Enabled = False
                    txtHonbun.Text = ""
                    If _frmBrowserInstance IsNot Nothing Then
                        _frmBrowserInstance.Close()
                    End If
                Else
                    ' A selected template enables all editing controls. The body text is left as
                    ' it is, because the selection handler has already loaded it.
                    btnDel.Enabled = True
                    btnSetCopy.Enabled = True
                    btnSetChenge.Enabled = True
                    btnAdd.Enabled = True
                    btnSave.Enabled = True
                    btnClear.Enabled = True
                    btnPreview.Enabled = True
                    txtHonbun.Enabled = True
                End If
        End Select
    End Sub

    '削除
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If lstTemplateName.SelectedIndex < 0 Then
            MsgBox("削除したい設定名を選択してください", vbExclamation, "削除対象未選択")
            Exit Sub
        End If
        ' Kept so that the entry above the deleted one can be selected afterwards. Deleting entry
        ' 0 gives -1, which leaves nothing selected.
        Dim oldSelect As Integer = lstTemplateName.SelectedIndex
        Try
            If MsgBox(lstTemplateName.SelectedItem & "を削除します。よろしいですか？", vbQuestion + vbYesNo, "削除確認") = vbYes Then
                Dim xmlTemplates As XMLTemplate() = XMLData.TempReader("")
                ' Upper bound Length-2 gives Length-1 slots, one fewer than stored, assuming
                ' exactly one record matches.
                Dim xmlNTempArry(xmlTemplates.Length - 2) As XMLTemplate
                '消す配列番号をとっておく
                Dim sakujyo As Integer = 0
                For ii As Integer = 0 To xmlTemplates.Length - 1
                    If xmlTemplates(ii).ServiceName = _ServiceName And xmlTemplates(ii).SettingName = lstTemplateName.SelectedItem Then
                        ' After the match, sakujyo shifts every later record down by one. For
                        ' example, with records r0, r1 and r2 where r1 is deleted, r0 goes to slot
                        ' 0, r1 is skipped and r2 goes to slot 1.
                        sakujyo = 1

                    Else
                        xmlNTempArry(ii - sakujyo) = xmlTemplates(ii)
                    End If
                Next
                XMLData.TempWriter(xmlNTempArry)
                ' Reloads the lists before the enable check so the check sees the shortened list.
                Call StartUp()
            Else
                Exit Sub
            End If
            Call TempEnabledSet()
            ' Selecting here raises the selection handler again, which loads that body and re-runs
            ' TempEnabledSet.
            lstTemplateName.SelectedIndex = oldSelect - 1
        Catch ex As Exception
            MsgBox($"エラーが発生しました。{vbCrLf}{ex.Message}",
                       vbExclamation, "エラー")
            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        End Try
    End Sub

    'コピー
    Private Sub BtnSetCopy_Click(sender As Object, e As EventArgs) Handles btnSetCopy.Click
        ' Duplicates the selected template under a new name. The copy keeps the same content and
        ' goes to the end of the stored array, so it appears last in the list.
        Dim SetteiName As String = String.Empty
        Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
        Dim banName As String() = New String(-1) {}
        Dim banCount As Long = 0
        If xmlTemplates IsNot Nothing Then
            For count As Integer = 0 To xmlTemplates.Count - 1
                If xmlTemplates(count).ServiceName = _ServiceName Then
                    ReDim Preserve banName(banCount)
                    banName(banCount) = xmlTemplates(count).SettingName
                    banCount += 1
                End If
            Next
        End If
        With frmEditBox
            .LblTextSet = "設定名を入力してください。"
            .TtlTextSet = "設定名入力"
            ' The dialog is pre-filled with the current name, which is also in the ban list, so
            ' the user has to change it before the copy can be made.
            .TextInput = lstTemplateName.SelectedItem
            .LblWarningSet = "同じ設定名があります。"
            .BanStrSet = banName
            .TxtImeMode = ImeMode.Hiragana
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
            SetteiName = .TextInput
            .Dispose()
        End With
        If String.IsNullOrEmpty(SetteiName) Then
            Exit Sub
        End If

        ' Upper bound Length gives one extra slot at the end, which is reserved for the copy.
        Dim xmlNTempArry(xmlTemplates.Length) As XMLTemplate

        For i As Integer = 0 To xmlTemplates.Length - 1
            xmlNTempArry(i) = New XMLTemplate
            ' For example, with two stored records and the second one selected, the result is r0,
            ' r1 and then the copy holding r1's content under the new name.
            If xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = lstTemplateName.SelectedItem Then
                xmlNTempArry(xmlNTempArry.Length - 1) = New XMLTemplate With {
                    .ServiceName = _ServiceName,
                    .SettingName = SetteiName,
                    .Tempcontent = xmlTemplates(i).Tempcontent
                }
            End If
            xmlNTempArry(i) = xmlTemplates(i)
        Next

        XMLData.TempWriter(xmlNTempArry)
        StartUp()
        Call TempEnabledSet()
        ' StartUp selected entry 0, so the copy is found by name and reselected.
        For aa As Integer = 0 To lstTemplateName.Items.Count - 1
            If CStr(lstTemplateName.Items.Item(aa)) = SetteiName Then
                lstTemplateName.SelectedIndex = aa
            End If
        Next
    End Sub

    '設定名変更
    Private Sub BtnSetChenge_Click(sender As Object, e As EventArgs) Handles btnSetChenge.Click
        ' Renames the selected template in place, so it keeps its position in the stored array and
        ' in the list.
        Dim henkoName As String = lstTemplateName.SelectedItem
        Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
        Dim banName As String() = New String(-1) {}
        Dim banCount As Long = 0
        If xmlTemplates IsNot Nothing Then
            For count As Integer = 0 To xmlTemplates.Count - 1
                If xmlTemplates(count).ServiceName = _ServiceName Then
                    ReDim Preserve banName(banCount)
                    banName(banCount) = xmlTemplates(count).SettingName
                    banCount += 1
                End If
            Next
        End If
        With frmEditBox
            .LblTextSet = "設定名を入力してください。"
            .TtlTextSet = "設定名入力"
            .TextInput = lstTemplateName.SelectedItem
            .LblWarningSet = "同じ設定名があります。"
            .BanStrSet = banName
            .TxtImeMode = ImeMode.Hiragana
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
            ' The dialog result replaces the name taken from the selection, and an empty result
            ' cancels the rename.
            henkoName = .TextInput
            .Dispose()
        End With

        If String.IsNullOrEmpty(henkoName) Then
            Exit Sub
        End If

        For i As Integer = 0 To xmlTemplates.Length - 1
            ' SelectedItem still holds the old name at this point, because the list is only
            ' rebuilt after the write.
            If xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = lstTemplateName.SelectedItem Then
                xmlTemplates(i).SettingName = henkoName
            End If
        Next

        XMLData.TempWriter(xmlTemplates)
        StartUp()
        Call TempEnabledSet()
        For aa As Integer = 0 To lstTemplateName.Items.Count - 1
            ' After StartUp the selection has moved to entry 0, so the renamed entry is found by
            ' its new name.
            If lstTemplateName.Items.Item(aa) = henkoName Then
                lstTemplateName.SelectedIndex = aa
                Exit For
            End If
        Next

    End Sub

#End Region

    '選択項目が変わったときの処理
    Private Sub LstTemplateName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTemplateName.SelectedIndexChanged
        ' Loads the stored body of the newly selected name into txtHonbun. Setting the text raises
        ' TextChanged, which refreshes any open preview.
        Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
        Try
            For i As Integer = 0 To xmlTemplates.Length - 1
                If xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = lstTemplateName.SelectedItem Then
                    ' Strips CR and then turns every LF into CrLf, so both "a\r\nb" and "a\nb"
                    ' become "a\r\nb" for the TextBox.
                    txtHonbun.Text = Replace(Replace(xmlTemplates(i).Tempcontent, vbCr, ""), vbLf, vbCrLf)

                End If
            Next
            ' When nothing is selected no record matches and the body is left unchanged here, but
            ' TempEnabledSet then clears it.
            Call TempEnabledSet()
        Catch ex As Exception
            MsgBox($"エラーが発生しました。{vbCrLf}{ex.Message}",
                    vbExclamation, "エラー")
            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        Finally
            If xmlTemplates IsNot Nothing Then
                xmlTemplates = Nothing
            End If
        End Try
    End Sub

    '内容保存
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Copies the editor text into the matching record and rewrites the whole array. The
        ' confirmation appears only when TempWriter returns True.
        Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
        Try
            If xmlTemplates Is Nothing Then
                MsgBox("新規作成ボタンから設定を作成してから保存してください。", vbExclamation, "設定を作成してください")
                ' Exit Try still passes through Finally.
                Exit Try
            End If

            For i As Integer = 0 To xmlTemplates.Length - 1
                If xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = lstTemplateName.SelectedItem Then
                    xmlTemplates(i).Tempcontent = txtHonbun.Text

                End If
            Next
            If XMLData.TempWriter(xmlTemplates) = True Then
                MsgBox("保存しました。", vbInformation, "保存完了")
            End If
            Call TempEnabledSet()
        Catch ex As Exception
            MsgBox($"エラーが発生しました。{vbCrLf}{ex.Message}",
                       vbExclamation, "エラー")
            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        Finally
            If xmlTemplates IsNot Nothing Then
                xmlTemplates = Nothing
            End If
        End Try
    End Sub

    '追加動作
    Private Sub LstTemplateItem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTemplateItem.SelectedIndexChanged
        ' Keeps the two lists mutually exclusive so that BtnAdd knows which source to insert from.
        ' Clearing the other list raises its handler, but that handler sees -1 and does not clear
        ' this list back, so there is no loop.
        If lstTemplateItem.SelectedIndex >= 0 Then
            lstHtmlTag.SelectedIndex = -1
        End If
        Call TempEnabledSet()
    End Sub

    Private Sub LstHtmlTag_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstHtmlTag.SelectedIndexChanged
        If lstHtmlTag.SelectedIndex >= 0 Then
            lstTemplateItem.SelectedIndex = -1
        End If
        Call TempEnabledSet()
    End Sub

    ''' <summary>
    ''' Inserts either a placeholder or a tag snippet into the body at the caret. The placeholder
    ''' list is checked before the tag list.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim selectTag() As String
        If lstTemplateItem.SelectedIndex < 0 And lstHtmlTag.SelectedIndex < 0 Then
            MsgBox("選んでから追加してください。", vbExclamation, "未選択")
            Exit Sub
        ElseIf lstTemplateItem.SelectedIndex >= 0 Then
            Dim insPos As Integer = txtHonbun.SelectionStart 'カーソルの位置
            ' For example, the key Title becomes "[[ %Title% ]]", which is the exact pattern
            ' CreateHonbun later replaces.
            Dim insStr As String = "[[ %" & lstTemplateItem.SelectedItem & "% ]]"
            If lstTemplateItem.SelectedItem = "URL" Then
                ' The key URL is wrapped as an anchor, with the placeholder used both as the href
                ' and as the link text.
                insStr = "<a href=""" & insStr & """>" & insStr & "</a>"
            End If
            ' The text is split at the caret only, so any selected text is kept after the inserted
            ' placeholder.
            txtHonbun.Text = txtHonbun.Text.Substring(0, insPos) &
                insStr & txtHonbun.Text.Substring(insPos, txtHonbun.Text.Length - insPos)
            ' 分割した文字列の間に挿入文字を追加
            txtHonbun.Focus()
            ' Focus comes first so that the caret is visibly placed right after the inserted text.
            txtHonbun.Select(insPos + insStr.Length, 0)

        ElseIf lstHtmlTag.SelectedIndex >= 0 Then
            Dim insPos As Integer = txtHonbun.SelectionStart 'カーソルの位置
            ' GetValues returns every value stored under the key, and only the first one is used
            ' as the snippet.
            selectTag = _Tags.GetValues(lstHtmlTag.SelectedItem)
            If selectTag(0).IndexOf(vbCrLf) < 0 Then

                ' Every occurrence of "test" is replaced by the selection, and the selection is
                ' cut out of the body. For example, "<b>test</b>" with "abc" selected becomes
                ' "<b>abc</b>".
                Dim insStr As String = selectTag(0).Replace("test", txtHonbun.SelectedText)
                txtHonbun.Text = txtHonbun.Text.Substring(0, insPos) & insStr &
                                txtHonbun.Text.Substring(insPos + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - insPos - txtHonbun.SelectedText.Length)
                txtHonbun.Focus()
                txtHonbun.Select(insPos + insStr.Length, 0)
            Else
                If txtHonbun.SelectedText.Length <= 0 Then
                    ' With no selection, the placeholder word is removed and the multi-line
                    ' snippet is inserted whole at the caret.
                    txtHonbun.Text = txtHonbun.Text.Substring(0, insPos) & selectTag(0).Replace("test", "") & txtHonbun.Text.Substring(insPos, txtHonbun.Text.Length - insPos)
                Else
                    Dim Tagarry As String() = Split(selectTag(0), vbCrLf)
                    Dim inSText As String = Tagarry(0) & vbLf
                    Dim inSTag() As String = Split(txtHonbun.SelectedText.Replace(vbCrLf, vbLf), vbLf)
                    For Each inSt As String In inSTag
                        ' Empty lines in the selection, such as one left after a trailing line
                        ' break, produce no item.
                        If Not String.IsNullOrEmpty(inSt) Then
                            inSText &= Tagarry(1).Replace("test", inSt) & vbLf
                        End If
                    Next
                    inSText &= Tagarry(2) & vbLf
                    txtHonbun.Text = txtHonbun.Text.Substring(0, insPos) & inSText &
                        txtHonbun.Text.Substring(insPos + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - insPos - txtHonbun.SelectedText.Length)
                End If
            End If
        End If
        Call TempEnabledSet()
    End Sub

    Private Sub TxtHonbun_TextChanged(sender As Object, e As EventArgs) Handles txtHonbun.TextChanged

        ' Runs on every change, including ones made in code, so the preview follows each keystroke
        ' and each template switch while it is visible.
        Call BlgPreview()
        Call TempEnabledSet()
    End Sub

    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Only the editor is cleared; the stored template stays as it was until Save is pressed.
        If MsgBox("クリアしてよろしいですか？", vbQuestion + vbYesNo, "クリア確認") = vbYes Then
            txtHonbun.Text = ""
        End If
        Call TempEnabledSet()
    End Sub
    Private Sub BtnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' Keeps a single preview window. A visible one is reused unchanged, while a hidden one is
        ' disposed and replaced.
        If _frmBrowserInstance IsNot Nothing Then
            If _frmBrowserInstance.Visible Then
                Exit Sub
            Else
                _frmBrowserInstance.Dispose()
                _frmBrowserInstance = Nothing
            End If
        End If
        ' Shown at creation so that BlgPreview, which only writes when the window is visible,
        ' fills it straight away.
        _frmBrowserInstance = New frmBrowser With {.Visible = True}
        Call BlgPreview()
        Call TempEnabledSet()

    End Sub

    ''' <summary>
    ''' Builds a small HTML page, overwrites test.html in frmBlogMain.DirName with Shift_JIS
    ''' encoding, and tells the preview window to load that file.
    ''' </summary>
    Private Sub BlgPreview()
        If _frmBrowserInstance IsNot Nothing Then
            If _frmBrowserInstance.Visible = True Then
                Dim bikoHtml As String = "<HEAD>" & vbCrLf
                bikoHtml += "<TITLE>" & vbCrLf
                bikoHtml += "プレビュー画面" & vbCrLf
                bikoHtml += "</TITLE>" & vbCrLf
                bikoHtml += "</HEAD>" & vbCrLf
                bikoHtml += "<BODY>" & vbCrLf
                ' Line breaks are turned into <br> before placeholders are replaced, so line
                ' breaks inside substituted values stay as they are. A CrLf becomes CR followed by
                ' <br>.
                bikoHtml += CreateHonbun(txtHonbun.Text.Replace(vbLf, "<br>")) & vbCrLf
                bikoHtml += "</BODY>" & vbCrLf
                bikoHtml += "</HTML>"
                ' The writer is closed before UrlGet, so the file is complete when the browser
                ' reads it.
                Dim sw As New StreamWriter(frmBlogMain.DirName & "test.html", False, System.Text.Encoding.GetEncoding("shift_jis"))
                sw.Write(bikoHtml)
                sw.Close()
                _frmBrowserInstance.UrlGet(frmBlogMain.DirName & "test.html")
                Call TempEnabledSet()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces each "[[ %key% ]]" with its value. Patterns whose key is not in _Items stay as
    ''' literal text. Item(index) joins multiple values for one key with commas.
    ''' </summary>
    Private Function CreateHonbun(template As String)
        With _Items
            For index As Integer = 0 To _Items.Count - 1
                template = template.Replace("[[ %" & _Items.Keys(index) & "% ]]", _Items.Item(index))
            Next
        End With
        Call TempEnabledSet()
        Return template
    End Function

    ''' <summary>
    ''' Swaps the selected template with the one above it in the stored array. The first entry, or
    ''' no selection, does nothing.
    ''' </summary>
    Private Sub BtnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If lstTemplateName.SelectedIndex < 1 Then
        Else
            ' Saved because reselecting after StartUp reloads the stored body, which would
            ' otherwise discard unsaved edits.
            Dim honbunSave As String = txtHonbun.Text
            Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
            Dim shift As Integer = 0
            Dim templateWork As New XMLTemplate
            Dim selectName As String = lstTemplateName.Items.Item(lstTemplateName.SelectedIndex)
            Try
                If xmlTemplates IsNot Nothing Then
                    For i As Integer = 0 To xmlTemplates.Length - 1
                        ' The name above is met earlier in the array, because list order follows
                        ' array order. For example, with A at 0 and B at 1 and B selected, A is
                        ' remembered at shift 0, then B is written to 0 and A to 1.
                        If xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = CStr(lstTemplateName.Items.Item(lstTemplateName.SelectedIndex)) Then
                            '保存
                            xmlTemplates(shift) = xmlTemplates(i)
                            xmlTemplates(i) = templateWork
                        ElseIf xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = CStr(lstTemplateName.Items.Item(lstTemplateName.SelectedIndex - 1)) Then
                            templateWork = xmlTemplates(i)
                            shift = i
                        End If
                    Next
                    XMLData.TempWriter(xmlTemplates)

                End If
            Catch ex As Exception
            Finally
                If xmlTemplates IsNot Nothing Then
                    xmlTemplates = Nothing
                End If
                ' Runs in Finally, so the lists are rebuilt and the selection restored even when
                ' the swap throws. Such exceptions are silently dropped.
                Call StartUp()
                For ii As Integer = 0 To lstTemplateName.Items.Count - 1
                    If selectName = lstTemplateName.Items.Item(ii) Then
                        lstTemplateName.SelectedIndex = ii
                        Exit For
                    End If
                Next
                txtHonbun.Text = honbunSave
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror of BtnUp: it swaps the selected template with the one below it. The last entry, or no
    ''' selection, does nothing.
    ''' </summary>
    Private Sub BtnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If lstTemplateName.SelectedIndex < 0 Or lstTemplateName.SelectedIndex = lstTemplateName.Items.Count - 1 Then
        Else
            Dim honbunSave As String = txtHonbun.Text
            Dim xmlTemplates() As XMLTemplate = XMLData.TempReader("")
            Dim shift As Integer = 0
            Dim templateWork As New XMLTemplate
            Dim selectName As String = lstTemplateName.Items.Item(lstTemplateName.SelectedIndex)
            Try
                If xmlTemplates IsNot Nothing Then
                    For i As Integer = 0 To xmlTemplates.Length - 1
                        ' The selected record is met first. For example, with A at 0 and B at 1
                        ' and A selected, A is remembered at shift 0, then B is written to 0 and A
                        ' to 1.
                        If xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = CStr(lstTemplateName.Items.Item(lstTemplateName.SelectedIndex)) Then
                            '保存
                            templateWork = xmlTemplates(i)
                            shift = i
                        ElseIf xmlTemplates(i).ServiceName = _ServiceName And xmlTemplates(i).SettingName = CStr(lstTemplateName.Items.Item(lstTemplateName.SelectedIndex + 1)) Then
                            xmlTemplates(shift) = xmlTemplates(i)
                            xmlTemplates(i) = templateWork
                        End If
                    Next
                    XMLData.TempWriter(xmlTemplates)

                End If
            Catch ex As Exception
            Finally
                If xmlTemplates IsNot Nothing Then
                    xmlTemplates = Nothing
                End If
                Call StartUp()
                For ii As Integer = 0 To lstTemplateName.Items.Count - 1
                    If selectName = lstTemplateName.Items.Item(ii) Then
                        lstTemplateName.SelectedIndex = ii
                        Exit For
                    End If
                Next
                ' Puts back the editor text that was captured before the move, since reselection
                ' loaded the stored body.
                txtHonbun.Text = honbunSave
            End Try
        End If
    End Sub



    ''' <summary>
    ''' Write-only and read only by StartUp, so setting it after the form has loaded does not
    ''' refresh lstTemplateItem.
    ''' </summary>
    Public WriteOnly Property Items As Specialized.NameValueCollection
        Set(value As Specialized.NameValueCollection)
            _Items = value
        End Set
    End Property
    ''' <summary>
    ''' Set before the form loads, because StartUp filters the list with it and every write matches
    ''' records on it.
    ''' </summary>
    Public WriteOnly Property ServiceName As String
        Set(value As String)
            _ServiceName = value
        End Set
    End Property
    ''' <summary>
    ''' Write-only and read only by StartUp and BtnAdd, so it replaces the whole snippet collection.
    ''' </summary>
    Public WriteOnly Property Tags As Specialized.NameValueCollection
        Set(value As Specialized.NameValueCollection)
            _Tags = value
        End Set
    End Property
End Class
