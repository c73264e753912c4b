''' <summary>
''' Lets the user view and edit up to five sets of ID, user name and password for each blog service,
''' inside one named setting record. Load fills the service list from frmBlogMain.BlogItems.
''' Selecting a service reads every XMLDatablg record and copies that service's slots from the
''' record whose SettingName equals the name given through SetName into five tabs of text boxes.
''' Save reads the records again, replaces that service's PersonalData with the current text, writes
''' everything back and refreshes the account names. SetName must be assigned before a service is
''' selected or saved, because it chooses the record, and EnabledSet keeps the tabs and buttons
''' disabled while nothing is selected.
''' </summary>
Public Class frmBlogSetting

    ''' <summary>
    ''' Compared with each record's SettingName on load and save to pick which record this form
    ''' reads and changes.
    ''' </summary>
    Private _settingName As String

    Public WriteOnly Property SetName As String
        Set(value As String)
            _settingName = value
        End Set
    End Property

    ''' <summary>
    ''' Empties all fifteen boxes first, so a failed read or a missing slot does not leave the
    ''' previous service's values on screen.
    ''' </summary>
    Private Sub TxtClear()
        txtId1.Text = ""
        txtId2.Text = ""
        txtId3.Text = ""
        txtId4.Text = ""
        txtId5.Text = ""

        txtPassword1.Text = ""
        txtPassword2.Text = ""
        txtPassword3.Text = ""
        txtPassword4.Text = ""
        txtPassword5.Text = ""

        txtUserName1.Text = ""
        txtUserName2.Text = ""
        txtUserName3.Text = ""
        txtUserName4.Text = ""
        txtUserName5.Text = ""

    End Sub


    ''' <summary>
    ''' Shows the caption of the sSts entry whose servName equals the selected item; if several
    ''' match, the last one wins. The terms link is made visible on a match but is not hidden here
    ''' when nothing matches.
    ''' </summary>
    Private Sub PreviewExplain()
        For i As Integer = 0 To frmBlogMain.sSts.Length - 1
            If frmBlogMain.sSts(i).servName = lstBlog.SelectedItem Then
                lblSyosai.Text = frmBlogMain.sSts(i).caption
                lnkKiyaku.Visible = True
            End If
        Next
        EnabledSet()

    End Sub

    ''' <summary>
    ''' Maps a service name to its number, which is used as the index into BlgPerData. Returns 0
    ''' when no entry matches, so an unknown name reads and writes slot 0; with duplicate names the
    ''' last match wins. Example: with entries A→2 and B→5, "B" returns 5.
    ''' </summary>
    Private Function ReturnIndex(ByVal sName As String) As Integer

        Dim index As Integer = 0
        For Each sdata As ServStatus In frmBlogMain.sSts
            If sdata.servName = sName Then
                index = sdata.number
            End If
        Next

        Return index
    End Function


    Private Sub LstBlog_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBlog.SelectedIndexChanged
        '初期化
        TxtClear()
        ' Returns to the first tab so the authenticate button starts on the first credential set.
        tbcSetting.SelectedIndex = 0

        ' Clearing the selection raises this event with index -1, which only clears the fields.
        If lstBlog.SelectedIndex >= 0 Then

            PreviewExplain()
            '書き込み
            Dim DataReg As XMLDatablg() = XMLData.XMLReader("")

            Try

                For i As Integer = 0 To DataReg.Length - 1
                    ' Only the matching record is copied; if several records share the name, later
                    ' ones overwrite the boxes.
                    If DataReg(i).SettingName = _settingName Then

                        ' ii is both the array position in Id, Password and UserName and the
                        ' choice of text box, so slot 0 goes to the boxes numbered 1. Each array
                        ' needs at least five elements or the copy stops in the Catch.
                        For ii As Integer = 0 To 4

                            Select Case ii
                                Case 0
                                    txtId1.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii)
                                    txtPassword1.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii)
                                    txtUserName1.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii)

                                Case 1
                                    txtId2.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii)
                                    txtPassword2.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii)
                                    txtUserName2.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii)

                                Case 2
                                    txtId3.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii)
                                    txtPassword3.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii)
                                    txtUserName3.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii)

                                Case 3
                                    txtId4.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii)
                                    txtPassword4.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii)
                                    txtUserName4.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii)

                                Case 4
                                    txtId5.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii)
                                    txtPassword5.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii)
                                    txtUserName5.Text = DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii)

                            End Select

                        Next
                    End If
                Next

            Catch ex As Exception
                ' Any failure, including a missing record array or slot, is only logged with its
                ' stack trace; boxes filled before the failure keep their values.
                CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)
            Finally

                If DataReg IsNot Nothing Then
                    DataReg = Nothing
                End If
            End Try

            EnabledSet()

        End If

    End Sub

    Private Sub FrmBlogSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            For i As Integer = 0 To frmBlogMain.BlogItems.Count - 1

                ' Adds each key of BlogItems by position, so the list follows the collection's
                ' order.
                lstBlog.Items.Add(frmBlogMain.BlogItems.Keys.Item(i))
            Next


            ' No item is selected yet, so this disables the tabs and both buttons.
            EnabledSet()


        Catch ex As Exception
            CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)

        End Try

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If lstBlog.SelectedIndex >= 0 Then

            '書き込み
            Dim DataReg As XMLDatablg() = XMLData.XMLReader("")

            Try

                For i As Integer = 0 To DataReg.Length - 1
                    If _settingName = DataReg(i).SettingName Then

                        ' A new PersonalData replaces the service's entry before filling, so
                        ' anything previously stored there is discarded. Other services' entries
                        ' in the same record are untouched.
                        DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)) = New PersonalData

                        ' Text box n is stored in slot n-1 of Id, UserName and Password, mirroring
                        ' the load handler.
                        For ii As Integer = 0 To 4

                            Select Case ii

                                Case 0
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii) = txtId1.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii) = txtUserName1.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii) = txtPassword1.Text

                                Case 1
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii) = txtId2.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii) = txtUserName2.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii) = txtPassword2.Text

                                Case 2
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii) = txtId3.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii) = txtUserName3.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii) = txtPassword3.Text

                                Case 3
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii) = txtId4.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii) = txtUserName4.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii) = txtPassword4.Text

                                Case 4
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Id(ii) = txtId5.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).UserName(ii) = txtUserName5.Text
                                    DataReg(i).BlgPerData(ReturnIndex(lstBlog.SelectedItem)).Password(ii) = txtPassword5.Text

                            End Select

                        Next
                    End If
                Next

                ' Account names are reloaded, the message shown and the tags captured only when
                ' XMLWriter returns True; a False result shows nothing.
                If XMLData.XMLWriter(DataReg) = True Then

                    CCommon.GetAccountNameList()

                    MsgBox("保存しました。", MsgBoxStyle.Information, "保存完了")

                    ' Records the saved text in each text box's Tag as the baseline that
                    ' CheckTagData compares against.
                    SetTagData()

                End If

            Catch ex As Exception

                ' An exception from reading, filling or writing shows a failure message and is
                ' logged.
                MsgBox("失敗しました", MsgBoxStyle.Exclamation, "保存失敗")

                CLogger.ErrLog(frmBlogMain.DirName, ex.StackTrace)

            Finally

                If DataReg IsNot Nothing Then
                    DataReg = Nothing
                End If

            End Try

            EnabledSet()


        End If

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnNinsho_Click(sender As Object, e As EventArgs) Handles btnNinsho.Click

        Dim id As String = ""
        Dim user As String = ""
        Dim pass As String = ""

        ' The credentials come from the tab currently shown: tab 0 uses the boxes numbered 1. For
        ' an index outside 0 to 4, all three stay empty strings.
        If tbcSetting.SelectedIndex = 0 Then
            id = txtId1.Text
            user = txtUserName1.Text
            pass = txtPassword1.Text
        ElseIf tbcSetting.SelectedIndex = 1 Then
            id = txtId2.Text
            user = txtUserName2.Text
            pass = txtPassword2.Text
        ElseIf tbcSetting.SelectedIndex = 2 Then
            id = txtId3.Text
            user = txtUserName3.Text
            pass = txtPassword3.Text
        ElseIf tbcSetting.SelectedIndex = 3 Then
            id = txtId4.Text
            user = txtUserName4.Text
            pass = txtPassword4.Text
        ElseIf tbcSetting.SelectedIndex = 4 Then
            id = txtId5.Text
            user = txtUserName5.Text
            pass = txtPassword5.Text
        End If


        ' Only a True result produces a message; any other outcome is left to BlogNinshoCheck to
        ' report.
        If frmBlogMain.BlogNinshoCheck(lstBlog.SelectedItem, id, user, pass, 1) = True Then

            MsgBox("認証できました", MsgBoxStyle.Information, "認証完了")
        End If

        EnabledSet()

    End Sub

    ''' <summary>
    ''' Editing, authenticating and saving all need a selected service, because ReturnIndex and the
    ''' record lookups use the selected item.
    ''' </summary>
    Private Sub EnabledSet()

        If lstBlog.SelectedIndex >= 0 Then
            tbcSetting.Enabled = True
            btnNinsho.Enabled = True
            btnSave.Enabled = True
        Else
            tbcSetting.Enabled = False
            btnNinsho.Enabled = False
            btnSave.Enabled = False
        End If

    End Sub

    Private Sub LnkKiyaku_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkKiyaku.LinkClicked

        ' The list items are the service names that are matched against servName.
        If lstBlog.SelectedIndex >= 0 Then

            For i As Integer = 0 To frmBlogMain.sSts.Length - 1
                If lstBlog.SelectedItem = frmBlogMain.sSts(i).servName Then
                    ' Opens the terms URL of the first matching entry through Process.Start, then
                    ' stops searching.
                    System.Diagnostics.Process.Start(frmBlogMain.sSts(i).kiyakuURL)
                    Exit For
                End If
            Next

        End If


    End Sub

    Private Sub SetTagData()
        ' Walks only the form's direct child controls and skips anything that is not a TextBox.
        For Each myCon As Control In Me.Controls
            If TypeOf myCon Is TextBox Then
                myCon.Tag = myCon.Text
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True at the first TextBox whose text differs from its Tag, meaning an edit since the
    ''' last SetTagData; otherwise it returns False.
    ''' </summary>
    Private Function CheckTagData()
        Dim b As Boolean = False

        For Each myCon As Control In Me.Controls
            If TypeOf myCon Is TextBox Then
                If myCon.Tag <> myCon.Text Then
                    b = True
                    Exit For
                End If
            End If
        Next

        Return b

    End Function

End Class
