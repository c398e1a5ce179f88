Imports System.Diagnostics

''' <summary>
''' The home page and the log open through xdg-open, as Mono hands them on; here a stand-in xdg-open
''' on the PATH notes what it was given.
''' </summary>
Public Class DesktopTests

    <Fact>
    Public Sub HomePageAndLogOpenInTheDesktopsViewer()
        Dim Folder As String = NewDataFolder("WebSite=http://127.0.0.1:1/")
        Dim Opened As String = Path.Combine(Folder, "opened.txt")
        File.WriteAllText(Path.Combine(Folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Opened & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Folder, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))

        Using Main = StartMain()
            Main.YLend2HomePageToolStripMenuItem.PerformClick()
            cLog.AddAction("Waiting to be written")
            Main.ViewLogToolStripMenuItem.PerformClick()
            Assert.True(Wait(Function() File.Exists(Opened) AndAlso File.ReadAllLines(Opened).Length = 2, 10))
        End Using

        Assert.Equal({cLog.CurrentLogFilename, "http://127.0.0.1:1/yLend2.html"}, File.ReadAllLines(Opened).OrderBy(Function(Line) Line))
        Assert.Contains("Waiting to be written", File.ReadAllText(cLog.CurrentLogFilename))
    End Sub

End Class
