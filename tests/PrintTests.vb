Imports System.Diagnostics

''' <summary>
''' Prints to the default printer, which stubs/printer.sh makes a PDF printer writing to ~/PDF.
''' </summary>
Public Class PrintTests

    <Fact>
    Public Sub PrintListPrintsTheHeaderAndEveryLoanInListOrderOverPages()
        Dim Folder As String = NewDataFolder()
        ' Seventy loans are enough for the test to expect the list to run onto a second page.
        Dim Days As IEnumerable(Of Integer) = Enumerable.Range(1, 70)
        WriteLoans(Folder, Days.Select(Function(Day) "Item " & Day & "|Person " & Day & "|" & #1/1/2025#.AddDays(Day).ToString("yyyy-MM-dd")).ToArray)
        Dim Printed As New DirectoryInfo(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"))
        Printed.Create()
        ' Before is set one second back, so a PDF stamped just before the click still counts.
        Dim Before As Date = Now.AddSeconds(-1)
        ' The single OK reply answers the print dialog.
        Using Main = StartMain(), Answers As New Dialogs(Click("OK"))
            Main.mnuPrint.PerformClick()
        End Using

        Dim Pdf As FileInfo = Nothing
        Assert.True(Wait(Function()
                             Pdf = Printed.GetFiles("*.pdf").Where(Function(f) f.LastWriteTime > Before).FirstOrDefault
                             Return Pdf IsNot Nothing AndAlso Pdf.Length > 0
                         End Function, 30))
        ' The extra second lets the PDF finish writing; Wait only proved the file was non-empty.
        Delay(1)
        Dim Text As String = Output("pdftotext", "-layout """ & Pdf.FullName & """ -")
        ' pdftotext puts a form feed between pages, and any blank pieces are not counted as pages.
        Assert.Equal(2, Text.Split({vbFormFeed}, StringSplitOptions.RemoveEmptyEntries).Count(Function(Page) Page.Trim <> ""))
        ' The text is split at line and form feeds, and runs of spaces are collapsed, so the
        ' column layout becomes single-spaced words.
        Dim Lines() As String = Text.Split({vbLf, vbFormFeed}, StringSplitOptions.RemoveEmptyEntries).Select(Function(Line) String.Join(" ", Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))).Where(Function(Line) Line <> "").ToArray
        ' The expected lines are the title with today's date, the column header, then the loans
        ' from day 70 down to day 1.
        Assert.Equal({"Loans list for " & cDateSubs.ShortFormatDate(Now), "Date Lent to Item"}.Concat(
                     Days.Reverse.Select(Function(Day) cDateSubs.ShortFormatDate(#1/1/2025#.AddDays(Day)) & " Person " & Day & " Item " & Day)), Lines)
    End Sub

End Class
