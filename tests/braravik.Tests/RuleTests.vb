''' <summary>Rules that the jobs rest on, through the program's own classes.</summary>
Public Class RuleTests
    <Fact>
    Public Sub WritingProfilesLeavesTheGivenDataAndEmptyPasswordsAsTheyAre()
        Fresh()
        Dim data As XMLDatablg = Profile("prof1", "0:0:blog1:user1:secret", "0:1:blog2:user2:")
        ' The caller's object must keep its plain password after XMLWriter stores the file, and
        ' the second account's empty password must read back empty.
        Assert.True(XMLData.XMLWriter({data}))
        Assert.Equal("secret", data.BlgPerData(0).Password(0))
        Dim saved As PersonalData = XMLData.XMLReader("")(0).BlgPerData(0)
        Assert.Equal({"secret", ""}, {saved.Password(0), saved.Password(1)})
    End Sub

    <Fact>
    Public Sub MissingOrBrokenFilesReadAsNothing()
        Fresh()
        Assert.Null(XMLData.XMLReader(""))
        ' A truncated file is expected to read as Nothing rather than throw.
        File.WriteAllText(SettingsDir & "snsTemplate.xml", "<broken")
        Assert.Null(XMLData.TempReader(""))
    End Sub

    <Fact>
    Public Sub ErrorsLeaveDatedLinesInTheErrorLog()
        Fresh()
        CLogger.ErrLog(SettingsDir, "one")
        CLogger.ErrLog(SettingsDir, "two")
        Dim lines As String() = File.ReadAllLines(SettingsDir & "error.log")
        ' Two calls append two lines, each opening with today's date and a space.
        Assert.Equal(2, lines.Length)
        Assert.StartsWith(Now.ToString("yyyy/MM/dd "), lines(0))
        Assert.EndsWith(" two", lines(1))
    End Sub
End Class
