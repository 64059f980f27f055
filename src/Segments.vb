''' <summary>
''' Holds one HL7 segment: its name, its field collection, which the constructor creates empty, and
''' the pipe character used to split fields.
''' </summary>
Public Class Segments

    Private _SegmentName As String
    Private _SegmentFields As HL7FieldsCollection

    Public SegmentSeparator() As Char = New Char() {"|"}

    Public Property SegmentFields() As HL7FieldsCollection
        Get
            Return _SegmentFields
        End Get
        Set(ByVal Value As HL7FieldsCollection)
            _SegmentFields = Value
        End Set
    End Property

    Public Sub New()
        SegmentFields = New HL7FieldsCollection
    End Sub

    Public Property SegmentName() As String
        Get
            Return Me._SegmentName
        End Get
        Set(ByVal SegName As String)
            ' The name is replaced only on a case-insensitive change, so setting msh over MSH
            ' keeps MSH.
            If (StrComp(SegName, Me.SegmentName, vbTextCompare) <> 0) Then
                Me._SegmentName = SegName
            End If
        End Set
    End Property


End Class
