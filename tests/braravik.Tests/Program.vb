Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the program as a user does (through Host) and prepares its files.</summary>
Public Module Program
    Public ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly SettingsDir As String = Bin & "B_SNS/"
    Public ReadOnly IniFile As String = SettingsDir & Environment.MachineName & "-" & Environment.UserName & "sns.ini"

    ''' <summary>An empty B_SNS beside the program, and a new working folder.</summary>
    Public Function Fresh() As String
        For Each dir As String In {Bin & "B_SNS", Bin & "SNS"}
            If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Next
        Directory.CreateDirectory(SettingsDir)
        frmBlogMain.DirName = SettingsDir
        Dim work As String = Path.Combine(Path.GetTempPath(), "braravik-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(work, "home"))
        Return work
    End Function

    ''' <summary>Runs the program with the data file (or none) in work; fails on a failed scenario.</summary>
    Public Function Run(scenario As String, work As String, Optional dataFile As String = "") As String
        Dim psi As New ProcessStartInfo("mono", """" & Bin & "braravik.Tests.exe"" " & dataFile) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = work}
        psi.EnvironmentVariables("BRARAVIK_SCENARIO") = scenario
        psi.EnvironmentVariables("HOME") = Path.Combine(work, "home")
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Dim errors = p.StandardError.ReadToEndAsync()
            Dim output = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(120000) Then p.Kill()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, output.Result & errors.Result)
            Return output.Result
        End Using
    End Function

    ''' <summary>A profile made by this user, with the accounts given as "slot:index:id:user:password".</summary>
    Public Function Profile(name As String, ParamArray accounts As String()) As XMLDatablg
        Dim data As New XMLDatablg With {.SettingName = name, .CompName = Environment.MachineName, .UserName = Environment.UserName, .GUID = Guid.NewGuid}
        For slot As Integer = 0 To 6
            data.BlgPerData(slot) = New PersonalData
        Next
        For Each account As String In accounts
            Dim part As String() = account.Split(":"c)
            With data.BlgPerData(CInt(part(0)))
                .Id(CInt(part(1))) = part(2)
                .UserName(CInt(part(1))) = part(3)
                .Password(CInt(part(1))) = part(4)
            End With
        Next
        Return data
    End Function

    ''' <summary>Saves the profiles and makes the first one current, as the program would.</summary>
    Public Sub SaveProfiles(ParamArray profiles As XMLDatablg())
        Assert.True(XMLData.XMLWriter(profiles))
        frmBlogMain.PutIni("blog", "SettingName", profiles(0).SettingName, IniFile)
    End Sub
End Module

''' <summary>The local blog server (stubs/BlogServer) on a free loopback port, with blogStatus.xml pointing at it.</summary>
Public Class BlogServerFixture
    Implements IDisposable
    Private ReadOnly server As Process

    Public Sub New()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        server = Process.Start(New ProcessStartInfo("mono", """" & Bin & "BlogServer.exe"" " & port & " blog1:user1:pass1 blog2:user2:pass2 jblog:juser:jpass") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        server.StandardOutput.ReadLine()
        File.WriteAllText(Bin & "blogStatus.xml", File.ReadAllText(Bin & "stubBlogStatus.xml").Replace("8790", port.ToString()))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class
