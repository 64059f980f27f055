''' <summary>
''' Holds one coded problem on an encounter, either an ICPC code with a term code or a separate
''' medical code, and tracks changes to it for data binding. Each tracked setter stores a new value
''' only when it differs, sets both the persistence dirty flag and the per-edit dirty flag, then
''' raises its own event followed by PropertyChanged. BeginEdit snapshots the fields. CancelEdit
''' either raises RemoveMe for an item never committed by EndEdit or restores the snapshot, and
''' EndEdit broadcasts one PropertyChanged named All when anything changed. Display builds readable
''' text, and GetXML writes the item as a problemcodeitem element.
''' </summary>
Public Class EncICPCTerm
    Implements System.ComponentModel.IEditableObject, IComparable
    Private mvarID As Integer

    ''' <summary>
    ''' Element and attribute names for the XML form of an item. GetXML writes the problemcodeitem
    ''' names as literal text rather than through these constants, so renaming a constant here does
    ''' not change its output.
    ''' </summary>
    Public Const ICPCItemTag As String = "icpcitem"
    Public Const ICPCAttrType As String = "type"
    Public Const ICPCCodeAttr As String = "icpccode"
    Public Const ICPCTermCodeAttr As String = "termcode"

    Public Const ProblemCodeItem As String = "problemcodeitem"
    ''' <summary>
    ''' MedCodeAttr names the attribute that carries MedCode. ProblemCodeType names the attribute
    ''' whose value GetXML sets to docle or icpc.
    ''' </summary>
    Public Const MedCodeAttr As String = "problemcode"
    Public Const IsRFEAttr As String = "isrfe"
    Public Const ProblemCodeType As String = "problemcodetype"
    Public Const ApptIDAttr As String = "apptid"
    Public Const HistTypeAttr As String = "histtype"

    Private mvarEncounterID As Integer
    Private mvarICPCCODE As String
    Private mvarTERMCODE As String
    ''' <summary>
    ''' Written by the ICPCCODE6 setter and carried through the edit snapshot by SaveState and
    ''' RestoreState.
    ''' </summary>
    Private mvarICPCCODE6 As String
    Private mvarName As String
    Private mvarCodeType As HWSCommon.Enums.ICPCCodeType
    Private mvarIsDeleted As Boolean
    ''' <summary>
    ''' Starts True, so StrInactive is empty and Display shows no Inactive label until IsActive is
    ''' set to False.
    ''' </summary>
    Private mvarIsActive As Boolean = True
    Private mvarSeverity As HWSCommon.Enums.Severity
    Private mvarSide As HWSCommon.Enums.Side
    Private mvarDurationTime As Integer
    Private mvarDurationType As String

    ''' <summary>
    ''' Persistence dirty flag. The change-tracking setters set it, clearDirty clears it, and
    ''' EndEdit leaves it alone, so it stays set after an edit ends.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True. No setter changes it. Only clearNew clears it, and RestoreState can put back
    ''' the value that SaveState captured.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarAbsent As Boolean
    Private mvarMedCode As String
    Private mvarPatientID As Integer

    Private mvarAddToHist As Boolean
    ''' <summary>
    ''' Starts at -1. Like AddToHistory, this is a plain field: setting it marks nothing dirty,
    ''' raises no event and is not part of the edit snapshot.
    ''' </summary>
    Private mvarHistInsertedID As Integer = -1
    Private mvarIsRFE As Boolean = False
    Private mvarAppointmentID As System.Nullable(Of Integer)
    Private mvarHistoryType As MedicalHistoryType
    ''' <summary>
    ''' Per-edit-session change flag. BeginEdit and EndEdit both reset it, and EndEdit reads it
    ''' first to decide whether to broadcast.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Public Property HistInsertedID() As Integer
        Get
            Return mvarHistInsertedID
        End Get
        Set(ByVal Value As Integer)
            mvarHistInsertedID = Value
        End Set
    End Property

    Public Property AddToHistory() As Boolean
        Get
            Return mvarAddToHist
        End Get
        Set(ByVal Value As Boolean)
            mvarAddToHist = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' An equal value returns early, so assigning the current ID marks nothing dirty and
            ' raises no events. The integer, enum and Boolean setters below follow the same
            ' pattern.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                ' Raises IDChanged, then PropertyChanged for ID. The second event is held back
                ' while an edit is open.
                OnIDChanged(System.EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property EncounterID() As Integer
        Get
            Return mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If mvarEncounterID <> Value Then
                mvarEncounterID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEncounterIDChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property ICPCCODE() As String
        Get
            Return mvarICPCCODE
        End Get
        Set(ByVal Value As String)
            ' StrComp with Text comparison ignores case and treats Nothing like an empty string.
            ' Changing A01 to a01, or Nothing to an empty string, is therefore not a change, and
            ' the old value is kept. The other string setters behave the same way.
            If StrComp(mvarICPCCODE, Value, CompareMethod.Text) <> 0 Then
                mvarICPCCODE = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnICPCCODEChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property TERMCODE() As String
        Get
            Return mvarTERMCODE
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTERMCODE, Value, CompareMethod.Text) <> 0 Then
                mvarTERMCODE = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTERMCODEChanged(System.EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property ICPCCODE6() As String
        Get
            ' The getter joins the two codes. For example, ICPCCODE A01 and TERMCODE 002 give
            ' A01002, and a Nothing part adds nothing to the result.
            Return ICPCCODE + TERMCODE
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarICPCCODE6, Value, CompareMethod.Text) <> 0 Then
                mvarICPCCODE6 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnICPCCODE6Changed(System.EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            ' The comparison ignores case against the stored upper-case text, so setting Cough
            ' after COUGH is not a change. A real change is stored upper-cased: Sore throat
            ' becomes SORE THROAT, which keeps Display and CompareTo working in capitals.
            If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
                mvarName = UCase(Value)
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property CodeType() As HWSCommon.Enums.ICPCCodeType
        Get
            Return mvarCodeType
        End Get
        Set(ByVal Value As HWSCommon.Enums.ICPCCodeType)
            If mvarCodeType <> Value Then
                mvarCodeType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCodeTypeChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsDeleted <> Value Then
                mvarIsDeleted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsDeletedChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            Return mvarIsActive
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsActive <> Value Then
                mvarIsActive = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsActiveChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property Severity() As HWSCommon.Enums.Severity
        Get
            Return mvarSeverity
        End Get
        Set(ByVal Value As HWSCommon.Enums.Severity)
            If mvarSeverity <> Value Then
                mvarSeverity = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSeverityChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property Side() As HWSCommon.Enums.Side
        Get
            Return mvarSide
        End Get
        Set(ByVal Value As HWSCommon.Enums.Side)
            If mvarSide <> Value Then
                mvarSide = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSideChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property DurationTime() As Integer
        Get
            Return mvarDurationTime
        End Get
        Set(ByVal Value As Integer)
            If mvarDurationTime <> Value Then
                mvarDurationTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDurationTimeChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property DurationType() As String
        Get
            Return mvarDurationType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDurationType, Value, CompareMethod.Text) <> 0 Then
                mvarDurationType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDurationTypeChanged(System.EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property IsRFE() As Boolean
        Get
            Return mvarIsRFE
        End Get
        Set(ByVal value As Boolean)
            If value <> mvarIsRFE Then
                mvarIsRFE = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsRFEChanged(System.EventArgs.Empty)

            End If

        End Set
    End Property

#Region "Non-Persistent Props"

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get

    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public Property Absent() As Boolean
        Get
            Return mvarAbsent
        End Get
        Set(ByVal Value As Boolean)
            ' This setter has no equality check. Every assignment, even of the current value,
            ' marks both dirty flags and raises AbsentChanged and PropertyChanged.
            mvarAbsent = Value
            mvarIsDirty = True
            mIsEditableDirty = True

            OnAbsentChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property MedCode() As String
        Get
            Return mvarMedCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMedCode, Value, CompareMethod.Text) <> 0 Then
                mvarMedCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMedCodeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(System.EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property AppointmentID() As System.Nullable(Of Integer)
        Get
            Return mvarAppointmentID
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            ' Compares through GetValueOrDefault, so Nothing and 0 count as equal. Assigning 0
            ' while no appointment is held keeps Nothing, and assigning Nothing over 0 keeps 0.
            ' This setter and HistoryType raise no change events.
            If Value.GetValueOrDefault() <> mvarAppointmentID.GetValueOrDefault Then
                mvarAppointmentID = Value
                mvarIsDirty = True
                mIsEditableDirty = True

            End If
        End Set
    End Property

    Public Property HistoryType() As MedicalHistoryType
        Get
            Return mvarHistoryType
        End Get
        Set(ByVal Value As MedicalHistoryType)
            If Value <> mvarHistoryType Then
                mvarHistoryType = Value
                mvarIsDirty = True
                mIsEditableDirty = True

            End If
        End Set
    End Property
#End Region
#Region "CODE BLOCK - INotifyPropertyChanged"

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler

    ''' <summary>
    ''' CancelEdit raises this for an item whose first edit was never ended, so a listener holding
    ''' the item can take it out.
    ''' </summary>
    Public Event RemoveMe As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' While an edit is open, only this general event is suppressed. The specific change events
        ' still fire, and EndEdit later sends one PropertyChanged named All if anything changed.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event IDChanged As EventHandler
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Public Event EncounterIDChanged As EventHandler
    Protected Sub OnEncounterIDChanged(ByVal e As System.EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub

    Public Event ICPCCODEChanged As EventHandler
    Protected Sub OnICPCCODEChanged(ByVal e As System.EventArgs)
        RaiseEvent ICPCCODEChanged(Me, e)
        OnPropertyChangedMethod("ICPCCODE")
    End Sub

    Public Event TERMCODEChanged As EventHandler
    Protected Sub OnTERMCODEChanged(ByVal e As System.EventArgs)
        RaiseEvent TERMCODEChanged(Me, e)
        OnPropertyChangedMethod("TERMCODE")
    End Sub

    Public Event ICPCCODE6Changed As EventHandler
    Protected Sub OnICPCCODE6Changed(ByVal e As System.EventArgs)
        RaiseEvent ICPCCODE6Changed(Me, e)
        OnPropertyChangedMethod("ICPCCODE6")
    End Sub

    Public Event NameChanged As EventHandler
    Protected Sub OnNameChanged(ByVal e As System.EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Public Event CodeTypeChanged As EventHandler
    Protected Sub OnCodeTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent CodeTypeChanged(Me, e)
        OnPropertyChangedMethod("CodeType")
    End Sub

    Public Event IsDeletedChanged As EventHandler
    Protected Sub OnIsDeletedChanged(ByVal e As System.EventArgs)
        RaiseEvent IsDeletedChanged(Me, e)
        OnPropertyChangedMethod("IsDeleted")
    End Sub

    Public Event IsActiveChanged As EventHandler
    Protected Sub OnIsActiveChanged(ByVal e As System.EventArgs)
        RaiseEvent IsActiveChanged(Me, e)
        OnPropertyChangedMethod("IsActive")
    End Sub

    Public Event SeverityChanged As EventHandler
    Protected Sub OnSeverityChanged(ByVal e As System.EventArgs)
        RaiseEvent SeverityChanged(Me, e)
        OnPropertyChangedMethod("Severity")
    End Sub

    Public Event SideChanged As EventHandler
    Protected Sub OnSideChanged(ByVal e As System.EventArgs)
        RaiseEvent SideChanged(Me, e)
        OnPropertyChangedMethod("Side")
    End Sub

    Public Event DurationTimeChanged As EventHandler
    Protected Sub OnDurationTimeChanged(ByVal e As System.EventArgs)
        RaiseEvent DurationTimeChanged(Me, e)
        OnPropertyChangedMethod("DurationTime")
    End Sub

    Public Event DurationTypeChanged As EventHandler
    Protected Sub OnDurationTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent DurationTypeChanged(Me, e)
        OnPropertyChangedMethod("DurationType")
    End Sub

    Public Event AbsentChanged As EventHandler
    Protected Sub OnAbsentChanged(ByVal e As System.EventArgs)
        RaiseEvent AbsentChanged(Me, e)
        OnPropertyChangedMethod("Absent")
    End Sub

    Public Event MedCodeChanged As EventHandler
    Protected Sub OnMedCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent MedCodeChanged(Me, e)
        OnPropertyChangedMethod("MedCode")
    End Sub

    Public Event PatientIDChanged As EventHandler
    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Public Event IsRFEChanged As EventHandler
    Protected Sub OnIsRFEChanged(ByVal e As System.EventArgs)
        RaiseEvent IsRFEChanged(Me, e)
        OnPropertyChangedMethod("IsRFE")
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can reset the flag. Setters made during an open
    ''' edit set it again, and a CancelEdit restores the value captured at BeginEdit.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can clear IsNew.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#End Region

#Region "Editable Object"

    ''' <summary>
    ''' mIsEditing marks an open edit session and gates PropertyChanged. mIsEditableNew stays True
    ''' until the first EndEdit, which lets CancelEdit treat an uncommitted item as one to remove.
    ''' </summary>
    Private mIsEditing As Boolean = False
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Do not let nested calls into BeginEdit screw things up
        If mIsEditing Then
            Return
        End If

        ' SaveState also sets mIsEditing, so a second BeginEdit before EndEdit or CancelEdit
        ' returns early and keeps the first snapshot.
        SaveState()
        ' Start tracking state for us and everyone else
        mIsEditableDirty = False
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit

        ' Without an open edit, CancelEdit does nothing.
        If mIsEditing Then
            ' Cancel object's new-ness (which is to be removed completely)
            If mIsEditableNew Then

                'Remove me from my collection
                OnRemoveMe(New System.EventArgs)

                ' Stop tracking state
                mIsEditing = False
            Else
                ' Fields are written back directly, so no change events or PropertyChanged fire
                ' for the reverted values. RestoreState also ends the edit session.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Stop tracking state
        mIsEditing = False
        ' After the first EndEdit the item is no longer new to the edit logic, so later cancels
        ' restore the snapshot instead of raising RemoveMe.
        mIsEditableNew = False

        ' Send a BroadcastPropertyChanged event iff the object has changed
        If mIsEditableDirty Then

            ' mIsEditing was cleared just above, so this call reaches listeners. The single notice
            ' named All stands for every property changed during the edit.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If

        'Reset state
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Snapshot copies of the working fields, filled by SaveState and read back by RestoreState.
    ''' AddToHistory and HistInsertedID have no copy here, so a cancelled edit leaves them as last
    ''' set.
    ''' </summary>
    Private mID As Integer
    Private mEncounterID As Integer
    Private mICPCCODE As String
    Private mTERMCODE As String
    Private mICPCCODE6 As String
    Private mName As String
    Private mCodeType As HWSCommon.Enums.ICPCCodeType
    Private mIsDeleted As Boolean
    Private mIsActive As Boolean
    Private mSeverity As HWSCommon.Enums.Severity
    Private mSide As HWSCommon.Enums.Side
    Private mDurationTime As Integer
    Private mDurationType As String

    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mAbsent As Boolean
    Private mMedCode As String
    Private mPatientID As Integer
    Private mIsRFE As Boolean = False
    Private mAppointmentID As System.Nullable(Of Integer)
    Private mHistoryType As MedicalHistoryType

    ' Stores object state when editing
    Private Sub SaveState()
        mIsEditing = True

        mID = mvarID
        mEncounterID = mvarEncounterID
        mICPCCODE = mvarICPCCODE
        mTERMCODE = mvarTERMCODE
        mICPCCODE6 = mvarICPCCODE6
        mName = mvarName
        mCodeType = mvarCodeType
        mIsDeleted = mvarIsDeleted
        mIsActive = mvarIsActive
        mSeverity = mvarSeverity
        mSide = mvarSide
        mDurationTime = mvarDurationTime
        mDurationType = mvarDurationType
        mAbsent = mvarAbsent
        mMedCode = mvarMedCode
        mPatientID = mvarPatientID
        mIsRFE = mvarIsRFE
        mAppointmentID = mvarAppointmentID
        mHistoryType = mvarHistoryType

        ' The dirty and new flags are captured too, so a cancel also undoes any dirty marking that
        ' setters made during the edit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarICPCCODE = mICPCCODE
        mvarTERMCODE = mTERMCODE
        mvarICPCCODE6 = mICPCCODE6
        mvarName = mName
        mvarCodeType = mCodeType
        mvarIsDeleted = mIsDeleted
        mvarIsActive = mIsActive
        mvarSeverity = mSeverity
        mvarSide = mSide
        mvarDurationTime = mDurationTime
        mvarDurationType = mDurationType
        mvarIsDirty = mIsDirty
        mvarAbsent = mAbsent
        mvarMedCode = mMedCode
        mvarPatientID = mPatientID
        mvarIsRFE = mIsRFE
        mvarAppointmentID = mAppointmentID
        mvarHistoryType = mHistoryType

        mvarIsNew = mIsNew

        ' Stop tracking state
        mIsEditing = False
    End Sub
#End Region

    Public ReadOnly Property StrCodeType() As String
        Get
            ' Maps CodeType to a label, and CODETYPE_UNDEFINED gives an empty string.
            Select Case CodeType
                Case HWSCommon.Enums.ICPCCodeType.CODETYPE_UNDEFINED
                    Return ""
                Case HWSCommon.Enums.ICPCCodeType.CODETYPE_DIAGNOSTIC
                    Return "Diagnostic"
                Case HWSCommon.Enums.ICPCCodeType.CODETYPE_PROCEDURE
                    Return "Procedure"
                Case HWSCommon.Enums.ICPCCodeType.CODETYPE_TESTS
                    Return "Tests"
            End Select
        End Get
    End Property

    Public ReadOnly Property StrSide() As String
        Get
            ' A value outside the four listed cases falls to the final return and gives an empty
            ' string, as in StrSeverity.
            Select Case Side
                Case HWSCommon.Enums.Side.SIDE_UNDEFINED
                    Return ""
                Case HWSCommon.Enums.Side.SIDE_LEFT
                    Return "Left"
                Case HWSCommon.Enums.Side.SIDE_RIGHT
                    Return "Right"
                Case HWSCommon.Enums.Side.SIDE_BILAT
                    Return "Bilateral"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property StrSeverity() As String
        Get
            Select Case Severity
                Case HWSCommon.Enums.Severity.SEVERITY_UNDEFINED
                    Return ""
                Case HWSCommon.Enums.Severity.SEVERITY_MILD
                    Return "Mild"
                Case HWSCommon.Enums.Severity.SEVERITY_MODERATE
                    Return "Moderate"
                Case HWSCommon.Enums.Severity.SEVERITY_SEVERE
                    Return "Severe"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property StrInactive() As String
        Get
            ' Display uses this label to add Inactive only for items whose IsActive is False.
            If Not IsActive Then
                Return "Inactive"
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property StrDurationTime() As String
        Get
            ' -1 marks no duration and yields Nothing. Any other value is converted as it stands,
            ' so 14 gives 14 and 0 gives 0.
            If DurationTime = -1 Then
                Return Nothing
            Else
                Return CStr(DurationTime)
            End If
        End Get
    End Property

    Public ReadOnly Property Display() As String
        Get
            ' Each non-empty label is appended in a fixed order: side, severity, then inactive.
            ' For example, COUGH with SIDE_LEFT, SEVERITY_MILD and IsActive False gives COUGH
            ' (Left) (Mild) (Inactive). An undefined side or severity adds nothing.
            Dim strReturn As String = Name
            If StrSide <> "" Then
                strReturn &= " (" & StrSide & ")"
            End If
            If StrSeverity <> "" Then
                strReturn &= " (" & StrSeverity & ")"
            End If
            If StrInactive <> "" Then
                strReturn &= " (" & StrInactive & ")"
            End If
            Return strReturn
        End Get
    End Property

    Public Function GetXML() As String
        ' Trim turns Nothing into an empty string, so a missing or blank MedCode takes the icpc
        ' branch. The docle branch writes MedCode as problemcode, and the icpc branch writes
        ' icpccode and termcode instead.
        If Trim(MedCode) <> "" Then
            ' CStr on CodeType writes the enum's numeric value. A missing appointment is written
            ' as 0 through GetValueOrDefault, isrfe is written as True or False, and the element
            ' text is the Display string.
            Return "<problemcodeitem problemcodetype=""docle"" type=""" & CStr(CodeType) & """ problemcode=""" & cleanForXML(MedCode) & """ apptid=""" & cleanForXML(CStr(AppointmentID.GetValueOrDefault)) & """ histtype=""" & cleanForXML(CStr(HistoryType)) & """ isrfe=""" & cleanForXML(IsRFE.ToString) & """>" & cleanForXML(Display) & "</problemcodeitem>"
        Else
            Return "<problemcodeitem problemcodetype=""icpc"" type=""" & CStr(CodeType) & """ icpccode=""" & ICPCCODE & """ termcode=""" & TERMCODE & """ apptid=""" & cleanForXML(CStr(AppointmentID.GetValueOrDefault)) & """ histtype=""" & cleanForXML(CStr(HistoryType)) & """ isrfe=""" & cleanForXML(IsRFE.ToString) & """>" & cleanForXML(Display) & "</problemcodeitem>"
        End If
    End Function

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' CType throws InvalidCastException for an argument of any other type. A Nothing argument
        ' converts to Nothing and then fails when icpc.Display is read.
        Dim icpc As EncICPCTerm = CType(obj, EncICPCTerm)

        ' Orders by trimmed, upper-cased Display, so items sort by name first and then by their
        ' bracketed labels. For example, COUGH sorts before COUGH (Left) because it is a shorter
        ' prefix.
        Return UCase(Trim(Display)).CompareTo(UCase(Trim(icpc.Display)))
    End Function
End Class
