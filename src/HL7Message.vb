''' <summary>
''' Models one HL7 message: its segments, file and message identifiers, a patient-identified flag,
''' patient details and a general Collection, with HL7MessageCollection keeping such messages in a
''' bindable list. The constructor creates an empty SegmentsCollection and an empty Collection, so a
''' new message starts with both lists present. Each string setter compares with StrComp in text
''' mode and keeps the stored value when the new one differs only in letter case.
''' </summary>
Public Class HL7Message

    Private _MessageNo As String
    Public Property FileNameID() As String
        Get
            Return _FileNameID
        End Get
        Set(ByVal Value As String)
            ' Text comparison ignores case, so assigning "abc" over "ABC" keeps "ABC"; StrComp
            ' also treats Nothing as an empty string, so assigning "" over Nothing leaves Nothing
            ' stored.
            If StrComp(Value, FileNameID, CompareMethod.Text) = 0 Then
                Exit Property
            End If
            _FileNameID = Value
        End Set
    End Property

    Private _FileNameID As String

    Private _patIdentified As Boolean = False
    Public Property PatientIdentified() As Boolean
        Get
            Return _patIdentified
        End Get
        Set(ByVal Value As Boolean)
            _patIdentified = Value
        End Set
    End Property

    Private _FileControlID As String
    Public Property FileControlID() As String
        Get
            Return _FileControlID
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, FileControlID, CompareMethod.Text) = 0 Then
                Exit Property
            End If
            _FileControlID = Value
        End Set
    End Property

    ''' <summary>
    ''' Both lists exist from construction, but their setters accept Nothing, so callers that
    ''' replace them must not assume they stay non-null.
    ''' </summary>
    Public Sub New()
        MessageSegments = New SegmentsCollection
        PittFormat = New Collection
    End Sub
    
    Private _MessageSegments As SegmentsCollection
    Public Property MessageSegments() As SegmentsCollection
        Get
            Return _MessageSegments
        End Get
        Set(ByVal Value As SegmentsCollection)
            _MessageSegments = Value
        End Set

    End Property

    ''' <summary>
    ''' A new message reports -1 until an ID is set.
    ''' </summary>
    Private _MessageID As Integer = -1
    Public Property MessageID() As Integer
        Get
            Return _MessageID
        End Get
        Set(ByVal Value As Integer)
            If Value = MessageID Then Exit Property
            _MessageID = Value
        End Set
    End Property


    Public Property MessageNo() As String
        Get
            Return _MessageNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, MessageNo, CompareMethod.Text) = 0 Then
                Exit Property
            End If
            _MessageNo = Value
        End Set
    End Property

    Private _PittFormat As Collection
    Public Property PittFormat() As Collection
        Get
            ' Assigning to the property name inside Get sets the returned value, as Return would.
            PittFormat = _PittFormat
        End Get
        Set(ByVal Value As Collection)
            _PittFormat = Value
        End Set

    End Property

    Private _mPatient As PatientDetails
    Public Property mPatient() As PatientDetails
        Get
            Return _mPatient
        End Get
        Set(ByVal Value As PatientDetails)
            _mPatient = Value
        End Set
    End Property


End Class

Public Class HL7MessageCollection
    Inherits HWSCommon.BindingListAdapter
    Public Sub Add(ByVal item As HL7Message)
        Me.List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As HL7Message)
        Me.List.Remove(item)
    End Sub

    Public Default ReadOnly Property Item(ByVal index As Integer) As HL7Message
        Get
            ' Throws if the index is out of range or the stored item is not an HL7Message.
            Return DirectCast(Me.List(index), HL7Message)
        End Get
    End Property

    ''' <summary>
    ''' Creates a default HL7Message, adds it and returns that same instance, so a bound caller can
    ''' fill it in place.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim mItem As New HL7Message
        Me.List.Add(mItem)
        Return mItem
    End Function

End Class
