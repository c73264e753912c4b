''' <summary>
''' Manages the saved settings records that XMLData reads and writes. On load, a list box is filled
''' with the records this machine and user may see, and its buttons create, rename, delete, reorder
''' and pick a record, or change who may see it. Every action reads the full record array again with
''' XMLData.XMLReader, changes it in memory, writes the whole array back with XMLData.XMLWriter,
''' then calls Expression to rebuild the list and EnabledSet to update control states. List items
''' are matched to stored records by SettingName, which is why creation and rename both check for
''' duplicate names. The record picked with btnSentaku is kept in choiceData and exposed through
''' SetData once the form closes with OK.
''' </summary>
Public Class frmBlogSettings

    '設定データ
    Private chengeflg As Boolean = False
    ''' <summary>
    ''' Holds the picked record. Rename replaces it with the updated record, and delete clears it
    ''' when its record is removed; both compare its SettingName with the selected list item.
    ''' </summary>
    Private choiceData As XMLDatablg = Nothing

    ''' <summary>
    ''' Reads and writes choiceData directly. A value set before the form is shown takes part in the
    ''' rename and delete checks above.
    ''' </summary>
    Public Property SetData As XMLDatablg
        Get
            Return choiceData
        End Get
        Set(value As XMLDatablg)
            choiceData = value
        End Set
    End Property

    ''' <summary>
    ''' キャンセルボタン クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmBlogSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Expression()
        ' Expression already calls EnabledSet at the end of its Try, so this second call is what
        ' sets control states when Expression ends in its exception handler.
        EnabledSet()

    End Sub
    ''' <summary>
    ''' Enables the editing controls only when an item is selected. The empty-list branch and the
    ''' no-selection branch do the same thing: disable every control and clear the name box.
    ''' </summary>
    Private Sub EnabledSet()
        If lstSettingName.Items.Count = 0 Then
            btnUp.Enabled = False
            btnDown.Enabled = False
            btnDel.Enabled = False
            btnSentaku.Enabled = False
            btnSetName.Enabled = False
            btnSetting.Enabled = False
            txtSettingName.Enabled = False
            cmbRight.Enabled = False
            txtSettingName.Text = ""
        ElseIf lstSettingName.SelectedIndex < 0 Then
            btnUp.Enabled = False
            btnDown.Enabled = False
            btnDel.Enabled = False
            btnSentaku.Enabled = False
            btnSetName.Enabled = False
            btnSetting.Enabled = False
            txtSettingName.Enabled = False
            cmbRight.Enabled = False
            txtSettingName.Text = ""
        Else
            btnUp.Enabled = True
            btnDown.Enabled = True
            btnDel.Enabled = True
            btnSentaku.Enabled = True
            btnSetName.Enabled = True
            btnSetting.Enabled = True
            txtSettingName.Enabled = True
            cmbRight.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 設定名リスト 選択変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LstSettingName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSettingName.SelectedIndexChanged

        ' Expression clears the list, which drops the index to -1, so this guard makes the handler
        ' ignore those intermediate events.
        If lstSettingName.SelectedIndex >= 0 Then
            ' The details come from the stored data read fresh on each call, not from anything
            ' cached in the form.
            Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")

            Try
                If Not IsNothing(xmlBLG) Then
                    Dim selectData As New XMLDatablg
                    ' Linear search by name in which the first match wins; unique names make that
                    ' match the intended record.
                    For cnt As Integer = 0 To xmlBLG.Length - 1

                        If xmlBLG(cnt).SettingName = lstSettingName.SelectedItem Then
                            selectData = xmlBLG(cnt)
                            Exit For
                        End If

                    Next

                    If Not IsNothing(selectData) Then
                        txtSettingName.Text = selectData.SettingName
                        ' Right True is shown as the "自分のみ" combo entry and False as "全員可";
                        ' BtnSetName maps the combo text back to Right the same way.
                        If selectData.Right Then
                            cmbRight.Text = "自分のみ"
                        Else
                            cmbRight.Text = "全員可"
                        End If
                    End If

                End If

                '使用可能状態設定
                EnabledSet()

            Catch ex As Exception
                MsgBox("エラーが発生しました。" & vbNewLine _
                            & ex.Message, MsgBoxStyle.Exclamation, "エラー")
                Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Finally
                If Not IsNothing(xmlBLG) Then xmlBLG = Nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 新規作成ボタン クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click

        ' Stays empty if the edit box returns nothing. It is also used after the Try to select the
        ' new item.
        Dim inputText As String = String.Empty
        Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")
        ' Collects every stored name, including records hidden from this user. The array is handed
        ' to the edit box as BanStrSet together with the duplicate-name warning text.
        Dim banArray As String() = {}

        Try
            If Not IsNothing(xmlBLG) Then
                For cnt As Integer = 0 To xmlBLG.Count - 1
                    ' Grows the array one slot per record; three records give a final length of 3.
                    ReDim Preserve banArray(cnt)
                    banArray(cnt) = xmlBLG(cnt).SettingName
                Next
            End If

            ' Properties are set before ShowDialog and TextInput is read after it returns. Dispose
            ' comes last, so the value must be read before it.
            With frmEditBox

                .LblTextSet = "設定名を入力してください。"
                .TtlTextSet = "設定名入力"
                .TextInput = ""
                .LblWarningSet = "同じ設定名があります。"
                .BanStrSet = banArray
                .TxtImeMode = ImeMode.Hiragana
                .StartPosition = FormStartPosition.CenterParent

                '入力ボックス起動
                .ShowDialog()

                inputText = .TextInput
                .Dispose()

                ' Exit Try skips the append and write, but Expression and EnabledSet below still
                ' run. inputText stays empty, so nothing is reselected.
                If inputText = "" Then
                    '空白で帰ってきた場合は処理中止
                    Exit Try
                End If

            End With

            '追加するデータを作成
            If Not IsNothing(xmlBLG) Then
                ' Grows the array by one. With three records the upper bound becomes 3, and the
                ' new record goes at index 3.
                ReDim Preserve xmlBLG(xmlBLG.Length)
            Else
                ' The reader returned no array, so the new record becomes the only element.
                ReDim xmlBLG(0)
            End If
            ' The new record belongs to the current machine and user, gets a fresh GUID, and
            ' starts with Right False, so every user can see it until that is changed.
            xmlBLG(xmlBLG.Length - 1) = New XMLDatablg With {
                .CompName = System.Environment.MachineName,
                .UserName = System.Environment.UserName,
                .GUID = Guid.NewGuid,
                .Right = False,
                .SettingName = inputText
            }

            ' Sets BlgPerData slots 0 to 6, and for each one sets Id, UserName and Password
            ' entries 0 to 4 to empty strings. If any of those indexes does not exist, an
            ' exception is raised and handled below before anything is written.
            For bCnt = 0 To 6
                xmlBLG(xmlBLG.Length - 1).BlgPerData(bCnt) = New PersonalData
                For pCnt = 0 To 4
                    xmlBLG(xmlBLG.Length - 1).BlgPerData(bCnt).Id(pCnt) = ""
                    xmlBLG(xmlBLG.Length - 1).BlgPerData(bCnt).UserName(pCnt) = ""
                    xmlBLG(xmlBLG.Length - 1).BlgPerData(bCnt).Password(pCnt) = ""
                Next
            Next

            ' The list has not been rebuilt yet at this point, so the new name is normally missing
            ' from it. The loop after Expression below is what actually selects the new item.
            If XMLData.XMLWriter(xmlBLG) = True Then
                For cnt = 0 To lstSettingName.Items.Count - 1
                    If CStr(lstSettingName.Items.Item(cnt)) = inputText Then
                        lstSettingName.SelectedIndex = cnt
                    End If
                Next
                MsgBox("保存しました。", MsgBoxStyle.Information, "保存完了")
            Else
                MsgBox("保存されませんでした。", MsgBoxStyle.Exclamation, "保存失敗")
            End If

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbNewLine _
                        & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        End Try

        ' Runs on success, cancel or failure, so the list always matches the stored data.
        Expression()
        EnabledSet()

        ' Selecting the new item raises SelectedIndexChanged, which loads its name and visibility
        ' into the edit controls.
        If Not String.IsNullOrEmpty(inputText) Then
            For cnt = 0 To lstSettingName.Items.Count - 1
                If inputText = CStr(lstSettingName.Items.Item(cnt)) Then
                    lstSettingName.SelectedIndex = cnt
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' 表示内容すべて更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Expression()

        ' The combo entries are rebuilt on every refresh, always in the same order, with "自分のみ"
        ' first and "全員可" second.
        cmbRight.Items.Clear()
        cmbRight.Items.Add("自分のみ")
        cmbRight.Items.Add("全員可")

        Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")

        Try
            ' The index is saved before Clear because Clear resets SelectedIndex to -1.
            Dim selectCnt = lstSettingName.SelectedIndex

            lstSettingName.Items.Clear()
            If Not IsNothing(xmlBLG) Then
                For cnt As Integer = 0 To xmlBLG.Length - 1
                    ' A record is shown if it is open to everyone (Right False), or if its
                    ' CompName and UserName match the current machine and user. The
                    ' non-short-circuit Or and And evaluate every part.
                    If Not xmlBLG(cnt).Right Or (xmlBLG(cnt).CompName = System.Environment.MachineName And xmlBLG(cnt).UserName = System.Environment.UserName) Then
                        lstSettingName.Items.Add(xmlBLG(cnt).SettingName)
                    End If
                Next
            End If

            ' If the old index now equals the item count, the selection moves back one: removing
            ' the last of 5 items turns index 4 into 3. With no earlier selection the first item
            ' is chosen. In any other case the old index is reused as it was.
            If lstSettingName.Items.Count = selectCnt Then
                selectCnt -= 1
            ElseIf selectCnt < 0 And lstSettingName.Items.Count > 0 Then
                selectCnt = 0
            End If

            ' This assignment raises the selection handler, which fills the name box and the combo
            ' for the chosen record.
            lstSettingName.SelectedIndex = selectCnt
            EnabledSet()

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbNewLine _
                        & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        Finally
            If Not IsNothing(xmlBLG) Then xmlBLG = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' 設定変更ボタン クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSetName_Click(sender As Object, e As EventArgs) Handles btnSetName.Click

        If lstSettingName.SelectedIndex >= 0 Then

            Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")

            Try

                '入力値の先頭と末尾の空白を取り除く
                txtSettingName.Text = Trim(txtSettingName.Text)
                ' A name that is blank after trimming is rejected. Exit Sub still runs the Finally
                ' block.
                If txtSettingName.Text = "" Then
                    MsgBox("設定名を入力してください。", MsgBoxStyle.Exclamation, "設定名未入力")
                    Exit Sub
                End If

                If Not IsNothing(xmlBLG) Then
                    For cnt As Integer = 0 To xmlBLG.Length - 1

                        ' A duplicate name is rejected unless it belongs to the selected record
                        ' itself, so keeping the name and changing only the visibility is allowed.
                        If txtSettingName.Text = xmlBLG(cnt).SettingName And lstSettingName.SelectedItem <> xmlBLG(cnt).SettingName Then
                            MsgBox("同じ設定名があります。別の設定名を設定してください。", MsgBoxStyle.Exclamation, "同じ設定名があります")
                            Exit Sub
                        End If
                    Next

                    ' The list still shows the old name, so that name locates the stored record to
                    ' update. Combo text "自分のみ" sets Right True, and any other text sets it False.
                    For cnt As Integer = 0 To xmlBLG.Length - 1
                        If xmlBLG(cnt).SettingName = lstSettingName.SelectedItem Then
                            xmlBLG(cnt).SettingName = txtSettingName.Text
                            If cmbRight.Text = "自分のみ" Then
                                xmlBLG(cnt).Right = True
                            Else
                                xmlBLG(cnt).Right = False
                            End If

                            '選択されたデータが変更されたデータの場合
                            If Not IsNothing(choiceData) AndAlso CStr(lstSettingName.SelectedItem) = choiceData.SettingName Then
                                choiceData = xmlBLG(cnt)
                            End If
                            Exit For
                        End If

                    Next

                    If XMLData.XMLWriter(xmlBLG) = True Then
                        ' CCommon.GetAccountNameList is called only after a successful write.
                        Call CCommon.GetAccountNameList()
                        MsgBox("保存しました。", MsgBoxStyle.Information, "保存完了")
                    Else
                        MsgBox("保存できませんでした。", MsgBoxStyle.Exclamation, "保存失敗")
                    End If
                    ' Rebuilds the list whether or not the write succeeded. Because Expression
                    ' keeps the old index, the same row stays selected.
                    Expression()
                End If

                EnabledSet()

            Catch ex As Exception
                MsgBox("エラーが発生しました。" & vbNewLine _
                            & ex.Message, MsgBoxStyle.Exclamation, "エラー")
                Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Finally
                If Not IsNothing(xmlBLG) Then xmlBLG = Nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 削除ボタン クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click

        If lstSettingName.SelectedIndex >= 0 Then

            ' The old index is used after the rebuild to select the item just above the deleted
            ' one.
            Dim selectCnt = lstSettingName.SelectedIndex

            '選択中データと削除対象が同じだった場合
            If Not IsNothing(choiceData) AndAlso choiceData.SettingName = CStr(lstSettingName.SelectedItem) Then
                choiceData = Nothing
            End If

            Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")
            Try

                If Not IsNothing(xmlBLG) Then
                    ' The array is one shorter than the stored one (upper bound Length-2). A
                    ' single record gives an empty array.
                    Dim xmlBLGTmp(xmlBLG.Length - 2) As XMLDatablg
                    Dim cntDa = 0

                    ' After the match is passed, cntDa becomes 1 and every later record shifts
                    ' down one slot. For stored A, B, C with B deleted, A goes to 0 and C to 1. If
                    ' no record matches, the last record's slot is out of range, and the exception
                    ' handler reports it before anything is written.
                    For cnt As Integer = 0 To xmlBLG.Length - 1

                        If xmlBLG(cnt).SettingName = lstSettingName.SelectedItem Then
                            cntDa = 1
                        Else
                            xmlBLGTmp(cnt - cntDa) = xmlBLG(cnt)
                        End If

                    Next

                    If XMLData.XMLWriter(xmlBLGTmp) = True Then
                        MsgBox("削除しました。", MsgBoxStyle.Information, "削除完了")
                    Else
                        MsgBox("削除できませんでした。", MsgBoxStyle.Exclamation, "削除失敗")
                    End If
                    Expression()
                    ' Overrides the selection Expression made and selects the item above. Deleting
                    ' the item at index 0 leaves -1, so nothing is selected.
                    lstSettingName.SelectedIndex = selectCnt - 1

                End If

                EnabledSet()

            Catch ex As Exception
                MsgBox("エラーが発生しました。" & vbNewLine _
                            & ex.Message, MsgBoxStyle.Exclamation, "エラー")
                Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Finally
                If Not IsNothing(xmlBLG) Then xmlBLG = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' 選択ボタン クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click

        If lstSettingName.SelectedIndex >= 0 Then
            Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")

            Try
                If Not IsNothing(xmlBLG) Then
                    For cnt As Integer = 0 To xmlBLG.Length - 1

                        ' The record is found by name and stored in choiceData for SetData.
                        If xmlBLG(cnt).SettingName = lstSettingName.SelectedItem Then
                            choiceData = xmlBLG(cnt)
                            Exit For
                        End If

                    Next
                End If

                ' DialogResult is set to OK even when no record matched, in which case choiceData
                ' keeps its earlier value.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            Catch ex As Exception
                MsgBox("エラーが発生しました。" & vbNewLine _
                            & ex.Message, MsgBoxStyle.Exclamation, "エラー")
                Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Finally
                If Not IsNothing(xmlBLG) Then xmlBLG = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' ブログリスト 選択変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LstBlog_SelectedIndexChanged(sender As Object, e As EventArgs)

        EnabledSet()

    End Sub

    Private Sub TxtSettingName_TextChanged(sender As Object, e As EventArgs) Handles txtSettingName.TextChanged
        ' Any change to the name box, including one made by the selection handler, enables the
        ' save button again.
        btnSetName.Enabled = True
    End Sub

    Private Sub CmbRight_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRight.SelectedIndexChanged
        btnSetName.Enabled = True
    End Sub

    ''' <summary>
    ''' 設定ボタン クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSetting_Click(sender As Object, e As EventArgs) Handles btnSetting.Click

        ' A new dialog is created on each click and disposed in Finally, even if showing it fails.
        Dim frmSetting As frmBlogSetting = New frmBlogSetting

        Try
            frmSetting.StartPosition = FormStartPosition.CenterParent
            ' The selected list text is passed on, because setting names are the key used to find
            ' records.
            frmSetting.SetName = lstSettingName.SelectedItem

            frmSetting.ShowDialog()
        Catch ex As Exception
            MsgBox("認証設定画面を開けませんでした", MsgBoxStyle.Exclamation, "認証設定画面が開けませんでした")
            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        Finally
            If frmSetting IsNot Nothing Then
                frmSetting.Dispose()
            End If
        End Try
    End Sub

    Private Sub BtnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click

        ' The first item cannot move up.
        If lstSettingName.SelectedIndex < 1 Then
            Return
        End If
        Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")
        ' The moved item's new list index, which is reselected after the refresh.
        Dim name As Integer = lstSettingName.SelectedIndex - 1
        ' Both default to 0 if no name matches.
        Dim uid, uid2 As Integer

        Try
            If IsNothing(xmlBLG) Then
                Return
            End If

            ' Finds the stored positions of the selected record and of the list item above it.
            ' Records hidden from this user can sit between the two: for stored A, X (hidden), B,
            ' with the list showing A and B, moving B up swaps indexes 2 and 0 to give B, X, A.
            For cnt As Integer = 0 To xmlBLG.Length - 1
                If xmlBLG(cnt).SettingName = lstSettingName.SelectedItem Then
                    uid = cnt
                ElseIf xmlBLG(cnt).SettingName = lstSettingName.Items.Item(lstSettingName.SelectedIndex - 1) Then
                    uid2 = cnt
                End If
            Next
            Dim data As XMLDatablg = xmlBLG(uid)
            xmlBLG(uid) = xmlBLG(uid2)
            xmlBLG(uid2) = data
            data = Nothing

            '書き込み
            XMLData.XMLWriter(xmlBLG)

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbNewLine _
                        & ex.Message, MsgBoxStyle.Exclamation, "エラー")

            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
        Finally
            If Not IsNothing(xmlBLG) Then
                xmlBLG = Nothing
            End If

            ' Runs in Finally, so the list is rebuilt even after the early Return or an exception.
            ' The result of XMLWriter is not checked.
            Expression()
            lstSettingName.SelectedIndex = name

        End Try
    End Sub

    Private Sub BtnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        ' Needs a selection, and the last item cannot move down.
        If lstSettingName.SelectedIndex < 0 OrElse lstSettingName.SelectedIndex = lstSettingName.Items.Count - 1 Then
            Return
        End If
        ' The moved item's new list index after the refresh.
        Dim name As Integer = lstSettingName.SelectedIndex + 1
        Dim xmlBLG As XMLDatablg() = XMLData.XMLReader("")
        Dim uid, uid2 As Integer

        Try
            If IsNothing(xmlBLG) Then
                Return
            End If

            ' Same search as BtnUp, except the partner is the list item below the selection.
            For cnt As Integer = 0 To xmlBLG.Length - 1

                If xmlBLG(cnt).SettingName = lstSettingName.SelectedItem Then
                    uid = cnt
                ElseIf xmlBLG(cnt).SettingName = lstSettingName.Items.Item(lstSettingName.SelectedIndex + 1) Then
                    uid2 = cnt
                End If
            Next

            Dim data As XMLDatablg = xmlBLG(uid)
            xmlBLG(uid) = xmlBLG(uid2)
            xmlBLG(uid2) = data
            data = Nothing

            '書き込み
            XMLData.XMLWriter(xmlBLG)

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbNewLine _
                        & ex.Message, MsgBoxStyle.Exclamation, "エラー")

            Call CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)

        Finally
            If Not IsNothing(xmlBLG) Then
                xmlBLG = Nothing
            End If

            ' Rebuilds and reselects whatever the outcome, including the early Return, so the list
            ' matches what was written.
            Expression()
            lstSettingName.SelectedIndex = name

        End Try
    End Sub
End Class
