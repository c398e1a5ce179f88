Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports yLend2

''' <summary>
''' Checks for updates against the site stand-in of stubs/site.sh, serving a folder of the test's own.
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own site folder, and the
    ''' constructor and Dispose wrap each one.
    ''' </summary>
    Private ReadOnly Site As String = Path.Combine(Path.GetTempPath(), "yLend2Tests", Guid.NewGuid.ToString("N"))
    Private ReadOnly Address As String
    Private ReadOnly Server As Process

    Public Sub New()
        Directory.CreateDirectory(Site)
        ' The tests expect the release check to report 9.0.0 and the beta check to show the
        ' details text and save the installer file's contents.
        File.WriteAllText(Path.Combine(Site, "yLend2Version.txt"), "9.0.0")
        File.WriteAllText(Path.Combine(Site, "yLend2BetaVersion.txt"), "9.1.0")
        File.WriteAllText(Path.Combine(Site, "yLend2Details.txt"), "Faster lists")
        File.WriteAllText(Path.Combine(Site, "yLend2BetaUpd.exe"), "installer")
        ' A listener on port 0 gets a free port from the system. Stopping it frees that port for
        ' the server script to take.
        Dim Free As New TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Address = "http://127.0.0.1:" & CType(Free.LocalEndpoint, IPEndPoint).Port & "/"
        Free.Stop()
        ' site.sh lies four folders above the test output folder and receives the site folder and
        ' the port as arguments.
        Dim Script As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "site.sh"))
        Server = Process.Start(New ProcessStartInfo("sh", Script & " " & Site & " " & New Uri(Address).Port) With {.UseShellExecute = False, .RedirectStandardError = True})
        ' The constructor waits up to ten seconds for the server to answer, so no test starts
        ' before it is serving.
        Assert.True(Wait(Function() Fetch("yLend2Version.txt") = "9.0.0", 10))
    End Sub

    ''' <summary>
    ''' Any WebException gives "", so Wait can poll both for the server coming up and for it going
    ''' away.
    ''' </summary>
    Private Function Fetch(Page As String) As String
        Try
            Return New WebClient().DownloadString(Address & Page)
        Catch ex As WebException
            Return ""
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill is skipped when a test has already stopped the server.
        If Not Server.HasExited Then Server.Kill()
    End Sub

    <Fact>
    Public Sub NewerVersionIsShownAndItsInstallerFetchedForExit()
        Dim Folder As String = NewDataFolder("WebSite=" & Address)
        ' The first dialog the beta check shows holds the details and is answered Close. The
        ' second is answered Install.
        Using Main = StartMain(), Answers As New Dialogs(Click("Close"), Click("Install"))
            Main.CheckForUpdateToolStripMenuItem.PerformClick()
            ' The release check reports in the status bar alone; both recorded dialogs belong to
            ' the beta check.
            Assert.Equal("9.0.0 is available. Click here for details.", Main.tssStatus.Text)

            Main.CheckForBetaUpdateToolStripMenuItem.PerformClick()
            Assert.Contains("Faster lists", Answers.Shown(0))
            Assert.Equal(2, Answers.Shown.Count)
            Assert.Equal("installer", File.ReadAllText(Path.Combine(Folder, "yLend2BetaUpd.exe")))
            ' The private RunOnExit field, read by reflection, holds the path of the downloaded
            ' installer.
            Assert.Equal(Path.Combine(Folder, "yLend2BetaUpd.exe"), GetType(frmMain).GetField("RunOnExit", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main))
        End Using
        ' The updater's finish line is in the log once the form is disposed.
        Assert.Contains("Updater has finished.", File.ReadAllText(cLog.CurrentLogFilename))
    End Sub

    <Fact>
    Public Sub SameVersionOrNoSiteIsToldAndTheProgramGoesOn()
        File.WriteAllText(Path.Combine(Site, "yLend2Version.txt"), "2.0.0.0")
        NewDataFolder("WebSite=" & Address)
        Using Main = StartMain(), Answers As New Dialogs(Click("Close"), Click("Close"))
            Main.CheckForUpdateToolStripMenuItem.PerformClick()
            Assert.Contains("is the newest version", Main.tssStatus.Text)
            ' Killing the server and waiting until Fetch fails gives the case of an unreachable
            ' site.
            Server.Kill()
            Assert.True(Wait(Function() Fetch("yLend2Version.txt") = "", 10))
            Main.CheckForUpdateToolStripMenuItem.PerformClick()
            Assert.StartsWith("Unable to check for updates", Main.tssStatus.Text)
            Assert.Contains("is the newest version", Answers.Shown(0))
            ' Besides the status text, each check also shows a dialog, answered Close.
            Assert.Contains("Unable to check for updates", Answers.Shown(1))
        End Using
    End Sub

    <Fact>
    Public Sub AutomaticCheckRunsOnceWhenDueAndNotTurnedOff()
        ' Three runs: automatic checking turned off, a check already made today, and no settings.
        ' Only the last is expected to check.
        For Each Settings As String() In {({"NoAutoCheck=True"}), ({"LastUpdateCheck=" & Today.ToString("s")}), (New String() {})}
            NewDataFolder(Settings.Concat({"WebSite=" & Address}).ToArray)
            Using Main = StartMain(), Answers As New Dialogs(Click("Close"))
                ' The interval is shortened to 100 ms so the timer fires within the 1.5 second
                ' delay.
                Main.TimerUpdate.Interval = 100
                Delay(1.5)
                ' The automatic check shows no dialog, even when a newer version is found.
                Assert.Empty(Answers.Shown)
                ' The timer is expected to be off after each run, whether or not it checked.
                Assert.False(Main.TimerUpdate.Enabled)
                ' Where no check runs, the status label keeps its text of three spaces.
                Assert.Equal(If(Settings.Length = 0, "9.0.0 is available. Click here for details.", "   "), Main.tssStatus.Text)
            End Using
        Next
    End Sub

End Class
