''' <summary>
''' Holds one PCEHR log entry with its patient and staff details, plus the same RowState flags and
''' change-tracking helpers used by PCEHRDraft. Its property setters assign fields directly, so they
''' raise no notifications and leave RowState untouched. RowState moves only through SetAdded,
''' SetModified, SetDelete, AcceptChanges, or a subclass calling RowUpdated.
''' </summary>
Public Class PCEHRLog

    Private _IsEditableDirty As Boolean
    Private _RowState As GPC.Application.Common.ObjectState

    Public Sub SetDelete()
        _RowState = GPC.Application.Common.ObjectState.Deleted
    End Sub
    Public Sub SetModified()
        _RowState = GPC.Application.Common.ObjectState.Modified
    End Sub
    Public Sub SetAdded()
        _RowState = GPC.Application.Common.ObjectState.Added
    End Sub
    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState
        Get
            Return _RowState
        End Get
    End Property
    ''' <summary>
    ''' Same rule as in PCEHRDraft: only an UnChanged row becomes Modified, and Added or Deleted is
    ''' kept.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = GPC.Application.Common.ObjectState.UnChanged Then _RowState = GPC.Application.Common.ObjectState.Modified
        _IsEditableDirty = True
    End Sub
    Public Sub AcceptChanges()
        _RowState = GPC.Application.Common.ObjectState.UnChanged
    End Sub
    ''' <summary>
    ''' Compares by ToString after the Nothing checks, as in PCEHRDraft; value-type fields never
    ''' match the Is Nothing tests.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        If src Is Nothing AndAlso value Is Nothing Then
            Return
        ElseIf src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString() <> value.ToString() Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub
    ''' <summary>
    ''' Empty overridable hook: this class declares no PropertyChanged event, so [Set] changes are
    ''' reported only if a subclass overrides this.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
    End Sub

    Private _LogID As Integer
    Private _LogDate As Date
    ''' <summary>
    ''' The date and the time of an entry are held in separate Date fields.
    ''' </summary>
    Private _LogTime As Date
    Private _LogStaffCode As String
    Private _LogType As EPCEHRLogType
    Private _PatientID As System.Nullable(Of Integer)
    Private _LogText As String
    Private _PatientName As String

    Public Property LogID() As Integer
        Get
            Return _LogID
        End Get
        Set(ByVal value As Integer)
            _LogID = value
        End Set
    End Property
    Public Property LogDate() As Date
        Get
            Return _LogDate
        End Get
        Set(ByVal value As Date)
            _LogDate = value
        End Set
    End Property
    Public Property LogTime() As Date
        Get
            Return _LogTime
        End Get
        Set(ByVal value As Date)
            _LogTime = value
        End Set
    End Property
    Public Property LogStaffCode() As String
        Get
            Return _LogStaffCode
        End Get
        Set(ByVal value As String)
            _LogStaffCode = value
        End Set
    End Property
    Public Property LogType() As EPCEHRLogType
        Get
            Return _LogType
        End Get
        Set(ByVal value As EPCEHRLogType)
            _LogType = value
        End Set
    End Property
    ''' <summary>
    ''' Returns "SHS" for SharedHealthSummary and an empty string, not Nothing, for every other log
    ''' type.
    ''' </summary>
    Public ReadOnly Property LogTypeStr() As String
        Get
            Dim LogTypeString As String = ""
            If LogType = EPCEHRLogType.SharedHealthSummary Then LogTypeString = "SHS"
            Return LogTypeString
        End Get
    End Property
    ''' <summary>
    ''' Nullable, so Nothing means no patient ID is set.
    ''' </summary>
    Public Property PatientID() As System.Nullable(Of Integer)
        Get
            Return _PatientID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            _PatientID = value
        End Set
    End Property
    Public Property LogText() As String
        Get
            Return _LogText
        End Get
        Set(ByVal value As String)
            _LogText = value
        End Set
    End Property
    Public Property PatientName() As String
        Get
            Return _PatientName
        End Get
        Set(ByVal value As String)
            _PatientName = value
        End Set
    End Property

End Class
