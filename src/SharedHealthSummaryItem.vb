' Holds one entry of a shared health summary and converts it to and from an XML fragment. WriteXML
' writes ItemType, PatientID, both reference IDs and CodeType as attributes, and Name, Comment,
' Selected and Code as child elements. LoadFromXML reads that same layout back from an XmlElement.
' ItemType, CodeType and any child element missing from the input keep the new object's default
' values.
Imports System.Xml

Public Class SharedHealthSummaryItem

    Private _ItemType As SharedHealthItemType
    Private _Name As String
    Private _PatientID As Integer
    Private _ReferenceID As Integer
    Private _ReferenceID2 As Integer
    Private _Comment As String
    Private _Selected As Boolean
    Private _Code As String
    Private _CodeType As CodeType
    Public Property ItemType() As SharedHealthItemType
        Get
            Return _ItemType
        End Get
        Set(ByVal Value As SharedHealthItemType)
            _ItemType = Value
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return _PatientID
        End Get
        Set(ByVal Value As Integer)
            _PatientID = Value
        End Set
    End Property

    Public Property ReferenceID() As Integer
        Get
            Return _ReferenceID
        End Get
        Set(ByVal Value As Integer)
            _ReferenceID = Value
        End Set
    End Property
    Public Property ReferenceID2() As Integer
        Get
            Return _ReferenceID2
        End Get
        Set(ByVal Value As Integer)
            _ReferenceID2 = Value
        End Set
    End Property


    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal Value As String)
            _Comment = Value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal Value As Boolean)
            _Selected = Value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal Value As String)
            _Code = Value
        End Set
    End Property

    Public Property CodeType() As CodeType
        Get
            Return _CodeType
        End Get
        Set(ByVal Value As CodeType)
            _CodeType = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the markup by concatenation. Element text goes through cleanForXML and attribute
    ''' values through ToXmlAttr. Selected is written as the lowercase literal true or false, which
    ''' is the exact text LoadFromXML compares against.
    ''' </summary>
    Public Function WriteXML() As String
        Dim txt As String
        txt = "<SharedHealthSummaryItem"

        txt &= ToXmlAttr("ItemType", ItemType)
        txt &= ToXmlAttr("PatientID", PatientID)
        txt &= ToXmlAttr("ReferenceID", ReferenceID)
        txt &= ToXmlAttr("ReferenceID2", ReferenceID2)
        txt &= ToXmlAttr("CodeType", CodeType)

        txt &= "><Name>"
        txt &= cleanForXML(Name) & "</Name>"
        txt &= "<Comment>" & cleanForXML(Comment) & "</Comment>"
        If Selected Then
            txt &= "<Selected>true</Selected>"
        Else
            txt &= "<Selected>false</Selected>"
        End If
        txt &= "<Code>" & cleanForXML(Code) & "</Code></SharedHealthSummaryItem>"

        Return txt
    End Function

    ''' <summary>
    ''' The reverse of WriteXML. The enum attributes are read with Val, which takes leading digits
    ''' and gives 0 for text that does not start with a number, and the result is then cast to the
    ''' enum type.
    ''' </summary>
    Public Shared Function LoadFromXML(ByVal ele As XmlElement) As SharedHealthSummaryItem

        Dim item As New SharedHealthSummaryItem

        If ele.HasAttribute("ItemType") Then item.ItemType = CType(Val(ele.GetAttribute("ItemType")), SharedHealthItemType)
        setFrmXmlAttr("PatientID", ele, item, "PatientID", True)
        setFrmXmlAttr("ReferenceID", ele, item, "ReferenceID", True)
        setFrmXmlAttr("ReferenceID2", ele, item, "ReferenceID2", True)

        Dim node As XmlNode
        ' Child elements are matched by exact name in any order. Unknown elements are ignored, and
        ' a repeated element overwrites the earlier value.
        For Each node In ele.ChildNodes
            If node.Name = "Name" Then
                item.Name = node.InnerText
            End If
            If node.Name = "Comment" Then
                item.Comment = node.InnerText
            End If
            If node.Name = "Selected" Then
                ' Only the exact text "true" sets Selected. Anything else, including "True",
                ' leaves it False.
                If node.InnerText = "true" Then item.Selected = CBool(node.InnerText)
            End If
            If node.Name = "Code" Then
                item.Code = node.InnerText
            End If
        Next

        If ele.HasAttribute("CodeType") Then item.CodeType = CType(Val(ele.GetAttribute("CodeType")), CodeType)

        Return item

    End Function

End Class
