' Holds one obstetric patient's identity, pregnancy code and due-date fields, derives display
' strings and a scan-based due date, and supports the IEditableObject begin/cancel/end cycle used
' by data binding. Each changing setter updates the live mvar field, sets both the persistence
' dirty flag and the edit dirty flag, then raises a per-property event followed by
' PropertyChanged. BeginEdit copies the live fields into the m-prefixed snapshot. CancelEdit
' either restores that snapshot or, for an item never committed, raises RemoveMe so the owning
' list drops it, and EndEdit commits. PropertyChanged is withheld while an edit is open, so a
' bound list gets a single "All" notification at EndEdit rather than one per field.
Imports System.ComponentModel
Imports HWSCommon
Imports GPC.Interfaces

Public Class ObstetricPatient
    Implements IEditableObject
    ''' <summary>
    ''' Live values read and written by the public properties; the m-prefixed fields further down
    ''' only hold a snapshot for CancelEdit.
    ''' </summary>
    Private mvarPatientID As Integer
    Private mvarPatientTitle As String
    Private mvarPatientFirstName As String
    Private mvarPatientLastName As String
    Private mvarPatientMI As String
    Private mvarPatientDOB As DateTime
    Private mvarPatientPregCode As String
    Private mvarObsEDC As DateTime
    Private mvarObsEDCScan As DateTime
    ''' <summary>
    ''' Persistence flags, changed by the setters and by makeDirty, clearDirty, makeNew and
    ''' clearNew; a cancelled edit puts them back from the snapshot.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean
    Private mvarEDCWeeks As Integer
    Private mvarEDCDays As Integer


    ''' <summary>
    ''' Snapshot taken by SaveState at BeginEdit and copied back by RestoreState when a committed
    ''' object's edit is cancelled.
    ''' </summary>
    Private mPatientID As Integer
    Private mPatientTitle As String
    Private mPatientFirstName As String
    Private mPatientLastName As String
    Private mPatientMI As String
    Private mPatientDOB As DateTime
    Private mPatientPregCode As String
    Private mObsEDC As DateTime
    Private mObsEDCScan As DateTime
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Set by any setter that stores a value, and cleared at BeginEdit and EndEdit; EndEdit reads
    ''' it to decide whether to raise the "All" notification.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mEDCWeeks As Integer
    Private mEDCDays As Integer


    'events
    Public Event PropertyChanged As PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event PatientTitleChanged As EventHandler
    Public Event PatientFirstNameChanged As EventHandler
    Public Event PatientLastNameChanged As EventHandler
    Public Event PatientMIChanged As EventHandler
    Public Event PatientDOBChanged As EventHandler
    Public Event PatientPregCodeChanged As EventHandler
    Public Event ObsEDCChanged As EventHandler
    Public Event ObsEDCScanChanged As EventHandler
    Public Event EDCWeeksChanged As EventHandler
    Public Event EDCDaysChanged As EventHandler

    'property editor control
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' This stays true until the first EndEdit, so cancelling the first edit removes the item
    ''' rather than restoring it; mIsEditing above is true from BeginEdit until EndEdit or
    ''' CancelEdit and blocks PropertyChanged meanwhile.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Sub New()

    End Sub
    ''' <summary>
    ''' The ID goes through the property setter, so the object is marked dirty and raises
    ''' PatientIDChanged; IsNew stays false.
    ''' </summary>
    Public Sub New(ByVal pat_id As Integer)
        mvarIsNew = False 'loading from db
        Me.PatientID = pat_id
    End Sub
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property
    Public ReadOnly Property isDirty() As Boolean
        Get
            isDirty = mvarIsDirty
        End Get
    End Property
    Public ReadOnly Property PatientName() As String
        Get
            PatientName = GetPatientName(Me.PatientTitle, Me.PatientFirstName, Me.PatientMI, Me.PatientLastName, True)
        End Get
    End Property

    ''' <summary>
    ''' Empty when no EDC is set (DateTime.MinValue); the escaped slash keeps "/" as the separator
    ''' whatever the current culture's date separator is.
    ''' </summary>
    Public ReadOnly Property EDCStr() As String
        Get
            If Me.ObsEDC = DateTime.MinValue Then
                EDCStr = ""
            Else
                EDCStr = Me.ObsEDC.ToString("dd\/MM\/yyyy")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same empty rule and culture-independent format as EDCStr, applied to the scan date.
    ''' </summary>
    Public ReadOnly Property EDCScanStr() As String
        Get
            If Me.ObsEDCScan = DateTime.MinValue Then
                EDCScanStr = ""
            Else
                EDCScanStr = Me.ObsEDCScan.ToString("dd\/MM\/yyyy")
            End If
        End Get
    End Property

    Public ReadOnly Property EDCByScanStr() As String
        Get
            ' EDCByScan returns MinValue when there is no scan date, so this yields "" in that
            ' case.
            If Me.EDCByScan <> DateTime.MinValue AndAlso Me.EDCByScan <> DateTime.MaxValue Then
                EDCByScanStr = Me.EDCByScan.ToString("dd\/MM\/yyyy")
            Else
                EDCByScanStr = ""
            End If
        End Get
    End Property
    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            ' Only a real change marks the object dirty and raises events, so assigning the same
            ' ID again does nothing.
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientTitle() As String
        Get
            PatientTitle = mvarPatientTitle
        End Get
        Set(ByVal Value As String)
            ' Binary comparison respects case, so a change only in letter case is stored and
            ' raises the change events. StrComp treats Nothing and an empty string as equal.
            If StrComp(mvarPatientTitle, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientFirstName() As String
        Get
            PatientFirstName = mvarPatientFirstName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientFirstName, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientFirstName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientFirstNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientLastName() As String
        Get
            PatientLastName = mvarPatientLastName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientLastName, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientLastName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientLastNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientMI() As String
        Get
            PatientMI = mvarPatientMI
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientMI, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientMI = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientMIChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientDOB() As DateTime
        Get
            PatientDOB = mvarPatientDOB
        End Get
        Set(ByVal Value As DateTime)
            ' Unlike the string and integer setters there is no equality check: assigning the
            ' current value still sets both dirty flags and raises PatientDOBChanged and
            ' PropertyChanged.
            mvarPatientDOB = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnPatientDOBChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientPregCode() As String
        Get
            PatientPregCode = mvarPatientPregCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientPregCode, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientPregCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientPregCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ObsEDC() As DateTime
        Get
            ObsEDC = mvarObsEDC
        End Get
        Set(ByVal Value As DateTime)
            ' Same unconditional assignment as PatientDOB, so storing an unchanged EDC still marks
            ' the object dirty and raises events.
            mvarObsEDC = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnObsEDCChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property ObsEDCScan() As DateTime
        Get
            ObsEDCScan = mvarObsEDCScan
        End Get
        Set(ByVal Value As DateTime)
            mvarObsEDCScan = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnObsEDCScanChanged(EventArgs.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Projects the due date from the scan: a pregnancy is counted as 280 days, the gestational age
    ''' recorded at the scan (EDCWeeks, EDCDays) is subtracted, and the remaining days are added to
    ''' the scan date.
    ''' </summary>
    Public ReadOnly Property EDCByScan() As DateTime
        Get
            ' Both MinValue and MaxValue mean no scan date, and the result is then MinValue.
            If Me.ObsEDCScan = DateTime.MinValue OrElse Me.ObsEDCScan = DateTime.MaxValue Then
                EDCByScan = DateTime.MinValue
            Else
                ' Negative weeks or days are treated as zero.
                Dim scan_weeks As Integer = Math.Max(Me.EDCWeeks, 0)
                Dim scan_days As Integer = Math.Max(Me.EDCDays, 0)

                Dim scan_days_in_pregnancy As Integer = scan_weeks * 7 + scan_days
                ' Example: a scan at 12 weeks 3 days gives 87 days, so 193 days are added to the
                ' scan date; an age beyond 280 days clamps to 0 and the scan date itself is
                ' returned.
                Dim days_to_edc As Integer = Math.Max(280 - scan_days_in_pregnancy, 0)


                EDCByScan = Me.ObsEDCScan.AddDays(days_to_edc)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the comma-separated PatientPregCode into a labelled string: the first five fields
    ''' become G, P, M, E and T, and each of P to T is left out when its Val is zero or it isn't
    ''' numeric.
    ''' </summary>
    Public ReadOnly Property PatientPregCodeStr() As String
        Get
            ' Six slots, indexes 0 to 5; only the first five are read.
            Dim obs_code(5) As String
            ' VB Trim turns Nothing into "", so an unset code gives a single empty field and the
            ' result "".
            Dim str As String = Trim(Me.PatientPregCode)
            Dim i As Integer
            For Each s As String In str.Split(","c)
                obs_code(i) = s
                i += 1
            Next
            ' Unfilled slots are set to "" so getStr receives an empty field, which Val reads as
            ' 0.
            While (i < obs_code.Length)
                obs_code(i) = ""
                i += 1
            End While
            PatientPregCodeStr = ""
            Dim v As Double = Val(obs_code(0))
            ' Without a non-zero gravida count the whole result is empty, even if later fields
            ' hold values.
            If v = 0.0 Then Return ""

            PatientPregCodeStr = "G" & Val(obs_code(0)) & ","
            PatientPregCodeStr &= getStr("P", obs_code(1))
            PatientPregCodeStr &= getStr("M", obs_code(2))
            PatientPregCodeStr &= getStr("E", obs_code(3))
            PatientPregCodeStr &= getStr("T", obs_code(4))
            ' Example: "3,2,0,1" builds "G3,P2,E1," and the trim drops the trailing comma, giving
            ' "G3,P2,E1".
            PatientPregCodeStr = PatientPregCodeStr.TrimEnd(CChar(" "), CChar(","))
        End Get
    End Property

    Public Property EDCWeeks() As Integer
        Get
            EDCWeeks = mvarEDCWeeks
        End Get
        Set(ByVal Value As Integer)
            If mvarEDCWeeks <> Value Then
                mvarEDCWeeks = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEDCWeeksChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property EDCDays() As Integer
        Get
            EDCDays = mvarEDCDays
        End Get
        Set(ByVal Value As Integer)
            If mvarEDCDays <> Value Then
                mvarEDCDays = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEDCDaysChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' During an open edit only this generic notification is dropped; the per-property events
        ' are still raised by their On…Changed methods.
        If mIsEditing = True Then Return
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' The owning ObstetricPatientsColl handles this by removing the item from its list.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        Me.OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each On…Changed raises the specific event first, then PropertyChanged named after the
    ''' property.
    ''' </summary>
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnPatientTitleChanged(ByVal e As EventArgs)
        RaiseEvent PatientTitleChanged(Me, e)
        OnPropertyChangedMethod("PatientTitle")
    End Sub

    Protected Sub OnPatientFirstNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientFirstNameChanged(Me, e)
        OnPropertyChangedMethod("PatientFirstName")
    End Sub

    Protected Sub OnPatientLastNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientLastNameChanged(Me, e)
        OnPropertyChangedMethod("PatientLastName")
    End Sub

    Protected Sub OnPatientMIChanged(ByVal e As EventArgs)
        RaiseEvent PatientMIChanged(Me, e)
        OnPropertyChangedMethod("PatientMI")
    End Sub

    Protected Sub OnPatientDOBChanged(ByVal e As EventArgs)
        RaiseEvent PatientDOBChanged(Me, e)
        OnPropertyChangedMethod("PatientDOB")
    End Sub
    Protected Sub OnPatientPregCodeChanged(ByVal e As EventArgs)
        RaiseEvent PatientPregCodeChanged(Me, e)
        OnPropertyChangedMethod("PatientPregCode")
    End Sub

    Protected Sub OnObsEDCChanged(ByVal e As EventArgs)
        RaiseEvent ObsEDCChanged(Me, e)
        OnPropertyChangedMethod("ObsEDC")
    End Sub
    Protected Sub OnObsEDCScanChanged(ByVal e As EventArgs)
        RaiseEvent ObsEDCScanChanged(Me, e)
        OnPropertyChangedMethod("ObsEDCScan")
    End Sub
    Protected Sub OnEDCWeeksChanged(ByVal e As EventArgs)
        RaiseEvent EDCWeeksChanged(Me, e)
        OnPropertyChangedMethod("EDCWeeks")
    End Sub

    Protected Sub OnEDCDaysChanged(ByVal e As EventArgs)
        RaiseEvent EDCDaysChanged(Me, e)
        OnPropertyChangedMethod("EDCDays")
    End Sub
    ''' <summary>
    ''' These set or clear the persistence flags directly and raise no events.
    ''' </summary>
    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub
    Public Sub makeNew()
        mvarIsNew = True
    End Sub
    Public Sub clearNew()
        mvarIsNew = False
    End Sub
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' Returns the prefix, the numeric value and a comma, or "" when Val gives 0; e.g. ("P", "2")
    ''' gives "P2,".
    ''' </summary>
    Private Function getStr(ByVal pre As String, ByVal vl As String) As String
        If Val(vl) = 0.0 Then Return ""
        Return pre & Val(vl) & ","
    End Function
    Public Overloads Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A second BeginEdit while an edit is open does nothing, so the snapshot from the first
        ' call is kept.
        If mIsEditing = False Then
            ' save the state of the object in case someone
            ' calls CancelEdit
            SaveState()
            ' Indicate an edit is in progress
            mIsEditableDirty = False
        End If
    End Sub

    Public Overloads Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        ' Does nothing unless an edit is open.
        If mIsEditing = True Then
            ' This is true for any object, including ones built by the ID constructor, until its
            ' first EndEdit.
            If mIsEditableNew = True Then
                ' This is a new object; tell the collection to
                ' remove it
                OnRemoveMe(New EventArgs)
                ' Don't save the state back
                mIsEditing = False
            Else
                ' not a new object. Restore the state of the object
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs whether or not an edit is open, and after it CancelEdit can no longer remove the item.
    ''' </summary>
    Public Overloads Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        ' Once we call this the object state is
        ' committed and so we won't need to 
        ' revert back to the original state ever
        mIsEditing = False
        ' no longer a new object
        mIsEditableNew = False
        ' mIsEditing is cleared above, so OnPropertyChanged does not block this single "All"
        ' notification, which the collection turns into an ItemChanged for this row.
        If mIsEditableDirty = True Then
            onPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    ''' <summary>
    ''' Setting mIsEditing here is what opens the edit and starts blocking PropertyChanged.
    ''' </summary>
    Private Sub SaveState()
        ' Save the state of the object
        mIsEditing = True
        mPatientID = mvarPatientID
        mPatientTitle = mvarPatientTitle
        mPatientFirstName = mvarPatientFirstName
        mPatientLastName = mvarPatientLastName
        mPatientMI = mvarPatientMI
        mPatientDOB = mvarPatientDOB
        mPatientPregCode = mvarPatientPregCode
        mObsEDC = mvarObsEDC
        mObsEDCScan = mvarObsEDCScan
        mEDCWeeks = mvarEDCWeeks
        mEDCDays = mvarEDCDays
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub
    ''' <summary>
    ''' Fields are written directly, so no change events are raised while values revert; the edit is
    ''' also closed.
    ''' </summary>
    Private Sub RestoreState()
        ' Reset the state of the object back to the 
        ' values saved in saveState.
        mvarPatientID = mPatientID
        mvarPatientTitle = mPatientTitle
        mvarPatientFirstName = mPatientFirstName
        mvarPatientLastName = mPatientLastName
        mvarPatientMI = mPatientMI
        mvarPatientDOB = mPatientDOB
        mvarPatientPregCode = mPatientPregCode
        mvarObsEDC = mObsEDC
        mvarObsEDCScan = mObsEDCScan
        mvarIsDirty = mIsDirty
        mvarEDCWeeks = mEDCWeeks
        mvarEDCDays = mEDCDays
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
End Class
