Imports yLend2

Public Class LoanTests

    <Fact>
    Public Sub NewAddsTheLoanNewestFirstAndSavesIt()
        Dim Folder As String = NewDataFolder()
        Using Main = StartMain()
            Main.txtItem.Text = "Ladder"
            Main.txtLentTo.Text = "Bob"
            Main.txtPhone.Text = "555 1234"
            Main.txtAddress.Text = "1 Main St"
            ' The date of a new loan is read from this label's text in the program's short date
            ' format, not from a picker.
            Main.lblDate.Text = cDateSubs.ShortFormatDate(#3/1/2026#)
            Main.cmdNew.PerformClick()
            Main.txtItem.Text = "Drill"
            Main.lblDate.Text = cDateSubs.ShortFormatDate(#3/9/2026#)
            Main.cmdNew.PerformClick()

            ' The list puts the newest date on top. Phone and address carry over because the boxes
            ' keep their text after the first New.
            Assert.Equal({"2026-03-09|Bob|Drill|555 1234|1 Main St", "2026-03-01|Bob|Ladder|555 1234|1 Main St"}, Rows(Main))
            Dim Saved As clsItems = SavedLoans(Folder)
            Assert.Equal(2, Saved.Count)
            ' The test expects ItemByIndex(1) in the saved file to be the Ladder loan dated 3/1.
            Assert.Equal(#3/1/2026#, Saved.ItemByIndex(1).DateLent)
            Assert.Equal("1 Main St", Saved.ItemByIndex(1).Address)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateChangesTheSelectedLoan()
        Dim Folder As String = NewDataFolder()
        WriteLoans(Folder, "Ladder|Bob|2026-03-01", "Drill|Ann|2026-03-09")
        Using Main = StartMain()
            ' Items(1) is Ladder, because Drill, dated 3/9, is shown above it.
            Dim Ladder As ListViewItem = Main.ListView1.Items(1)
            ' Focused and Selected are both set, as a mouse click would set them, and the
            ' selection is expected to fill the edit boxes.
            Ladder.Focused = True
            Ladder.Selected = True
            Assert.Equal("Ladder", Main.txtItem.Text)
            Assert.Equal("Bob", Main.txtLentTo.Text)
            Assert.Equal(#3/1/2026#, DateValue(Main.lblDate.Text))

            Main.txtLentTo.Text = "Carol"
            Main.cmdUpdate.PerformClick()

            ' The phone "555 Ladder" comes from WriteLoans, which gives each loan "555 " plus its
            ' title.
            Assert.Equal("2026-03-01|Carol|Ladder|555 Ladder|", Rows(Main)(1))
            Assert.Equal("Carol", SavedLoans(Folder).ItemByIndex(1).LentTo)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedLoansOnlyAfterYes()
        Dim Folder As String = NewDataFolder()
        WriteLoans(Folder, "Ladder|Bob|2026-03-01", "Drill|Ann|2026-03-09", "Saw|Cy|2026-03-05")
        Using Main = StartMain(), Answers As New Dialogs(Click("No"), Click("Yes"))
            ' Shown newest first, the rows are Drill, Saw and Ladder, so Items(2) is Ladder.
            Main.ListView1.Items(2).Selected = True
            Main.cmdDelete.PerformClick()
            ' After the No reply all three rows are still there.
            Assert.Equal(3, Rows(Main).Length)
            Main.cmdDelete.PerformClick()

            Assert.Equal({"This will delete all selected entries. Are you sure?", "This will delete all selected entries. Are you sure?"}, Answers.Shown)
            ' After the Yes reply only Saw is expected to remain, both in the list and in the
            ' saved file.
            Assert.Equal({"2026-03-05|Cy|Saw|555 Saw|"}, Rows(Main))
            Assert.Equal("Saw", SavedLoans(Folder).ItemByIndex(1).Title)
        End Using
    End Sub

    <Fact>
    Public Sub MistakesAreToldAndChangeNothing()
        Dim Folder As String = NewDataFolder()
        ' Each of the four OK replies answers one message box, one per mistake below, and the poll
        ' records each text in order.
        Using Main = StartMain(), Answers As New Dialogs(Click("OK"), Click("OK"), Click("OK"), Click("OK"))
            Main.txtLentTo.Text = "Bob"
            Main.cmdNew.PerformClick()
            Main.txtItem.Text = "Ladder"
            Main.txtLentTo.Text = ""
            Main.cmdNew.PerformClick()
            ' Update and Delete are pressed with nothing selected, which gives the third and
            ' fourth messages.
            Main.cmdUpdate.PerformClick()
            Main.cmdDelete.PerformClick()

            Assert.Equal({"Please enter a description for the item", "Please enter a name for the person you are lending to",
                          "Trying to update an unknown item", "Please select an item before trying to delete it"}, Answers.Shown)
            ' cItems is the program's shared loan list. It stays empty, and no datalist.xml is
            ' written.
            Assert.Empty(cItems)
            Assert.False(File.Exists(Path.Combine(Folder, "datalist.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub DateBoxTakesThePickedDateAndCancelKeepsIt()
        NewDataFolder()
        Dim Pick As Action(Of Form) = Sub(Dialog)
                                          ' Single throws unless the date dialog holds exactly one
                                          ' picker.
                                          Find(Of DateTimePicker)(Dialog).Single.Value = #1/5/2026#
                                          Click("OK")(Dialog)
                                      End Sub
        ' The first date dialog gets 1/5/2026 and OK, and the second gets Cancel. The row still
        ' shows 1/5, so Cancel keeps the earlier date.
        Using Main = StartMain(), Answers As New Dialogs(Pick, Click("Cancel"))
            ' ClickOn is used because a label has no PerformClick.
            ClickOn(Main.lblDate)
            ClickOn(Main.lblDate)
            Main.txtItem.Text = "Ladder"
            Main.txtLentTo.Text = "Bob"
            Main.cmdNew.PerformClick()

            Assert.StartsWith("Enter date this item was lent", Answers.Shown(0))
            Assert.Equal(2, Answers.Shown.Count)
            Assert.Equal("2026-01-05|Bob|Ladder||", Rows(Main).Single)
        End Using
    End Sub

End Class
