' Keeps the project's list of clsItem records on top of clsGenericBase and reads and writes them
' as an ITEMS group in XML. CreateFromXML builds an item from each fragment that holds an item
' tag. It adds each one through AddItem, giving items with no stored sort order their position.
' WriteXML wraps each item's DataAsXML output in the group tags. Resort reorders the list in place
' by SortOrder using the base remove and insert calls.
Imports LibSpacejock.XMLClasses
Imports LibSpacejockWin.Globals
Imports System.Text
Imports System.Reflection

Public Class clsItems
    Inherits clsGenericBase(Of clsItem)

    Public Const ItemName As String = "Items"

    Private XMLOPENGROUP As String
    Private XMLCLOSEGROUP As String

    Public Sub New()
        XMLOPENGROUP = "<" & ItemName.ToUpper & ">"
        XMLCLOSEGROUP = "</" & ItemName.ToUpper & ">"
    End Sub

    Public Function ItemByID(ID As Integer) As clsItem
        ItemByID = MyBase.ByID(ID)
    End Function

    Public Function ItemByIndex(Index As Integer) As clsItem
        ItemByIndex = MyBase.ByIndex(Index)
    End Function

    Public ReadOnly Property OpenGroupTag As String
        Get
            OpenGroupTag = XMLOPENGROUP
        End Get
    End Property

    Public ReadOnly Property CloseGroupTag As String
        Get
            CloseGroupTag = XMLCLOSEGROUP
        End Get
    End Property

    ''' <summary>
    ''' AddedToProject is set only when the base Added accepts the item.
    ''' </summary>
    Public Function AddItem(ByRef Item As clsItem) As Boolean

        If Me.Added(Item) _
        Then
            Item.AddedToProject = True
            AddItem = True
        Else
            AddItem = False
        End If

    End Function

    ''' <summary>
    ''' An unknown ID is logged, and the list is left unchanged.
    ''' </summary>
    Public Sub RemoveItemByID(ID As Integer)
        If IDUsed(ID) Then
            Me.RemoveByID(ID)
        Else
            cLog.AddAction("Tried to remove item with ID " & ID & " but it's not in the project.")
        End If
    End Sub

    Public Sub RemoveItemByIndex(Index As Integer)
        Me.RemoveByIndex(Index)
    End Sub

    ''' <summary>
    ''' The first rejected item stops the load and returns False, and items added before it stay in
    ''' the list. A runtime error is logged at errPoint, and the function returns the value set so
    ''' far.
    ''' </summary>
    Public Function CreateFromXML(XMLData As String) As Boolean

        On Error GoTo errPoint

        CreateFromXML = True

        Me.Clear()

        'now look for items
        Dim Lines(1) As String
        ' This first instance only supplies the tag strings. Each matching fragment gets a fresh
        ' clsItem, so added items never share an instance.
        Dim Item As New clsItem
        cXml.ExtractXMLArray(XMLData, OpenGroupTag, CloseGroupTag, Item.CloseTag, Lines)
        For lp As Integer = 0 To Lines.Length - 1
            ' Only fragments that contain the item open tag are loaded, matched without regard to
            ' case. Any other fragment is skipped.
            If InStr(1, Lines(lp), Item.OpenTag, CompareMethod.Text) > 0 Then
                Item = New clsItem
                Item.CreateFromXML(Lines(lp))
                ' A stored SortOrder of 0 counts as unset and becomes the 1-based fragment
                ' position, so the fragment at lp 2 gets 3.
                If Item.SortOrder = 0 _
                Then Item.SortOrder = lp + 1
                If Not AddItem(Item) Then
                    CreateFromXML = False
                    cLog.AddAction("Unable to add " & Item.Title & " to project.")
                    Exit Function
                End If
            End If
        Next lp
        Lines = Nothing
        Exit Function

errPoint:
        cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod())
        Exit Function

    End Function

    ''' <summary>
    ''' DataAsXML already ends with a newline, so AppendLine leaves a blank line after each item. On
    ''' an error the result becomes False, the error is logged, and Resume Next carries on with the
    ''' following statement.
    ''' </summary>
    Public Function WriteXML(ByRef SBP As StringBuilder) As Boolean

        On Error GoTo errPoint

        Dim Item As clsItem

        WriteXML = True

        SBP.AppendLine(vbTab & OpenGroupTag)
        For Each Item In Me
            SBP.AppendLine(Item.DataAsXML())
        Next
        SBP.AppendLine(vbTab & CloseGroupTag)

        Exit Function
errPoint:
        WriteXML = False
        cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Repeats passes over indexes 1 to Count. When the item at lp+1 has a lower SortOrder than the
    ''' one at lp, it is removed and passed to Inserted at lp, and passes go on until one moves
    ''' nothing. With orders 2,1 the item with order 1 is moved to index 1. Equal orders are never
    ''' swapped, so ties keep their order and the loop can end.
    ''' </summary>
    Public Sub Resort()

        Dim SortedOK As Boolean
        Dim ThisItem As clsItem
        Dim NextItem As clsItem

        Do
            SortedOK = True
            For lp As Integer = 1 To Count - 1
                ThisItem = Me.ByIndex(lp)
                NextItem = Me.ByIndex(lp + 1)
                If NextItem.SortOrder < ThisItem.SortOrder _
                Then
                    SortedOK = False
                    Me.RemoveByID(NextItem.ID)
                    ' If the reinsert fails, the item is added back through AddItem so it is not
                    ' lost, and sorting stops.
                    If Not Me.Inserted(NextItem, lp) _
                    Then
                        AddItem(NextItem)
                        cLog.AddAction("Error while sorting Items - could not put " & NextItem.Title & " back.")
                        Exit Sub
                    End If
                End If

            Next
        Loop While Not SortedOK

    End Sub

End Class
