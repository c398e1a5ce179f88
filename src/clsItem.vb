' Holds one lent item, with the borrower, their address and phone and the lend date, on top of the
' fields kept by clsBase. It converts the item to and from an XML fragment. DataAsXML writes an
' ITEM block holding the base fields and four child elements. CreateFromXML clears the item and
' reads the same tags back, so the tag names in both methods must match.
Imports LibSpacejock.XMLClasses
Imports LibSpacejockWin.Globals
Imports System.Text
Imports System.Reflection

Public Class clsItem
    Inherits clsBase

    ''' <summary>
    ''' Set to True by clsItems.AddItem once the collection accepts the item. Neither DataAsXML nor
    ''' CreateFromXML reads or writes it.
    ''' </summary>
    Public AddedToProject As Boolean

    Private mvarLentTo As String = ""
    Private mvarAddress As String = ""
    Private mvarPhone As String = ""
    Private mvarDateLent As Date

    Public Const ItemName As String = "Item"

    Private XMLOPENTAG As String
    Private XMLCLOSETAG As String

    ''' <summary>
    ''' The tags come from ItemName in upper case, "&lt;ITEM&gt;" and "&lt;/ITEM&gt;".
    ''' clsItems.CreateFromXML finds item fragments by these.
    ''' </summary>
    Public Sub New()
        XMLOPENTAG = "<" & ItemName.ToUpper & ">"
        XMLCLOSETAG = "</" & ItemName.ToUpper & ">"
    End Sub

    ''' <summary>
    ''' Only the base fields are reset here. The four fields of this class keep their values until
    ''' CreateFromXML overwrites them.
    ''' </summary>
    Public Sub Clear()
        Me.BaseClear()
    End Sub

    Public ReadOnly Property OpenTag As String
        Get
            OpenTag = XMLOPENTAG
        End Get
    End Property

    Public ReadOnly Property CloseTag As String
        Get
            CloseTag = XMLCLOSETAG
        End Get
    End Property

    Public Property LentTo As String
        Get
            LentTo = mvarLentTo
        End Get
        Set(value As String)
            mvarLentTo = value
        End Set
    End Property

    Public Property Address As String
        Get
            Address = mvarAddress
        End Get
        Set(value As String)
            mvarAddress = value
        End Set
    End Property

    Public Property Phone As String
        Get
            Phone = mvarPhone
        End Get
        Set(value As String)
            mvarPhone = value
        End Set
    End Property

    Public Property DateLent As Date
        Get
            DateLent = mvarDateLent
        End Get
        Set(value As Date)
            mvarDateLent = value
        End Set
    End Property

    ''' <summary>
    ''' The result is assigned only after the whole builder is filled, so any exception leaves an
    ''' empty string. The exception is logged.
    ''' </summary>
    Public Function DataAsXML() As String

        DataAsXML = ""

        Try
            Dim SBP As New StringBuilder
            SBP.AppendLine(vbTab & OpenTag)
            SBP.Append(Me.BaseDataAsXML())
            SBP.AppendLine(vbTab & vbTab & cXml.EncloseString(mvarLentTo, "<LentTo>", "</LentTo>"))
            SBP.AppendLine(vbTab & vbTab & cXml.EncloseString(mvarAddress, "<Address>", "</Address>"))
            SBP.AppendLine(vbTab & vbTab & cXml.EncloseString(mvarPhone, "<Phone>", "</Phone>"))
            SBP.AppendLine(vbTab & vbTab & cXml.EncloseDate(mvarDateLent, "<DateLent>", "</DateLent>"))
            SBP.AppendLine(vbTab & CloseTag)
            DataAsXML = SBP.ToString
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Function

    ''' <summary>
    ''' The result comes only from the base parse, and the four extractions below do not change it.
    ''' On an exception the result keeps the value set before it: False if the base parse itself
    ''' threw.
    ''' </summary>
    Public Function CreateFromXML(XMLData As String) As Boolean
        CreateFromXML = False

        Try
            ' Clearing first stops base fields from an earlier load from surviving into this one.
            Me.Clear()
            CreateFromXML = MyBase.BaseCreateFromXML(XMLData)
            mvarLentTo = cXml.ExtractString(XMLData, "<LentTo>", "</LentTo>")
            mvarAddress = cXml.ExtractString(XMLData, "<Address>", "</Address>")
            mvarPhone = cXml.ExtractString(XMLData, "<Phone>", "</Phone>")
            mvarDateLent = cXml.ExtractDate(XMLData, "<DateLent>", "</DateLent>")
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try


    End Function


End Class
