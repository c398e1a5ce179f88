Imports yLend2

Public Class RegisterTests

    <Fact>
    Public Sub RegisterStoresNameAndSerialButTheLicenceCheckRefuses()
        NewDataFolder()
        ' Fill types the two texts into the register dialog's text boxes in order and then clicks
        ' OK.
        Using Main = StartMain(), Answers As New Dialogs(Fill("Ann Lee", "YLND2-1234-5678"))
            Main.RegisterToolStripMenuItem.PerformClick()

            Assert.StartsWith("Register yLend2", Answers.Shown.Single)
            ' RegName and RegSerial keep what was typed, even though Registered stays False and
            ' the title still reads unregistered.
            Assert.Equal({"Ann Lee", "YLND2-1234-5678"}, {RegName, RegSerial})
            Assert.False(Registered)
            Assert.Equal("yLend2 by Tallgrass Apps (Unregistered Version)", Main.Text)
        End Using
        ' A refused serial writes no "Registered to" line to the log.
        Assert.DoesNotContain("Registered to", File.ReadAllText(cLog.CurrentLogFilename))
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersionWithoutDonate()
        NewDataFolder()
        Using Main = StartMain(), Answers As New Dialogs(Click("OK"))
            Main.mnuAbout.PerformClick()
            ' The About text must show a version with at least two numeric parts.
            Assert.Matches(" version \d+\.\d+", Answers.Shown.Single)
            Assert.DoesNotContain("Donat", Answers.Shown.Single)
        End Using
    End Sub

End Class
