Imports System.Net

''' <summary>What the tests do inside the started program (see Host); each takes its main window.</summary>
Public Module Scenarios
    ''' <summary>
    ''' Reads Items late-bound, since ListControl itself has no Items, so it serves ListBox,
    ''' ComboBox and CheckedListBox alike; each item goes through CStr.
    ''' </summary>
    Private Function Items(list As ListControl) As String()
        Return CType(CallByName(list, "Items", CallType.Get), IEnumerable).Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
    End Function

    ''' <summary>
    ''' PerformClick runs the click handler at once; if it shows a modal window, the call returns
    ''' only after that window closes, so a Dialogs handler must be queued first.
    ''' </summary>
    Private Sub Click(form As Form, name As String)
        Ctl(Of Button)(form, name).PerformClick()
    End Sub

    ''' <summary>Answers the next name entry box with name, typed a key at a time.</summary>
    Private Sub EnterName(name As String)
        ' Setting SelectedText once per character inserts at the caret like typing, raising a text
        ' change for each key before OK.
        Dialogs.OnShown("frmEditBox",
            Sub(e)
                For Each key As Char In name
                    Ctl(Of TextBox)(e, "txtInput").SelectedText = key
                Next
                Click(e, "btnOK")
            End Sub)
    End Sub

    ''' <summary>
    ''' The preview is read from test.html in the settings folder as Shift_JIS; scenarios reread it
    ''' after editing to see it follow the text.
    ''' </summary>
    Private Function PreviewPage() As String
        Return File.ReadAllText(frmBlogMain.DirName & "test.html", Text.Encoding.GetEncoding("shift_jis"))
    End Function

    ''' <summary>
    ''' Empty: for tests that check only what starting and closing leave behind or print; the
    ''' brackets let the keyword name the method Host looks up.
    ''' </summary>
    Public Sub [Nothing](main As Form)
    End Sub

    Public Sub StartNoArgument(main As Form)
        Assert.Equal(New Drawing.Size(900, 650), main.Size)
        Assert.Equal(New Drawing.Point(50, 40), main.Location)
        Assert.Equal("現在の設定名：prof1", Ctl(Of Label)(main, "lblSettingName").Text)
        Assert.False(Ctl(Of ComboBox)(main, "cmbTemp").Visible)
    End Sub

    Public Sub DataFile(main As Form)
        Assert.Equal({"所在地", "価格", "画像"}, Items(Ctl(Of ListBox)(main, "lstBukken")))
        Dim body As TextBox = Ctl(Of TextBox)(main, "txtHonbun")
        body.Text = "ab"
        ' With the caret at 1 in "ab", inserting the first key's value gives a + value + b, the
        ' '=' inside the value kept.
        body.Select(1, 0)
        Ctl(Of ListBox)(main, "lstBukken").SelectedIndex = 0
        Click(main, "btnBukken")
        Assert.Equal("a東京都=港区b", body.Text)
    End Sub

    Public Sub Profiles(main As Form)
        Dialogs.OnShown("frmBlogSettings",
            Sub(f)
                Dim list As ListBox = Ctl(Of ListBox)(f, "lstSettingName")
                Assert.Equal({"共有"}, Items(list))
                Dialogs.OnShown("frmEditBox",
                    Sub(e)
                        ' The trailing space still clashes with the listed name, so OK is expected
                        ' to be disabled; cancelling leaves the next New to EnterName.
                        Ctl(Of TextBox)(e, "txtInput").Text = "共有 "
                        Assert.False(Ctl(Of Button)(e, "btnOK").Enabled)
                        Click(e, "btnCancel")
                    End Sub)
                Click(f, "btnNew")
                EnterName("prof 1")
                Click(f, "btnNew")
                ' Queued edit-box handlers answer each New in order; the new profile is left
                ' selected.
                Assert.Equal("prof 1", list.SelectedItem)
                Ctl(Of TextBox)(f, "txtSettingName").Text = "prof2"
                Ctl(Of ComboBox)(f, "cmbRight").Text = "自分のみ"
                Click(f, "btnSetName")
                ' After renaming to prof2, moving up puts it first; deleting index 1 removes the
                ' other, and choosing prof2 closes the window.
                Click(f, "btnUp")
                Assert.Equal({"prof2", "共有"}, Items(list))
                list.SelectedIndex = 1
                Click(f, "btnDel")
                Assert.Equal({"prof2"}, Items(list))
                list.SelectedIndex = 0
                Click(f, "btnSentaku")
            End Sub)
        Click(main, "btnNinshoSettings")
        Assert.Equal("現在の設定名：prof2", Ctl(Of Label)(main, "lblSettingName").Text)
        ' Messages keeps every box in order, so Contains finds the delete confirmation even if
        ' later boxes follow.
        Assert.Contains("削除完了: 削除しました。", Dialogs.Messages)
    End Sub

    Public Sub Accounts(main As Form)
        Dialogs.OnShown("frmBlogSettings",
            Sub(f)
                ' Queued from inside the outer handler so it answers the window that btnSetting
                ' opens from frmBlogSettings.
                Dialogs.OnShown("frmBlogSetting",
                    Sub(s)
                        Dim blogs As ListBox = Ctl(Of ListBox)(s, "lstBlog")
                        blogs.SelectedItem = "FC2"
                        Ctl(Of TextBox)(s, "txtId1").Text = "blog1"
                        Ctl(Of TextBox)(s, "txtUserName1").Text = "user1"
                        ' The fixture server was started with blog1:user1:pass1, so the wrong
                        ' password is refused and the right one accepted.
                        Ctl(Of TextBox)(s, "txtPassword1").Text = "wrong"
                        Click(s, "btnNinsho")
                        Assert.Equal("認証エラー: 認証できませんでした。", Dialogs.LastMessage())
                        Ctl(Of TextBox)(s, "txtPassword1").Text = "pass1"
                        Click(s, "btnNinsho")
                        Assert.Equal("認証完了: 認証できました", Dialogs.LastMessage())
                        Click(s, "btnSave")
                        Assert.Equal("保存完了: 保存しました。", Dialogs.LastMessage())
                        blogs.SelectedItem = "JUGEM"
                        Ctl(Of TextBox)(s, "txtId1").Text = "nosuch"
                        Ctl(Of TextBox)(s, "txtUserName1").Text = "juser"
                        Ctl(Of TextBox)(s, "txtPassword1").Text = "jpass"
                        Click(s, "btnNinsho")
                        Assert.Equal("認証エラー: ブログIDが間違っています。", Dialogs.LastMessage())
                        blogs.SelectedItem = "FC2"
                        Assert.Equal("pass1", Ctl(Of TextBox)(s, "txtPassword1").Text)
                        ' Closing each window ends its ShowDialog, letting the outer click and
                        ' then the main click return.
                        s.Close()
                    End Sub)
                Click(f, "btnSetting")
                f.Close()
            End Sub)
        Click(main, "btnNinshoSettings")
    End Sub

    Public Sub BlogChoice(main As Form)
        Dialogs.OnShown("FrmBlogSentaku",
            Sub(f)
                Dim blogs As CheckedListBox = Ctl(Of CheckedListBox)(f, "clbBlogItem")
                ' Accounts appear as blog name and index plus one, e.g. JUGEM at index 1 as JUGEM
                ' -2.
                Assert.Equal({"FC2 -1", "JUGEM -2"}, Items(blogs))
                blogs.SetItemChecked(0, True)
                blogs.SetItemChecked(1, True)
                Click(f, "btnSave")
            End Sub)
        Click(main, "btnChoose")
        Assert.Equal("FC2 -1,JUGEM -2", frmBlogMain.GetIni("blog", "ChooseBlog", "", IniFile))
        ' The second opening restores both checks, which were saved comma-joined in list order;
        ' clearing all and saving leaves ChooseBlog empty.
        Dialogs.OnShown("FrmBlogSentaku",
            Sub(f)
                Dim blogs As CheckedListBox = Ctl(Of CheckedListBox)(f, "clbBlogItem")
                Assert.Equal(2, blogs.CheckedItems.Count)
                Click(f, "btnAllClear")
                Assert.Equal(0, blogs.CheckedItems.Count)
                Click(f, "btnSave")
            End Sub)
        Click(main, "btnChoose")
    End Sub

    Public Sub Compose(main As Form)
        Dim body As TextBox = Ctl(Of TextBox)(main, "txtHonbun")
        body.Text = "abc"
        body.SelectAll()
        Ctl(Of ListBox)(main, "lstHtmlTag").SelectedItem = "強調"
        Click(main, "btnHtmlTag")
        Assert.Equal("<strong>abc</strong>", body.Text)
        ' Resolved against work, the program's current directory, where DataFile put the PNG.
        Dim picture As String = Path.GetFullPath("pic.png")
        ' Dialogs keys every file dialog window as FileDialog, whatever its Name.
        Dialogs.OnShown("FileDialog", Sub(d) Dialogs.ChooseFile(d, picture))
        Click(main, "btnPic")
        Assert.Equal("<strong>abc</strong><img src=""" & picture & """>", body.Text)
        Ctl(Of TextBox)(main, "txtDai").Text = "題名"
        Click(main, "btnClear")
        Assert.Equal("", body.Text & Ctl(Of TextBox)(main, "txtDai").Text)
    End Sub

    Public Sub Send(main As Form)
        Click(main, "btnSend")
        Assert.StartsWith("件名未入力: ", Dialogs.LastMessage())
        Ctl(Of TextBox)(main, "txtDai").Text = "題名"
        Ctl(Of TextBox)(main, "txtHonbun").Text = "本文"
        Dim picture As String = Path.GetFullPath("pic.png")
        Dialogs.OnShown("FileDialog", Sub(d) Dialogs.ChooseFile(d, picture))
        Click(main, "btnPic")
        Click(main, "btnSend")
        ' The box's lines are joined by spaces; each chosen blog reports success in ChooseBlog
        ' order.
        Assert.Equal("完了: 終了しました。 『FC2 -1』 送信に成功しました。 『seesaa -1』 送信に成功しました。", Dialogs.LastMessage().Replace(vbCrLf, " "))
        For Each blog As String() In {({"FC2 -1", "blog1", "user1", "pass1"}), ({"seesaa -1", "blog2", "user2", "pass2"})}
            Dim posts As Object = CType(main, frmBlogMain).BlogListData(blog(0), blog(1), blog(2), blog(3), 1)
            ' Splitting the body at double quotes leaves the image URL at index 1 (<img src="U">
            ' gives <img src=, U and >); it must be on the loopback server and serve pic.png's
            ' bytes.
            Dim url As String = CStr(posts(0).blogHonbun).Split(""""c)(1)
            Assert.StartsWith("http://127.0.0.1:", url)
            Assert.Equal(File.ReadAllBytes(picture), New WebClient().DownloadData(url))
        Next
    End Sub

    Public Sub JugemTime(main As Form)
        Dialogs.OnShown("frmJugemAdjust",
            Sub(f)
                Ctl(Of TextBox)(f, "txtJugemAdjust").Text = "2時間"
                Click(f, "btnSave")
                Assert.Equal("エラー: 保存できませんでした。" & vbCrLf & "数字を入力してください。", Dialogs.LastMessage())
                Ctl(Of TextBox)(f, "txtJugemAdjust").Text = "2"
                Click(f, "btnSave")
            End Sub)
        Click(main, "btnJugemAdjust")
        Ctl(Of TextBox)(main, "txtDai").Text = "JUGEM"
        Click(main, "btnSend")
        Dim posts As Object = CType(main, frmBlogMain).BlogListData("JUGEM -1", "jblog", "juser", "jpass", 1)
        ' The newest JUGEM post's date must lie in the two minutes ending at now plus 11 hours.
        Assert.InRange(CDate(posts(0).blogDate), Now.AddHours(11).AddMinutes(-2), Now.AddHours(11))
    End Sub

    Public Sub Preview(main As Form)
        Dim body As TextBox = Ctl(Of TextBox)(main, "txtHonbun")
        body.Text = "一行目"
        Click(main, "btnPreview")
        Assert.True(Application.OpenForms("frmBrowser").Visible)
        Assert.Contains("一行目", PreviewPage())
        ' The page is rewritten without another click, with ㎡ turned into m&sup2;.
        body.Text = "50㎡"
        Assert.Contains("50m&sup2;", PreviewPage())
    End Sub

    Public Sub PostListAndDelete(main As Form)
        Dim grid As DataGridView = Ctl(Of DataGridView)(main, "DGVBlogData")
        ' A lambda, so each call rereads the grid; column 2 holds the title and column 4 the URL.
        Dim titles = Function() grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(2).Value)).ToList()
        Dim first As String = Guid.NewGuid().ToString()
        Dim second As String = Guid.NewGuid().ToString()
        For Each title As String In {first, second}
            Ctl(Of TextBox)(main, "txtDai").Text = title
            Click(main, "btnSend")
            ' Waiting over a second keeps the two post times apart so their order is fixed.
            Threading.Thread.Sleep(1100)
            ' The newer post has a body, the older one none, and so one member fewer.
            Ctl(Of TextBox)(main, "txtHonbun").Text = "本文"
        Next
        Click(main, "btnEdit")
        Assert.Equal(second, titles()(0))
        Assert.Equal(first, titles()(1))
        Assert.StartsWith("http://127.0.0.1:", CStr(grid.Rows(0).Cells(4).Value))
        ' Only the newest row is selected, so the delete removes just the second post.
        grid.ClearSelection()
        grid.Rows(0).Selected = True
        Click(main, "btnDelete")
        Assert.Equal("削除完了: 削除しました。", Dialogs.LastMessage())
        Assert.DoesNotContain(second, titles())
        Assert.Equal(first, titles()(0))
    End Sub

    Public Sub Templates(main As Form)
        Dialogs.OnShown("frmTemplate",
            Sub(t)
                Dim names As ListBox = Ctl(Of ListBox)(t, "lstTemplateName")
                Dim body As TextBox = Ctl(Of TextBox)(t, "txtHonbun")
                ' Queued first because New opens the name box.
                EnterName("t1")
                Click(t, "btnNew")
                Ctl(Of ListBox)(t, "lstTemplateItem").SelectedItem = "価格"
                ' Adding an item puts its placeholder into the body; the preview shows the data
                ' file's value in its place and follows appended text.
                Click(t, "btnAdd")
                Assert.Equal("[[ %価格% ]]", body.Text)
                Click(t, "btnPreview")
                Assert.Contains("1000万円", PreviewPage())
                body.AppendText("追記")
                Assert.Contains("1000万円追記", PreviewPage())
                Click(t, "btnSave")
                EnterName("t2")
                ' The copy, named t2, is listed after t1; moving it up reverses them.
                Click(t, "btnSetCopy")
                Assert.Equal({"t1", "t2"}, Items(names))
                Click(t, "btnUp")
                Assert.Equal({"t2", "t1"}, Items(names))
                EnterName("t3")
                Click(t, "btnNew")
                ' t3 is created and deleted at once, leaving the list as it was.
                Click(t, "btnDel")
                Assert.Equal({"t2", "t1"}, Items(names))
                t.Close()
            End Sub)
        Click(main, "btnTempSettings")
        Dim templates As ComboBox = Ctl(Of ComboBox)(main, "cmbTemp")
        ' Choosing t1 in the main window fills the body with the template, the placeholder
        ' replaced by the data value.
        templates.SelectedItem = "t1"
        Assert.Equal("1000万円追記", Ctl(Of TextBox)(main, "txtHonbun").Text)
    End Sub

    Public Sub Import(main As Form)
        ' The import folder lies under work, the current directory, where the test saved a
        ' settings file.
        Dim file As String = Path.GetFullPath(Path.Combine("import", "BlogSettings.xml"))
        Dialogs.OnShown("FileDialog", Sub(d) Dialogs.ChooseFile(d, file))
        Click(main, "btnSecret")
    End Sub
End Module
