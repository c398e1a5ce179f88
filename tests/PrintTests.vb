Imports System.Diagnostics

''' <summary>
''' Prints to the default printer, which stubs/printer.sh makes a PDF printer writing to ~/PDF.
''' </summary>
Public Class PrintTests

    <Fact>
    Public Sub PrintListPrintsTheHeaderAndEveryLoanInListOrder()
        Dim Folder As String = NewDataFolder()
        WriteLoans(Folder, "Ladder|Bob|2026-03-01", "Drill|Ann|2026-03-09")
        Dim Printed As New DirectoryInfo(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"))
        Printed.Create()
        Dim Before As Date = Now.AddSeconds(-1)
        Using Main = StartMain(), Answers As New Dialogs(Click("OK"))
            Main.mnuPrint.PerformClick()
        End Using

        Dim Pdf As FileInfo = Nothing
        Assert.True(Wait(Function()
                             Pdf = Printed.GetFiles("*.pdf").Where(Function(f) f.LastWriteTime > Before).FirstOrDefault
                             Return Pdf IsNot Nothing AndAlso Pdf.Length > 0
                         End Function, 30))
        Delay(1)
        Dim Text As String = ""
        Using Reader As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & Pdf.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Text = Reader.StandardOutput.ReadToEnd
        End Using
        Dim Lines() As String = Text.Split({vbLf, vbFormFeed}, StringSplitOptions.RemoveEmptyEntries).Select(Function(Line) String.Join(" ", Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))).Where(Function(Line) Line <> "").ToArray
        Assert.Equal({"Loans list for " & cDateSubs.ShortFormatDate(Now), "Date Lent to Item",
                      cDateSubs.ShortFormatDate(#3/9/2026#) & " Ann Drill", cDateSubs.ShortFormatDate(#3/1/2026#) & " Bob Ladder"}, Lines)
    End Sub

End Class
