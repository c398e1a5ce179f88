' Stand-ins for the shared library's collection, backup and printing classes (LibSpacejock and
' LibSpacejockWin), with the members yLend2 calls.
Imports System.Drawing.Printing
Imports System.IO.Compression

Namespace LibSpacejock

    ''' <summary>
    ''' A typed wrapper round Visual Basic's Collection, which does the keyed and positioned adds.
    ''' </summary>
    Public Class clsCollection(Of T)
        Implements IEnumerable(Of T)

        Private ReadOnly mItems As New Collection

        Public Sub Add(Item As T, Key As String, Before As Object, After As Object)
            mItems.Add(Item, Key, Before, After)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return mItems.Cast(Of T).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class clsBackup
        ''' <summary>
        ''' Replaces ZipFilename with a zip of those of Files that exist.
        ''' </summary>
        Public Sub BackupToZip(Files As clsCollection(Of String), ZipFilename As String)
            Directory.CreateDirectory(Path.GetDirectoryName(ZipFilename))
            File.Delete(ZipFilename)
            Using Zip As ZipArchive = ZipFile.Open(ZipFilename, ZipArchiveMode.Create)
                For Each Filename As String In Files
                    If File.Exists(Filename) Then Zip.CreateEntryFromFile(Filename, Path.GetFileName(Filename))
                Next
            End Using
        End Sub
    End Class

End Namespace

Namespace LibSpacejockWin

    ''' <summary>
    ''' Prints plain text, tabs lining up in columns, on as many pages as it takes.
    ''' </summary>
    Public Class clsPrint
        Private Lines() As String
        Private NextLine As Integer
        Private ReadOnly PrintFont As New Font(FontFamily.GenericSansSerif, 10)

        Public Sub PrintText(Document As PrintDocument, Text As String)
            Lines = Text.TrimEnd(ControlChars.Cr, ControlChars.Lf).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            NextLine = 0
            AddHandler Document.PrintPage, AddressOf PrintPage
            Try
                Document.Print()
            Finally
                RemoveHandler Document.PrintPage, AddressOf PrintPage
            End Try
        End Sub

        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            ' In points, as Mono's printing draws every unit as a point; the margins are in hundredths of an inch.
            e.Graphics.PageUnit = GraphicsUnit.Point
            Dim Format As New StringFormat
            Format.SetTabStops(0, New Single() {80, 120})
            Dim LineHeight As Single = PrintFont.GetHeight(e.Graphics)
            Dim Y As Single = e.MarginBounds.Top * 0.72F
            Do While NextLine < Lines.Length AndAlso Y + LineHeight <= e.MarginBounds.Bottom * 0.72F
                e.Graphics.DrawString(Lines(NextLine), PrintFont, Brushes.Black, e.MarginBounds.Left * 0.72F, Y, Format)
                Y += LineHeight
                NextLine += 1
            Loop
            e.HasMorePages = NextLine < Lines.Length
        End Sub
    End Class

End Namespace
