' Stand-in for the shared library's XML base classes (LibSpacejock.XMLClasses): the members that
' yLend2's clsItem and clsItems call, written from those callers.
Imports LibSpacejockWin.Globals

Namespace LibSpacejock.XMLClasses

    ''' <summary>
    ''' The fields every stored object has: ID, Title and SortOrder.
    ''' </summary>
    Public Class clsBase
        Public ID As Integer
        Public Title As String = ""
        Public SortOrder As Integer

        Public Sub BaseClear()
            ID = 0
            Title = ""
            SortOrder = 0
        End Sub

        Public Function BaseDataAsXML() As String
            BaseDataAsXML = vbTab & vbTab & cXml.EncloseString(CStr(ID), "<ID>", "</ID>") & vbCrLf &
                vbTab & vbTab & cXml.EncloseString(Title, "<Title>", "</Title>") & vbCrLf &
                vbTab & vbTab & cXml.EncloseString(CStr(SortOrder), "<SortOrder>", "</SortOrder>") & vbCrLf
        End Function

        ''' <summary>
        ''' False when the fragment has no usable ID.
        ''' </summary>
        Public Function BaseCreateFromXML(XMLData As String) As Boolean
            BaseCreateFromXML = Integer.TryParse(cXml.ExtractString(XMLData, "<ID>", "</ID>"), ID)
            Title = cXml.ExtractString(XMLData, "<Title>", "</Title>")
            Integer.TryParse(cXml.ExtractString(XMLData, "<SortOrder>", "</SortOrder>"), SortOrder)
        End Function
    End Class

    ''' <summary>
    ''' An ordered list of clsBase objects; indexes are 1-based, IDs are unique within the list.
    ''' </summary>
    Public Class clsGenericBase(Of T As clsBase)
        Implements IEnumerable(Of T)

        Private ReadOnly mItems As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        ''' <summary>
        ''' Appends the item, giving it a new ID when it has none or its ID is taken.
        ''' </summary>
        Public Function Added(Item As T) As Boolean
            If Item Is Nothing OrElse mItems.Contains(Item) Then Return False
            If Item.ID <= 0 OrElse IDUsed(Item.ID) Then
                Item.ID = If(mItems.Count = 0, 1, mItems.Max(Function(i) i.ID) + 1)
            End If
            mItems.Add(Item)
            Return True
        End Function

        ''' <summary>
        ''' Puts the item at the 1-based Index, moving the ones from there on down.
        ''' </summary>
        Public Function Inserted(Item As T, Index As Integer) As Boolean
            If Item Is Nothing OrElse Index < 1 OrElse Index > mItems.Count + 1 OrElse IDUsed(Item.ID) Then Return False
            mItems.Insert(Index - 1, Item)
            Return True
        End Function

        Public Function ByID(ID As Integer) As T
            Return mItems.Find(Function(i) i.ID = ID)
        End Function

        Public Function ByIndex(Index As Integer) As T
            Return mItems(Index - 1)
        End Function

        Public Function IDUsed(ID As Integer) As Boolean
            Return mItems.Exists(Function(i) i.ID = ID)
        End Function

        Public Sub RemoveByID(ID As Integer)
            mItems.RemoveAll(Function(i) i.ID = ID)
        End Sub

        Public Sub RemoveByIndex(Index As Integer)
            mItems.RemoveAt(Index - 1)
        End Sub

        Public Sub Clear()
            mItems.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return mItems.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
