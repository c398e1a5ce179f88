Imports System.Diagnostics
Imports System.IO.Compression
Imports yLend2

Public Class StartTests

    <Fact>
    Public Sub StartShowsTheLoansNewestFirstAtTheStoredSizesAndBacksUp()
        ' The settings lines give the window's width and height and the width of column index 2,
        ' and all three are checked after start.
        Dim Folder As String = NewDataFolder("Main.Width=700", "Main.Height=530", "Main.Column2=250")
        WriteLoans(Folder, "Ladder|Bob|2026-03-01", "Drill|Ann|2026-03-09")
        Using Main = StartMain()
            Assert.Equal("yLend2 by Tallgrass Apps (Unregistered Version)", Main.Text)
            ' WriteLoans wrote Ladder first, yet the list shows Drill first because the newest
            ' date goes on top.
            Assert.Equal({"2026-03-09|Ann|Drill|555 Drill|", "2026-03-01|Bob|Ladder|555 Ladder|"}, Rows(Main))
            ' At start the edit boxes show the top row.
            Assert.Equal("Drill", Main.txtItem.Text)
            Assert.Equal(#3/9/2026#, DateValue(Main.lblDate.Text))
            Assert.Equal(New Drawing.Size(700, 530), Main.Size)
            Assert.Equal(250, Main.ListView1.Columns(2).Width)
        End Using

        Assert.Contains("Starting yLend", File.ReadAllText(cLog.CurrentLogFilename))
        ' The backup zip sits in Autobackups and is named for today's abbreviated weekday from
        ' Format "ddd" in the current culture.
        Using Backup As ZipArchive = ZipFile.OpenRead(Path.Combine(Folder, "Autobackups", Format(Now, "ddd") & ".zip"))
            ' The test expects exactly three entries, in this order: the current log, the loan
            ' list and the settings file.
            Assert.Equal({Path.GetFileName(cLog.CurrentLogFilename), "datalist.xml", "yLend.ini"}, Backup.Entries.Select(Function(Entry) Entry.Name))
        End Using
    End Sub

    <Fact>
    Public Sub FirstStartShowsAnEmptyListAndToday()
        NewDataFolder()
        Using Main = StartMain()
            Assert.Empty(Rows(Main))
            Assert.Equal(Today, DateValue(Main.lblDate.Text))
        End Using
    End Sub

    ''' <summary>
    ''' Runs the program itself and chooses File > Exit with the mouse.
    ''' </summary>
    <Fact>
    Public Sub ExitSavesTheListWindowAndColumnSizes()
        NewDataFolder()
        ' The program keeps its files in yLend2 under the XDG_CONFIG_HOME that NewDataFolder just
        ' set.
        Dim Folder As String = Path.Combine(Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), "yLend2")
        ' The built yLend2.exe in the test output folder runs under mono as a separate process.
        Dim Program As New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "yLend2.exe")) With {.UseShellExecute = False}
        ' Windows of this test run's own forms may linger in the X server after they are disposed.
        Dim Lingering() As String = Output("xdotool", "search --onlyvisible --name ""yLend2 by""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Using Running As Process = Process.Start(Program)
            Dim Window As String = Nothing
            Assert.True(Wait(Function()
                                 ' The program's window is the first visible "yLend2 by" window
                                 ' that is not in Lingering.
                                 Window = Output("xdotool", "search --onlyvisible --name ""yLend2 by""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Except(Lingering).FirstOrDefault
                                 Return Window IsNot Nothing
                             End Function, 30))
            ' Each attempt clicks two points relative to the window and gives the program three
            ' seconds to exit. A later attempt repeats the clicks if it is still running.
            For Attempt As Integer = 1 To 5
                Output("xdotool", "mousemove --window " & Window & " 28 18 click 1")
                Delay(0.7)
                Output("xdotool", "mousemove --window " & Window & " 60 76 click 1")
                If Running.WaitForExit(3000) Then Exit For
            Next
            ' HasExited is read before Kill, so a program that had to be killed still fails the
            ' assert.
            Dim Ended As Boolean = Running.HasExited
            If Not Ended Then Running.Kill()
            Assert.True(Ended)
        End Using

        Assert.Empty(SavedLoans(Folder))
        Dim Settings() As String = File.ReadAllLines(Path.Combine(Folder, "yLend.ini"))
        ' Only the presence of the width is checked, since its value is not set by the test.
        Assert.Contains(Settings, Function(Line) Line.StartsWith("Main.Width="))
        Assert.Contains("Main.Column2=319", Settings)
    End Sub

End Class
