''' <summary>
''' Describes one HL7 field: its name, value, length, sequence, item number, whether it is optional
''' and whether it is composite. FieldElements links to one nested HL7Fields for a composite's
''' parts, and Parent holds an untyped back reference. HL7FieldsCollection keeps these field objects
''' in its inherited list, with typed add, remove and index access.
''' </summary>
Public Class HL7Fields

    Private _FieldName As String
    Private _FieldValue As String
    Private _FieldLength As Integer
    Private _FieldSequence As Integer
    Private _FieldItemNumber As String
    Private _FieldOptional As Boolean
    Private _FieldIscomposite As Boolean
    Private _FieldElements As HL7Fields
    Private _Parent As Object
    ''' <summary>
    ''' Each instance starts with its own one-element array holding the caret component separator.
    ''' </summary>
    Public FieldSeparator() As Char = {"^"c}

    Public Property Parent() As Object
        Get
            Return _Parent
        End Get
        Set(ByVal Value As Object)
            _Parent = Value
        End Set
    End Property

    Public Property FieldElements() As HL7Fields
        Get
            Return _FieldElements
        End Get
        Set(ByVal Value As HL7Fields)
            _FieldElements = Value
        End Set
    End Property

    Public Property FieldIscomposite() As Boolean
        Get
            Return _FieldIscomposite
        End Get
        Set(ByVal Value As Boolean)
            If Value <> FieldIscomposite Then
                _FieldIscomposite = Value
            End If
        End Set
    End Property

    Public Property FieldOptional() As Boolean
        Get
            Return _FieldOptional
        End Get
        Set(ByVal Value As Boolean)
            If Value <> FieldOptional Then
                _FieldOptional = Value
            End If
        End Set
    End Property

    Public Property FieldItemNumber() As String
        Get
            Return _FieldItemNumber
        End Get
        Set(ByVal Value As String)
            ' StrComp returns -1, 0 or 1, and any nonzero value counts as True, so a change in
            ' case alone is ignored. For example, with "OBR" stored, setting "obr" gives 0 and
            ' "OBR" stays. StrComp treats Nothing as an empty string, so setting "" over Nothing
            ' also keeps Nothing.
            If StrComp(Value, FieldItemNumber, vbTextCompare) Then
                _FieldItemNumber = Value
            End If
        End Set
    End Property

    Public Property FieldSequence() As Integer
        Get
            Return _FieldSequence
        End Get
        Set(ByVal Value As Integer)
            If Value <> FieldSequence Then
                _FieldSequence = Value
            End If
        End Set
    End Property

    Public Property FieldLength() As Integer
        Get
            Return _FieldLength
        End Get
        Set(ByVal Value As Integer)
            If Value <> FieldLength Then
                _FieldLength = Value
            End If
        End Set
    End Property

    Public Property FieldValue() As String
        Get
            Return _FieldValue
        End Get
        Set(ByVal Value As String)
            ' String.Equals is ordinal and case-sensitive here, so unlike FieldName and
            ' FieldItemNumber, a change in case alone does replace the value.
            If Not String.Equals(Value, FieldValue) Then
                _FieldValue = Value
            End If
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, FieldName, vbTextCompare) Then
                _FieldName = Value
            End If
        End Set
    End Property

End Class

Public Class HL7FieldsCollection
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As HL7Fields)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As HL7Fields)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As HL7Fields
        Get
            Return List(index)
        End Get
    End Property

    ''' <summary>
    ''' Appends the new blank field before returning it, so a bound list that calls AddNew already
    ''' holds the item the caller edits.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim oHL7Fields As New HL7Fields
        List.Add(oHL7Fields)
        Return oHL7Fields
    End Function

End Class
