''' <summary>Rules that the jobs rest on, through the program's own classes.</summary>
Public Class RuleTests
    <Fact>
    Public Sub IniKeysMatchWithoutCaseAreReplacedCutAndRemoved()
        Dim ini As String = Path.Combine(Fresh(), "test.ini")
        Assert.Equal("def", frmBlogMain.GetIni("blog", "Key", "def", ini))
        frmBlogMain.PutIni("blog", "Key", "1", ini)
        frmBlogMain.PutIni("other", "Key", "3", ini)
        frmBlogMain.PutIni("BLOG", "KEY", "2", ini)
        Assert.Equal("2", frmBlogMain.GetIni("Blog", "key", "", ini))
        Assert.Equal({"[blog]", "KEY=2", "[other]", "Key=3"}, File.ReadAllLines(ini))
        frmBlogMain.PutIni("blog", "Long", New String("x"c, 300), ini)
        Assert.Equal(254, frmBlogMain.GetIni("blog", "Long", "", ini).Length)
        ProfileString.WritePrivateProfileString("blog", "Key", Nothing, ini)
        Assert.Equal("def", frmBlogMain.GetIni("blog", "Key", "def", ini))
    End Sub

    <Fact>
    Public Sub WritingProfilesLeavesTheGivenDataAndEmptyPasswordsAsTheyAre()
        Fresh()
        Dim data As XMLDatablg = Profile("prof1", "0:0:blog1:user1:secret", "0:1:blog2:user2:")
        Assert.True(XMLData.XMLWriter({data}))
        Assert.Equal("secret", data.BlgPerData(0).Password(0))
        Dim saved As PersonalData = XMLData.XMLReader("")(0).BlgPerData(0)
        Assert.Equal({"secret", ""}, {saved.Password(0), saved.Password(1)})
    End Sub

    <Fact>
    Public Sub MissingOrBrokenFilesReadAsNothing()
        Fresh()
        Assert.Null(XMLData.XMLReader(""))
        File.WriteAllText(SettingsDir & "snsTemplate.xml", "<broken")
        Assert.Null(XMLData.TempReader(""))
    End Sub

    <Fact>
    Public Sub ErrorsLeaveDatedLinesInTheErrorLog()
        Fresh()
        CLogger.ErrLog(SettingsDir, "one")
        CLogger.ErrLog(SettingsDir, "two")
        Dim lines As String() = File.ReadAllLines(SettingsDir & "error.log")
        Assert.Equal(2, lines.Length)
        Assert.StartsWith(Now.ToString("yyyy/MM/dd "), lines(0))
        Assert.EndsWith(" two", lines(1))
    End Sub
End Class
