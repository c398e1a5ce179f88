Imports yLend2

Public Class ImportTests

    <Fact>
    Public Sub ImportAddsTheVersion1LoansAfterClearingOrKeeping()
        Dim Folder As String = NewDataFolder()
        WriteLoans(Folder, "Drill|Ann|2026-03-09")
        Dim Version1 As String = Path.Combine(Folder, "datalist.txt")
        ' The version 1 file holds KEY:value lines, and each record opens with a DATE line giving
        ' an OLE Automation date. The expected rows show values trimmed (" Bob " becomes Bob), a
        ' split at the first colon only (PHONE keeps 555:12), and a missing key left blank.
        File.WriteAllText(Version1, String.Join(vbCrLf, "DATE:" & #1/2/2020#.ToOADate, "LENTTO: Bob ", "ITEM:Ladder", "PHONE:555:12", "ADDRESS:1 Main St",
                                                      "DATE:" & #2/3/2021#.ToOADate, "ITEM:Saw", "LENTTO:Cy"))
        Dim OpenVersion1 As Action(Of Form) = Sub(Dialog)
                                                  ' The file dialog's path box is taken as the first
                                                  ' combo box that is still empty.
                                                  Find(Of ComboBox)(Dialog).First(Function(Box) Box.Text = "").Text = Version1
                                                  Click("Open")(Dialog)
                                              End Sub
        ' The four replies serve two imports, each a file choice and then the clear question: No
        ' keeps the Drill loan, Yes drops it.
        Using Main = StartMain(), Answers As New Dialogs(OpenVersion1, Click("No"), OpenVersion1, Click("Yes"))
            Main.ImportVersion1DataToolStripMenuItem.PerformClick()
            Assert.Equal({"2026-03-09|Ann|Drill|555 Drill|", "2021-02-03|Cy|Saw||", "2020-01-02|Bob|Ladder|555:12|1 Main St"}, Rows(Main))

            Main.ImportVersion1DataToolStripMenuItem.PerformClick()
            Assert.Equal({"2021-02-03|Cy|Saw||", "2020-01-02|Bob|Ladder|555:12|1 Main St"}, Rows(Main))
            Assert.StartsWith("Select your yLend version 1 data file (datalist.txt)", Answers.Shown(0))
            Assert.Equal("Do you want to clear current items first?", Answers.Shown(1))
        End Using
    End Sub

End Class
