Imports System.Drawing.Imaging

''' <summary>One test a job of the program, each started as a user starts it (see Scenarios).</summary>
Public Class JobTests
    Implements IClassFixture(Of BlogServerFixture)

    Private Shared Function Names(data As Object()) As String()
        Return data.Select(Function(d) CStr(CallByName(d, "SettingName", CallType.Get))).ToArray()
    End Function

    ''' <summary>
    ''' Writes a three-line key=value file with bare line feeds, the first value itself holding an
    ''' '=', plus a 4x4 pic.png that the last line names; callers passing an unused name want only
    ''' the PNG for the file dialog.
    ''' </summary>
    Private Shared Function DataFile(work As String, name As String) As String
        Dim file As String = Path.Combine(work, name)
        IO.File.WriteAllText(file, "所在地=東京都=港区" & vbLf & "価格=1000万円" & vbLf & "画像=" & Path.Combine(work, "pic.png") & vbLf)
        Using bmp As New Drawing.Bitmap(4, 4)
            bmp.Save(Path.Combine(work, "pic.png"), ImageFormat.Png)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub StartWithoutArgumentRestoresWindowAndProfile()
        Dim work As String = Fresh()
        SaveProfiles(Profile("prof1"))
        ' Each entry splits at '=' into ini key and value; StartNoArgument expects a 900x650
        ' window at (50, 40), so FormLeft gives X and FormTop gives Y.
        For Each item In {"FormHeight=650", "FormWidth=900", "FormTop=40", "FormLeft=50"}
            frmBlogMain.PutIni("blog", item.Split("="c)(0), item.Split("="c)(1), IniFile)
        Next
        Run("StartNoArgument", work)
    End Sub

    <Fact>
    Public Sub StartWithoutSettingsFolderIsRefused()
        Dim work As String = Fresh()
        ' The program thus starts with neither settings folder nor data file; Run returns the
        ' printed MSG lines.
        Directory.Delete(SettingsDir, True)
        Assert.Contains("MSG: エラー: 設定ディレクトリがありません。", Run("Nothing", work))
    End Sub

    <Fact>
    Public Sub StartWithDataFileListsItsKeys()
        Dim work As String = Fresh()
        ' Here a data file is given, and the missing folder is expected to be created instead.
        Directory.Delete(SettingsDir, True)
        Run("DataFile", work, DataFile(work, "B_data.txt"))
        Assert.True(Directory.Exists(SettingsDir))
    End Sub

    <Fact>
    Public Sub ProfilesAreCreatedRenamedMovedDeletedAndChosen()
        Dim work As String = Fresh()
        ' This other machine's profile is kept out of the scenario's list, yet it must come back
        ' first in the saved file.
        Dim other As XMLDatablg = Profile("他人用")
        other.CompName = "OTHER-PC"
        other.Right = True
        SaveProfiles(other, Profile("共有"))
        Run("Profiles", work)
        Dim saved As XMLDatablg() = XMLData.XMLReader("")
        Assert.Equal({"他人用", "prof2"}, Names(saved))
        Assert.True(saved(1).Right)
        Assert.Equal("prof2", frmBlogMain.GetIni("blog", "SettingName", "", IniFile))
    End Sub

    <Fact>
    Public Sub AccountsAreCheckedAndSavedEncrypted()
        Dim work As String = Fresh()
        SaveProfiles(Profile("prof1"))
        Run("Accounts", work)
        ' The raw file must not hold the password text, while XMLReader returns it readable.
        Assert.DoesNotContain("pass1", File.ReadAllText(SettingsDir & "BlogSettings.xml"))
        Dim fc2 As PersonalData = XMLData.XMLReader("")(0).BlgPerData(0)
        Assert.Equal({"blog1", "user1", "pass1"}, {fc2.Id(0), fc2.UserName(0), fc2.Password(0)})
    End Sub

    <Fact>
    Public Sub BlogChoiceListsCompleteAccountsAndIsSaved()
        Dim work As String = Fresh()
        ' In Profile's slot:index:id:user:password form, only the first two are expected to be
        ' listed, with index 1 showing as -2, so the slot 2 account with an empty password is left
        ' out.
        SaveProfiles(Profile("prof1", "0:0:blog1:user1:pass1", "4:1:jblog:juser:jpass", "2:0:goo1:user:"))
        Run("BlogChoice", work)
        ' The default x tells an empty saved value from a missing key after the scenario clears
        ' every check and saves.
        Assert.Equal("", frmBlogMain.GetIni("blog", "ChooseBlog", "x", IniFile))
    End Sub

    <Fact>
    Public Sub ComposeInsertsTagsAndImagesAndClears()
        Dim work As String = Fresh()
        DataFile(work, "unused.txt")
        Run("Compose", work)
    End Sub

    <Fact>
    Public Sub SendPostsWithImagesToEachChosenBlog()
        Dim work As String = Fresh()
        SaveProfiles(Profile("prof1", "0:0:blog1:user1:pass1", "3:0:blog2:user2:pass2"))
        ' Both accounts match the fixture server's credentials and are preselected for one send.
        frmBlogMain.PutIni("blog", "ChooseBlog", "FC2 -1,seesaa -1", IniFile)
        DataFile(work, "unused.txt")
        Run("Send", work)
    End Sub

    <Fact>
    Public Sub JugemTimeIsSavedAndAddedToJugemPosts()
        Dim work As String = Fresh()
        SaveProfiles(Profile("prof1", "4:0:jblog:juser:jpass"))
        frmBlogMain.PutIni("blog", "ChooseBlog", "JUGEM -1", IniFile)
        Run("JugemTime", work)
        Assert.Equal("2", frmBlogMain.GetIni("blog", "JugemAdjust", "", IniFile))
    End Sub

    <Fact>
    Public Sub PreviewFollowsTheBody()
        Run("Preview", Fresh())
    End Sub

    <Fact>
    Public Sub PostListShowsNewestFirstAndDeleteRemovesPosts()
        Dim work As String = Fresh()
        SaveProfiles(Profile("prof1", "0:0:blog1:user1:pass1"))
        frmBlogMain.PutIni("blog", "ChooseBlog", "FC2 -1", IniFile)
        Run("PostListAndDelete", work)
    End Sub

    <Fact>
    Public Sub TemplatesAreEditedAndFillTheBody()
        Dim work As String = Fresh()
        Run("Templates", work, DataFile(work, "B_data.txt"))
        Dim saved As XMLTemplate() = XMLData.TempReader("")
        ' t2 leads after the scenario's move-up; t3 was made and deleted.
        Assert.Equal({"t2", "t1"}, Names(saved))
        Assert.Equal("[[ %価格% ]]追記", saved(1).Tempcontent)
    End Sub

    <Fact>
    Public Sub ImportMergesSettingsWithClashingNamesRenamed()
        Dim work As String = Fresh()
        Directory.CreateDirectory(Path.Combine(work, "import"))
        ' DirName steers where SaveProfiles writes: a prof1 file in work/import to import, then a
        ' clashing prof1 in the settings folder.
        frmBlogMain.DirName = Path.Combine(work, "import") & "/"
        SaveProfiles(Profile("prof1"))
        frmBlogMain.DirName = SettingsDir
        SaveProfiles(Profile("prof1"))
        Run("Import", work)
        Assert.Equal({"prof1", "prof1コピー(1)"}, Names(XMLData.XMLReader("")))
        Assert.True(File.Exists(Path.Combine(work, "import", "BlogSettings.xml")))
    End Sub

    <Fact>
    Public Sub StartMergesOldSettingsFoldersAndRemovesThem()
        Dim work As String = Fresh()
        ' A B_SNS under work, the started program's current directory, gets the same names as the
        ' settings folder; starting is expected to merge them, renaming clashes, and delete it.
        frmBlogMain.DirName = Path.Combine(work, "B_SNS") & "/"
        Directory.CreateDirectory(frmBlogMain.DirName)
        SaveProfiles(Profile("prof1"))
        Assert.True(XMLData.NewTempWriter("blog", "t1"))
        frmBlogMain.DirName = SettingsDir
        SaveProfiles(Profile("prof1"))
        Assert.True(XMLData.NewTempWriter("blog", "t1"))
        Run("Nothing", work)
        Assert.Equal({"prof1", "prof1コピー(1)"}, Names(XMLData.XMLReader("")))
        Assert.Equal({"t1", "t1コピー(1)"}, Names(XMLData.TempReader("")))
        Assert.False(Directory.Exists(Path.Combine(work, "B_SNS")))
    End Sub
End Class
