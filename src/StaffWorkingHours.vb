' Models one working period for a bound grid: start and end times, break minutes, and a link to a
' Staff object that supplies the ID, code, name and billable flag. Worked minutes are the span
' minus the break; they are computed by WorkingDuration and cached in _minutes. IDataErrorInfo
' reports a start after the end, or a break longer than the span. BeginEdit copies the fields into
' the m_ snapshot and CancelEdit copies them back. EndEdit marks the object dirty and raises one
' PropertyChanged if anything changed during the edit.
Imports System.ComponentModel

Public Class StaffWorkingHours : Implements IEditableObject, IDataErrorInfo
    Event PropertyChanged As PropertyChangedEventHandler

    Private _staff As Staff
    Private _starttime As DateTime
    Private _endtime As DateTime
    Private _breakmins As Integer
    Private _id As Integer
    Private _minutes As Integer
    Private _isdirty As Boolean
    Private m_starttime As DateTime
    Private m_endtime As DateTime
    Private m_breakmins As Integer
    Private m_id As Integer
    Private m_minutes As Integer
    Private m_isdirty As Boolean

    Private _tempdate As DateTime

    ''' <summary>
    ''' False when either time's hour is 0, so an unset time or a 00:30 start both count as having
    ''' no span. The break check uses this to choose its rule.
    ''' </summary>
    Private ReadOnly Property HasDuration() As Boolean
        Get
            If Me.StartTime.Hour = 0 OrElse Me.EndTime.Hour = 0 Then Return False Else Return True
        End Get
    End Property

    Public ReadOnly Property DurationMinutes() As Integer
        Get
            ' Reading WorkingDuration recalculates _minutes; the returned text is not used.
            Dim s As String = Me.WorkingDuration
            Return _minutes
        End Get
    End Property

    Public ReadOnly Property WorkingDuration() As String
        Get
            ' For example, 09:00 to 17:30 with a 30-minute break gives 480 minutes, shown as "8H
            ' 0m". A total of -30 gives "0H -30m", because \ and Mod keep the sign.
            _minutes = DateDiff(DateInterval.Minute, Me.StartTime, Me.EndTime) - Me.BreakMins
            Dim hours As Integer = _minutes \ 60
            Dim minutes As Integer = _minutes Mod 60
            Return String.Format("{0}H {1}m", hours, minutes)
        End Get
    End Property

    Public ReadOnly Property IsBillable() As Boolean
        Get
            If Me.Staff Is Nothing Then Return False
            Return Me.Staff.IsBillable
        End Get
    End Property
    Public ReadOnly Property IsBillableString() As String
        Get
            If Me.IsBillable Then Return "Billable" Else Return "Non-Billable"
        End Get
    End Property

    Public Property Staff() As Staff
        Get
            Return _staff
        End Get
        Set(ByVal Value As Staff)
            _staff = Value
        End Set
    End Property

    ''' <summary>
    ''' Staff must be set before either accessor is used. StaffName and the StaffCode getter instead
    ''' return "" when Staff is Nothing.
    ''' </summary>
    Public Property StaffID() As Integer
        Get
            Return _staff.ID
        End Get
        Set(ByVal Value As Integer)
            If _staff.ID <> Value Then
                _staff.setId(Value)
                OnPropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property StaffName() As String
        Get
            If Me.Staff Is Nothing Then Return ""
            Return Me.Staff.Name.ShortFormalName
        End Get
    End Property

    Public Property StaffCode() As String
        Get
            If Me.Staff Is Nothing Then Return ""
            Return Me.Staff.Key
        End Get
        Set(ByVal Value As String)
            If _staff.Key <> Value Then
                _staff.Key = Value
                OnPropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises PropertyChanged even when the value is unchanged. The value also drives IsNew: 0 or
    ''' below counts as new.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
            OnPropertyChanged()
        End Set
    End Property

    Public Property TempDate() As DateTime
        Get
            Return _tempdate
        End Get
        Set(ByVal Value As DateTime)
            _tempdate = Value
        End Set
    End Property

    Public ReadOnly Property StartTime() As DateTime
        Get
            Return _starttime
        End Get
    End Property

    Public ReadOnly Property EndTime() As DateTime
        Get
            Return _endtime
        End Get
    End Property

    Public Property BreakMins() As Integer
        Get
            Return _breakmins
        End Get
        Set(ByVal Value As Integer)
            If _breakmins <> Value Then
                _breakmins = Value
                OnPropertyChanged()
            End If
        End Set
    End Property

    'data validation
    ReadOnly Property [Error]() As String Implements IDataErrorInfo.Error
        Get
            ' Returns the first failing check, start time before break minutes, or "" when both
            ' pass.
            Dim err As String = Item("StartTime")
            If err <> "" Then Return err
            err = Item("BreakMins")
            If err <> "" Then Return err
            Return ""
        End Get
    End Property
    Default ReadOnly Property Item(ByVal columnName As String) As String Implements IDataErrorInfo.Item
        Get
            ' Any other column name falls through and returns Nothing, which Error's <> "" test
            ' treats as no error.
            Select Case columnName
                Case "StartTime"
                    If Me.StartTime > Me.EndTime Then
                        Return "End Time cannot be earlier than the Start Time"
                    End If
                Case "BreakMins"
                    ' With no span, any break is an error. With a span, it is an error only when
                    ' the break exceeds it; for example, 09:00 to 10:00 with 75 break minutes
                    ' gives -15.
                    If Me.HasDuration() = False Then
                        If Me.BreakMins > 0 Then
                            Return "Break Time cannot be greater than the working hours"
                        End If
                    Else
                        If Me.DurationMinutes < 0 Then
                            Return "Break Time cannot be greater than the working hours"
                        End If
                    End If
            End Select
        End Get
    End Property
    Private isEditing As Boolean
    ''' <summary>
    ''' A repeated call keeps the first snapshot. isEditingDirty restarts so that EndEdit reacts
    ''' only to changes made during this edit.
    ''' </summary>
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        If isEditing Then Return
        isEditing = True
        isEditingDirty = False
        m_starttime = _starttime
        m_endtime = _endtime
        m_breakmins = _breakmins
        m_id = _id
        m_minutes = _minutes
        m_isdirty = _isdirty
    End Sub

    ''' <summary>
    ''' Restores the fields without raising PropertyChanged. The linked Staff is not in the
    ''' snapshot, so changes made to it through StaffID or StaffCode stay.
    ''' </summary>
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If Not isEditing Then Return
        isEditing = False
        _starttime = m_starttime
        _endtime = m_endtime
        _breakmins = m_breakmins
        _id = m_id
        _minutes = m_minutes
        _isdirty = m_isdirty
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        If Not isEditing Then Return
        isEditing = False
        ' During the edit, changes only set isEditingDirty. Here they become IsDirty and one "All"
        ' notification, raised after isEditing is cleared so that OnPropertyChanged does not
        ' suppress it.
        If isEditingDirty Then IsDirty = True
        If isEditingDirty Then OnPropertyChanged()
    End Sub
    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return ID <= 0
        End Get
    End Property

    Private isEditingDirty As Boolean

    ''' <summary>
    ''' Outside an edit, raises the event under the given name, "All" by default. Inside an edit, it
    ''' only records that something changed.
    ''' </summary>
    Protected Sub OnPropertyChanged(Optional ByVal propname As String = "All")
        If Not isEditing Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propname))
        Else
            isEditingDirty = True
        End If
    End Sub

    Private d As New Globalization.DateTimeFormatInfo
    Public Sub New()
        d.ShortTimePattern = "hh:mm tt"
    End Sub
End Class
