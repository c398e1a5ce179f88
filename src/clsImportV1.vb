' Reads a plain-text export made of KEY:value lines and turns it into clsItem records in the
' shared cItems collection. A DATE line starts a new item and adds it at once. The LENTTO, ITEM,
' PHONE and ADDRESS lines that follow set fields on that latest item, so each record must begin
' with its DATE line.
Imports LibSpacejockWin.Globals

Public Class clsImportV1

    Public Sub ImportData(Filename As String)

        Dim Contents As String = ""
        Dim Lines() As String
        Dim Parts() As String
        Dim Item As New clsItem

        cFile.LoadTextFile(Filename, Contents, False)

        Lines = Split(Contents, vbCrLf)
        ' With no CRLF the whole text is one element with UBound 0, so a single-line file imports
        ' nothing.
        If UBound(Lines) > 0 Then
            For lp As Integer = 0 To UBound(Lines)
                ' The limit of 2 splits only at the first colon, so "PHONE:ext:12" keeps "ext:12"
                ' whole as the value.
                Parts = Split(Lines(lp), ":", 2)
                If UBound(Parts) > 0 Then
                    Select Case Parts(0)
                        Case "DATE" 'new item
                            Item = New clsItem
                            ' The value is an OLE Automation date: whole days, with the time of
                            ' day as the fraction.
                            Item.DateLent = Date.FromOADate(CDbl(Parts(1)))
                            If cItems.Added(Item) _
                            Then 'nop
                            Else
                                cLog.AddAction("Unable to add item")
                            End If
                        Case "LENTTO"
                            Item.LentTo = Trim(Parts(1))
                        Case "ITEM"
                            Item.Title = Trim(Parts(1))
                        Case "PHONE"
                            Item.Phone = Trim(Parts(1))
                        Case "ADDRESS"
                            Item.Address = Trim(Parts(1))
                    End Select
                End If
            Next lp
        End If

    End Sub
End Class
