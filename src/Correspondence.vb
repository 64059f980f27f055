''' <summary>
''' Keeps one patient correspondence or document record in memory, with change tracking and
''' IEditableObject rollback. Most setters compare the new value with the stored one, store it, set
''' the record and edit-session dirty flags, and fire the property's own event and then
''' PropertyChanged, which is held back while an edit is open. BeginEdit copies the live fields into
''' memento fields through SaveState. CancelEdit raises RemoveMe for an object that has never
''' completed an edit, and otherwise copies the snapshot back through RestoreState. EndEdit closes
''' the session and sends one "All" notification if anything changed.
''' </summary>
Public Class Correspondence
    Implements ComponentModel.IEditableObject


#Region " Private variables"
    'Local copy of data
    Private mvarID As Integer = -1
    ''' <summary>
    ''' PatientID starts at -1, and HasPatient treats any value of zero or below as no patient, so a
    ''' fresh object groups under "No Patient".
    ''' </summary>
    Private mvarPatientID As Integer = -1
    Private mvarStaffId As Integer = -1
    Private mvarCorrespondenceType As String
    Private mvarSubject As String
    Private mvarData As String
    Private mvarDate As Date
    Private mvarcode As String
    Private mvarisLetter As String = ""
    Private mvarFilePath As String
    Private mvarDocumentType As String
    Private mvarDocumentHash As String
    Private mvarPatientLastName As String
    Private mvarPatientFirstName As String
    Private mvarPatientMName As String
    Private mvarPatientTitle As String
    Private mvarSeenDate As Date
    Private mvarSeenTime As Date
    Private mvarSeenByStaffID As Integer
    Private mvarSeenByStaffCode As String
    ''' <summary>
    ''' Backing field for IsSent; the edit snapshot keeps it as text in mIsIn and converts it back
    ''' with CBool on restore.
    ''' </summary>
    Private mvarIsIn As Boolean
    Private mvarDocumentStatus As String
    Private mvarSeenByStaffKey As String
    ''' <summary>
    ''' Written only through SetDBPatientID, which sets no dirty flag; it is separate from PatientID
    ''' and is not part of the edit snapshot.
    ''' </summary>
    Private mvarDBPatientID As Integer = -1
    ''' <summary>
    ''' PatientNumber is outside the edit snapshot, so CancelEdit does not undo changes to it.
    ''' </summary>
    Private mvarPatientNumber As Integer = -1
    Private _docCode As String
    Private _docid As Integer
    ''' <summary>
    ''' Set by the DocumentStatus setter on certain status transitions and cleared only by
    ''' clearDirty; the edit snapshot neither saves nor restores it.
    ''' </summary>
    Private mvarSeenDirty As Boolean = False
    Private mvarDT_DR_NAME As String
    Private mvarDT_Settings As String
    Private mvarDT_Spec As String
    Private mvarPCEHRDocID As String
    Private mvarPCEHRRepoID As String
    Private mvarPCEHRDocStatus As String
    Private mvarAppointmentID As Nullable(Of Integer)
    Private mvarEmailMessageCtrlID As String
    Private mvarEmailSentTo As String
    Private mvarEmailStatus As String
    Private mvarDocumentDate As Date

#End Region


#Region "Memento variables"
    ''' <summary>
    ''' Snapshot copies of the live fields, written by SaveState when an edit begins and copied back
    ''' by RestoreState on cancel; nothing else reads them.
    ''' </summary>
    Private mID As Integer = -1
    Private mPatientID As Integer = -1
    Private mStaffId As Integer = -1
    Private mCorrespondenceType As String
    Private mSubject As String
    Private mDate As Date
    Private mData As String
    Private mcode As String
    Private misLetter As String = ""
    ''' <summary>
    ''' Holds the record dirty flag as it was at edit start, so a cancelled edit also restores
    ''' whether the record was dirty before the edit.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mFilePath As String
    Private mDocumentType As String
    Private mDocumentHash As String
    Private mDT_DR_NAME As String
    Private mDT_Settings As String
    Private mDT_Spec As String
    ''' <summary>
    ''' Although it sits among the snapshot fields, this is the live value behind Active; mActive on
    ''' the next line is its snapshot.
    ''' </summary>
    Private mvarActive As Boolean = False
    Private mActive As Boolean = False
    Private mDocumentDate As Date
    Private mPatientLastName As String
    Private mPatientFirstName As String
    Private mPatientMName As String
    Private mPatientTitle As String
    Private mSeenDate As Date
    Private mSeenTime As Date
    Private mSeenByStaffID As Integer
    Private mSeenByStaffCode As String
    Private mDocumentStatus As String
    Private mSeenByStaffKey As String
    ''' <summary>
    ''' Stored as text because SaveState converts the Boolean with CStr, so True becomes "True", and
    ''' RestoreState turns it back with CBool.
    ''' </summary>
    Private mIsIn As String
    Private mdocCode As String
    Private mdocid As Integer
    Private mPCEHRDocID As String
    Private mPCEHRRepoID As String
    Private mPCEHRDocStatus As String
    Private mAppointmentID As Nullable(Of Integer)
    Private mEmailMessageCtrlID As String
    Private mEmailSentTo As String
    Private mEmailStatus As String
#End Region

    ''' <summary>
    ''' Plain flag outside dirty tracking, change events and the edit snapshot.
    ''' </summary>
    Private mFilter As Boolean

    Public Property Filter As Boolean
        Get
            Return mFilter
        End Get
        Set(value As Boolean)
            mFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-property that, like Filter, is not tracked, snapshotted or restored.
    ''' </summary>
    Public Property PathResult As HL7RequestDBObject

    Private _mvarIsDirty As Boolean = False

    ''' <summary>
    ''' Record-level dirty flag read by IsDirty; setters raise it, clearDirty resets it, and
    ''' RestoreState puts back the value saved at BeginEdit.
    ''' </summary>
    Private Property mvarIsDirty As Boolean
        Get
            Return _mvarIsDirty
        End Get
        Set(value As Boolean)
            _mvarIsDirty = value
        End Set
    End Property


    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' VB string comparison treats Nothing as equal to "", so a doctor code that was never assigned
    ''' also yields False.
    ''' </summary>
    Public ReadOnly Property HasDoctor() As Boolean
        Get
            Return Me.DoctorCode <> ""
        End Get
    End Property
    ''' <summary>
    ''' True only for positive IDs; the default -1 and zero both count as no patient.
    ''' </summary>
    Public ReadOnly Property HasPatient() As Boolean
        Get
            Return Me.PatientID > 0
        End Get
    End Property
    ''' <summary>
    ''' The patient is checked before the doctor, so a record with PatientID -1 and DoctorCode "ABC"
    ''' groups under "No Patient"; only a record with both shows its doctor code.
    ''' </summary>
    Public ReadOnly Property GroupHeader() As String
        Get
            If Me.HasPatient = False Then
                Return "No Patient"
            End If

            If Me.HasDoctor = False Then
                Return "No Doctor"
            End If

            Return Me.DoctorCode
        End Get
    End Property

    ''' <summary>
    ''' DoctorID marks the record dirty on change but raises no event and does not set the
    ''' edit-session flag, so a change made only here does not trigger the "All" notification in
    ''' EndEdit.
    ''' </summary>
    Public Property DoctorID() As Integer
        Get
            Return _docid
        End Get
        Set(ByVal value As Integer)
            If _docid <> value Then
                _docid = value
                Me.mvarIsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' StrComp is called here without a CompareMethod, so the check follows the file's Option
    ''' Compare setting rather than the case-insensitive comparison used by most string setters.
    ''' This setter also leaves the edit-session flag untouched.
    ''' </summary>
    Public Property DoctorCode() As String
        Get
            Return _docCode
        End Get
        Set(ByVal Value As String)
            If (StrComp(_docCode, Value) <> 0) Then
                _docCode = Value
                Me.mvarIsDirty = True
                OnDoctorCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The comparison is case-insensitive, as in every setter that passes CompareMethod.Text:
    ''' changing "smith" to "Smith" counts as no change, so the stored text keeps its old case and
    ''' no event fires.
    ''' </summary>
    Public Property DT_DR_NAME As String
        Get
            Return mvarDT_DR_NAME
        End Get
        Set(value As String)
            If (StrComp(mvarDT_DR_NAME, value, CompareMethod.Text) <> 0) Then
                mvarDT_DR_NAME = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                OnDT_DR_NAMEChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the comma-separated text parsed by SettingSize and SettinsMargin; changing it
    ''' changes both derived values, yet only DT_SettingsChanged and PropertyChanged for
    ''' "DT_Settings" are raised.
    ''' </summary>
    Public Property DT_Settings As String
        Get
            Return mvarDT_Settings
        End Get
        Set(value As String)
            If (StrComp(mvarDT_Settings, value, CompareMethod.Text) <> 0) Then
                mvarDT_Settings = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                OnDT_SettingsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DT_Spec As String
        Get
            Return mvarDT_Spec
        End Get
        Set(value As String)
            If (StrComp(mvarDT_Spec, value, CompareMethod.Text) <> 0) Then
                mvarDT_Spec = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                OnDT_SpecChanged(EventArgs.Empty)
            End If
        End Set
    End Property

#Region " Constructors"

    ''' <summary>
    ''' Constructing with an ID marks the object as existing (IsNew False) and records the ID
    ''' without marking it dirty or raising IDChanged.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        mvarID = id
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' The parameterless form leaves ID at -1 and IsNew True.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

    Public Property Active() As Boolean
        Get
            Return mvarActive

        End Get
        Set(ByVal value As Boolean)
            If (mvarActive <> value) Then
                mvarActive = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActiveChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only from outside; after construction the ID changes only through setId.
    ''' </summary>
    Public ReadOnly Property ID() As Integer

        Get
            Return mvarID

        End Get
    End Property

    Public ReadOnly Property IsNew() As Boolean

        Get
            Return mvarIsNew

        End Get
    End Property

    ''' <summary>
    ''' Reflects only the record-level flag; the edit-session flag used by EndEdit and the flag
    ''' exposed by IsSeenDirty are separate.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean

        Get
            Return Me.mvarIsDirty

        End Get
    End Property

    Public Property FilePath() As String

        Get
            Return mvarFilePath

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarFilePath, Value, CompareMethod.Text) <> 0) Then
                mvarFilePath = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnFilePathChanged(EventArgs.Empty)
            End If

        End Set
    End Property
    Public Property DocumentType() As String

        Get
            Return mvarDocumentType

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarDocumentType, Value, CompareMethod.Text) <> 0) Then
                mvarDocumentType = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnDocumentTypeChanged(EventArgs.Empty)
            End If

        End Set
    End Property
    Public Property DocumentHash() As String

        Get
            Return mvarDocumentHash

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarDocumentHash, Value, CompareMethod.Text) <> 0) Then
                mvarDocumentHash = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnDocumentHashChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Resets the record and seen flags but not the edit-session flag or IsNew; clearNew handles
    ''' IsNew separately.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
        Me.mvarSeenDirty = False
    End Sub
    ''' <summary>
    ''' The only way to set IsNew to False after construction; no dirty flag or event is touched.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
    ''' <summary>
    ''' Unlike the constructor, this path marks the record dirty and raises IDChanged and
    ''' PropertyChanged "ID"; it leaves IsNew unchanged.
    ''' </summary>
    Friend Sub setId(ByVal id As Integer)
        If (Me.ID <> id) Then
            mvarID = id
            Me.mvarIsDirty = True
            mIsEditableDirty = True
            OnIDChanged(EventArgs.Empty)
        End If
    End Sub
    Public Property PatientID() As Integer
        Get
            Return mvarPatientID

        End Get
        Set(ByVal Value As Integer)
            ' Compares through the PatientID getter, which reads the same field, so assigning the
            ' current value leaves flags and events untouched.
            If (PatientID <> Value) Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPatientIDChanged(New EventArgs)
            End If

        End Set
    End Property

    Public Property CorrespondenceType() As String

        Get
            Return mvarCorrespondenceType

        End Get
        Set(ByVal Value As String)
            If (StrComp(Me.CorrespondenceType, Value, CompareMethod.Text) <> 0) Then
                mvarCorrespondenceType = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnCorrespondenceTypeChanged(New EventArgs)
            End If

        End Set
    End Property
    ''' <summary>
    ''' Compares the upper-cased type, so "file", "File" and "LETTER" all map to "Document"; any
    ''' other value, including an empty string, maps to "Correspondence".
    ''' </summary>
    Public ReadOnly Property CorrType() As String

        Get
            Select Case UCase(Me.CorrespondenceType)
                Case "FILE", "LETTER"
                    Return "Document"
                Case Else
                    Return "Correspondence"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same test as CorrType: a "FILE" or "LETTER" record returns its DocumentType, e.g.
    ''' "Letter" with DocumentType "Referral" gives "Referral"; other records return the
    ''' correspondence type itself.
    ''' </summary>
    Public ReadOnly Property CorrDocType() As String

        Get

            Select Case UCase(Me.CorrespondenceType)
                Case "FILE", "LETTER"
                    Return DocumentType
                Case Else
                    Return Me.CorrespondenceType
            End Select
        End Get
    End Property
    Public Property CorrIsLetter() As String

        Get
            Return mvarisLetter

        End Get
        Set(ByVal Value As String)
            ' Uses the "<>" operator, which treats Nothing and "" as equal and follows Option
            ' Compare, unlike the StrComp text comparison in neighbouring setters.
            If (Value <> Me.CorrIsLetter) Then


                mvarisLetter = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnCorrIsLetterChanged(New EventArgs)
            End If

        End Set
    End Property
    Public Property Data() As String

        Get
            Return mvarData

        End Get
        Set(ByVal Value As String)
            If (StrComp(Me.Data, Value, CompareMethod.Text) <> 0) Then


                mvarData = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnDataChanged(New EventArgs)
            End If

        End Set
    End Property
    Public Property StaffID() As Integer
        Get
            Return mvarStaffId

        End Get
        Set(ByVal Value As Integer)
            If (mvarStaffId <> Value) Then
                mvarStaffId = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffIDChanged(EventArgs.Empty)
            End If

        End Set
    End Property
    Public Property SavedByCode() As String

        Get
            Return mvarcode

        End Get
        Set(ByVal Value As String)
            If (StrComp(Me.SavedByCode, Value, CompareMethod.Text) <> 0) Then


                mvarcode = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSavedByCodeChanged(New EventArgs)
            End If

        End Set
    End Property
    Public Property Subject() As String

        Get
            Return mvarSubject

        End Get
        Set(ByVal Value As String)
            If (StrComp(Me.Subject, Value, CompareMethod.Text) <> 0) Then

                mvarSubject = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSubjectChanged(New EventArgs)
            End If

        End Set
    End Property

    ''' <summary>
    ''' No equality check: every assignment, even of the same date, marks the record and the edit
    ''' session dirty and raises CorrDateChanged and PropertyChanged.
    ''' </summary>
    Public Property CorrDate() As Date

        Get
            Return mvarDate

        End Get
        Set(ByVal Value As Date)
            mvarDate = Value
            Me.mvarIsDirty = True
            mIsEditableDirty = True
            Me.OnCorrDateChanged(EventArgs.Empty)
        End Set
    End Property
    ''' <summary>
    ''' As with CorrDate, assigning an identical date still counts as a change.
    ''' </summary>
    Public Property DocumentDate() As Date

        Get
            Return mvarDocumentDate

        End Get
        Set(ByVal Value As Date)
            mvarDocumentDate = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnDocumentDateChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property PatientLastName() As String

        Get
            Return mvarPatientLastName

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarPatientLastName, Value, CompareMethod.Text) <> 0) Then
                mvarPatientLastName = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPatientLastNameChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property PatientFirstName() As String

        Get
            Return mvarPatientFirstName

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarPatientFirstName, Value, CompareMethod.Text) <> 0) Then
                mvarPatientFirstName = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPatientFirstNameChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property PatientMName() As String

        Get
            Return mvarPatientMName

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarPatientMName, Value, CompareMethod.Text) <> 0) Then
                mvarPatientMName = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPatientMNameChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property PatientTitle() As String

        Get
            Return mvarPatientTitle

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarPatientTitle, Value, CompareMethod.Text) <> 0) Then
                mvarPatientTitle = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPatientTitleChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    ''' <summary>
    ''' CmpDateSame decides equality; the value is replaced and events fire only when it returns
    ''' False.
    ''' </summary>
    Public Property SeenDate() As Date

        Get
            Return mvarSeenDate

        End Get
        Set(ByVal Value As Date)
            If Not (CmpDateSame(mvarSeenDate, Value)) Then
                mvarSeenDate = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSeenDateChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only TimeOfDay is compared, so assigning 10:30 on a different day than the stored 10:30 is
    ''' ignored and the stored date part is kept; a different time replaces the whole Date value.
    ''' </summary>
    Public Property SeenTime() As Date

        Get
            Return mvarSeenTime

        End Get
        Set(ByVal Value As Date)
            If (Not mvarSeenTime.TimeOfDay.Equals(Value.TimeOfDay)) Then
                mvarSeenTime = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSeenTimeChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property SeenByStaffID() As Integer

        Get
            Return mvarSeenByStaffID

        End Get
        Set(ByVal Value As Integer)
            If mvarSeenByStaffID <> Value Then
                mvarSeenByStaffID = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSeenByStaffIDChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property SeenByStaffCode() As String

        Get
            Return mvarSeenByStaffCode

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarSeenByStaffCode, Value, CompareMethod.Text) <> 0) Then
                mvarSeenByStaffCode = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSeenByStaffCodeChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Backed by mvarIsIn and raises IsInChanged; PropertyChanged listeners receive the name "IsIn"
    ''' for this property.
    ''' </summary>
    Public Property IsSent() As Boolean

        Get
            Return mvarIsIn

        End Get
        Set(ByVal Value As Boolean)
            If (mvarIsIn <> Value) Then
                mvarIsIn = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnIsIn(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property SeenByStaffKey() As String

        Get
            Return mvarSeenByStaffKey

        End Get
        Set(ByVal Value As String)
            If (StrComp(mvarSeenByStaffKey, Value, CompareMethod.Text) <> 0) Then
                mvarSeenByStaffKey = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSeenByStaffKeyChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property DocumentStatus() As String

        Get
            Return mvarDocumentStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDocumentStatus, Value, CompareMethod.Text) <> 0 Then
                ' The seen flag is set unless the old status is "0" or the new status is "1". For
                ' example, "1" to "2" sets it, while "0" to "2" and "2" to "1" do not. The test
                ' runs before the field is overwritten, so it sees the old value.
                If mvarDocumentStatus <> "0" AndAlso Value <> "1" Then
                    Me.mvarSeenDirty = True
                End If
                mvarDocumentStatus = Value
                Me.mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnDocumentStatusChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    ''' <summary>
    ''' A status of "2", ignoring surrounding spaces, reads as seen. Writing True stores "2" and
    ''' False stores "1", both through DocumentStatus, so its seen-flag rule and events apply: True
    ''' from status "1" sets IsSeenDirty, while False from "2" does not.
    ''' </summary>
    Public Property DocumentIsSeen() As Boolean

        Get

            Return Trim(DocumentStatus) = "2"

        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.DocumentStatus = "2"
            Else
                Me.DocumentStatus = "1"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets only the edit-session flag: no event is raised, IsDirty is unchanged, and the value is
    ''' not in the snapshot.
    ''' </summary>
    Public Property PatientNumber() As Integer
        Get
            Return mvarPatientNumber
        End Get
        Set(ByVal Value As Integer)
            If (Value <> mvarPatientNumber) Then
                mvarPatientNumber = Value
                mIsEditableDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The PCEHR properties set only the record dirty flag; they raise no events and leave the
    ''' edit-session flag alone, though the snapshot saves and restores them.
    ''' </summary>
    Public Property PCEHRDocID As String
        Get
            Return mvarPCEHRDocID
        End Get
        Set(value As String)
            If (StrComp(mvarPCEHRDocID, value, CompareMethod.Text) <> 0) Then
                mvarPCEHRDocID = value
                Me.mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PCEHRRepoID As String
        Get
            Return mvarPCEHRRepoID
        End Get
        Set(value As String)
            If (StrComp(mvarPCEHRRepoID, value, CompareMethod.Text) <> 0) Then
                mvarPCEHRRepoID = value
                Me.mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PCEHRDocStatus As String
        Get
            Return mvarPCEHRDocStatus
        End Get
        Set(value As String)
            If (StrComp(mvarPCEHRDocStatus, value, CompareMethod.Text) <> 0) Then
                mvarPCEHRDocStatus = value
                Me.mvarIsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares with GetValueOrDefault, so Nothing and 0 count as equal: changing Nothing to 0, or
    ''' 0 to Nothing, is ignored and the stored value stays as it was.
    ''' </summary>
    Public Property AppointmentID As Nullable(Of Integer)
        Get
            Return mvarAppointmentID
        End Get
        Set(value As Nullable(Of Integer))
            If (value.GetValueOrDefault() <> mvarAppointmentID.GetValueOrDefault()) Then
                mvarAppointmentID = value
                Me.mvarIsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The e-mail properties store values with no comparison, dirty flags or events, but SaveState
    ''' and RestoreState still include them.
    ''' </summary>
    Public Property EmailMessageCtrlID As String
        Get
            Return mvarEmailMessageCtrlID
        End Get
        Set(value As String)
            mvarEmailMessageCtrlID = value

        End Set
    End Property

    Public Property EmailSentTo As String
        Get
            Return mvarEmailSentTo
        End Get
        Set(value As String)
            mvarEmailSentTo = value
        End Set
    End Property

    Public Property EmailStatus As String
        Get
            Return mvarEmailStatus
        End Get
        Set(value As String)
            mvarEmailStatus = value
        End Set
    End Property
    Public ReadOnly Property DBPatientID() As Integer
        Get
            Return mvarDBPatientID
        End Get
    End Property

    ''' <summary>
    ''' Reports the flag set by the DocumentStatus transition rule; clearDirty is the only member
    ''' here that resets it.
    ''' </summary>
    Public ReadOnly Property IsSeenDirty() As Boolean
        Get
            Return mvarSeenDirty
        End Get
    End Property

#Region "Add/getById"
    ''' <summary>
    ''' Stores the value directly, with no dirty flag or event.
    ''' </summary>
    Public Sub SetDBPatientID(ByVal val As Integer)
        mvarDBPatientID = val
    End Sub
#End Region

#Region "Setting Properties"

    ''' <summary>
    ''' DT_Settings must split on commas into exactly 11 parts; items 1 and 2 (zero-based), each
    ''' divided by 14.4, give width and height. For example, 11 parts starting "a,1440,2880" give
    ''' 100 by 200. Blank text or any other part count yields an empty Size.
    ''' </summary>
    Public ReadOnly Property SettingSize As Drawing.Size
        Get

            If Trim(DT_Settings) = "" Then Return New Drawing.Size
            Dim settings As String = Trim(DT_Settings)
            Dim sArr() As String = settings.Split(","c)
            If sArr IsNot Nothing AndAlso sArr.Length = 11 Then
                ' Val reads the leading number and returns 0 for non-numeric text, and CInt rounds
                ' to the nearest integer, sending halves to the even neighbour.
                Return New Drawing.Size With {.Width = CInt(Val(sArr(1)) / 14.4), .Height = CInt(Val(sArr(2)) / 14.4)}
            Else
                Return New Drawing.Size
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same 11-part layout as SettingSize, reading items 5 to 8 as left, top, right and
    ''' bottom, each divided by 14.4. Blank settings, a wrong part count or any exception while
    ''' parsing all give Nothing.
    ''' </summary>
    Public ReadOnly Property SettinsMargin As TXTextControl.PageMargins
        Get
            Try


                If Trim(DT_Settings) = "" Then Return Nothing
                Dim settings As String = Trim(DT_Settings)
                Dim sArr() As String = settings.Split(","c)
                If sArr IsNot Nothing AndAlso sArr.Length = 11 Then
                    Dim m As New TXTextControl.PageMargins

                    m.Left = Val(sArr(5)) / 14.4
                    m.Top = Val(sArr(6)) / 14.4
                    m.Right = Val(sArr(7)) / 14.4
                    m.Bottom = Val(sArr(8)) / 14.4
                    Return m
                End If
            Catch ex As Exception

            End Try

            Return Nothing
        End Get

    End Property


#End Region


#Region "IEditableObject Implementation"

    ''' <summary>
    ''' Each tracked property has its own event, raised before the general PropertyChanged; handlers
    ''' of these specific events are notified even during an edit session, when PropertyChanged is
    ''' held back.
    ''' </summary>
    Public Event IDChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event PatientIDChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CorrespondenceTypeChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SubjectChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CorrIsLetterChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DoctorCodeChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DataChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Within this class, only CancelEdit raises RemoveMe, for an object that has never completed
    ''' an edit.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event StaffIDChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SavedByCodeChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CorrDateChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DocumentDateChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ActiveChanged As EventHandler
    Public Event FilePathChanged As EventHandler
    Public Event DocumentTypeChanged As EventHandler
    Public Event DocumentHashChanged As EventHandler
    Public Event PatientLastNameChanged As EventHandler
    Public Event PatientFirstNameChanged As EventHandler
    Public Event PatientMNameChanged As EventHandler
    Public Event PatientTitleChanged As EventHandler
    Public Event SeenDateChanged As EventHandler
    Public Event SeenTimeChanged As EventHandler
    Public Event SeenByStaffIDChanged As EventHandler
    Public Event SeenByStaffCodeChanged As EventHandler
    Public Event IsInChanged As EventHandler
    Public Event DocumentStatusChanged As EventHandler
    Public Event SeenByStaffKeyChanged As EventHandler
    Public Event DT_DR_NAMEChanged As EventHandler
    Public Event DT_SettingsChanged As EventHandler
    Public Event DT_SpecChanged As EventHandler

    ''' <summary>
    ''' Like the protected raisers below, each fires its specific event first and then
    ''' PropertyChanged with the property name.
    ''' </summary>
    Public Sub OnStaffIDChanged(ByVal e As EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        OnPropertyChangedMethod("StaffID")
    End Sub
    Public Sub OnSavedByCodeChanged(ByVal e As EventArgs)
        RaiseEvent SavedByCodeChanged(Me, e)
        OnPropertyChangedMethod("SavedByCode")
    End Sub
    Public Sub OnCorrDateChanged(ByVal e As EventArgs)
        RaiseEvent CorrDateChanged(Me, e)
        OnPropertyChangedMethod("CorrDate")
    End Sub
    Public Sub OnDocumentDateChanged(ByVal e As EventArgs)
        RaiseEvent DocumentDateChanged(Me, e)
        OnPropertyChangedMethod("DocumentDate")
    End Sub
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnCorrespondenceTypeChanged(ByVal e As EventArgs)
        RaiseEvent CorrespondenceTypeChanged(Me, e)
        OnPropertyChangedMethod("CorrespondenceType")
    End Sub
    Protected Sub OnSubjectChanged(ByVal e As EventArgs)
        RaiseEvent SubjectChanged(Me, e)
        OnPropertyChangedMethod("Subject")
    End Sub
    Protected Sub OnCorrIsLetterChanged(ByVal e As EventArgs)
        RaiseEvent CorrIsLetterChanged(Me, e)
        OnPropertyChangedMethod("CorrIsLetter")
    End Sub
    ''' <summary>
    ''' PropertyChanged listeners receive the name "DocCode" for changes to DoctorCode.
    ''' </summary>
    Protected Sub OnDoctorCodeChanged(ByVal e As EventArgs)
        RaiseEvent DoctorCodeChanged(Me, e)
        OnPropertyChangedMethod("DocCode")
    End Sub
    Protected Sub OnActiveChanged(ByVal e As EventArgs)
        RaiseEvent ActiveChanged(Me, e)
        OnPropertyChangedMethod("Active")
    End Sub
    Protected Sub OnDataChanged(ByVal e As EventArgs)
        RaiseEvent DataChanged(Me, e)
        OnPropertyChangedMethod("Data")
    End Sub

    ''' <summary>
    ''' Suppressed while mIsEditing is True, so listeners see no per-property updates between
    ''' BeginEdit and EndEdit; EndEdit then sends one "All" notification instead.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not (Me.mIsEditing) Then
            RaiseEvent PropertyChanged(Me, e)

        End If

    End Sub
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)

    End Sub
    ''' <summary>
    ''' Wraps a name in PropertyChangedEventArgs so that every raiser passes through the editing
    ''' check in OnPropertyChanged.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnFilePathChanged(ByVal e As EventArgs)
        RaiseEvent FilePathChanged(Me, e)
        OnPropertyChangedMethod("FilePath")
    End Sub
    Protected Sub OnDocumentTypeChanged(ByVal e As EventArgs)
        RaiseEvent DocumentTypeChanged(Me, e)
        OnPropertyChangedMethod("DocumentType")
    End Sub
    Protected Sub OnDocumentHashChanged(ByVal e As EventArgs)
        RaiseEvent DocumentHashChanged(Me, e)
        OnPropertyChangedMethod("DocumentHash")
    End Sub
    Protected Sub OnPatientLastNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientLastNameChanged(Me, e)
        OnPropertyChangedMethod("PatientLastName")
    End Sub
    Protected Sub OnPatientFirstNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientFirstNameChanged(Me, e)
        OnPropertyChangedMethod("PatientFirstName")
    End Sub
    Protected Sub OnPatientMNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientMNameChanged(Me, e)
        OnPropertyChangedMethod("PatientMName")
    End Sub
    Protected Sub OnPatientTitleChanged(ByVal e As EventArgs)
        RaiseEvent PatientTitleChanged(Me, e)
        OnPropertyChangedMethod("PatientTitle")
    End Sub
    Protected Sub OnSeenDateChanged(ByVal e As EventArgs)
        RaiseEvent SeenDateChanged(Me, e)
        OnPropertyChangedMethod("SeenDate")
    End Sub
    Protected Sub OnSeenTimeChanged(ByVal e As EventArgs)
        RaiseEvent SeenTimeChanged(Me, e)
        OnPropertyChangedMethod("SeenTime")
    End Sub
    Protected Sub OnSeenByStaffIDChanged(ByVal e As EventArgs)
        RaiseEvent SeenByStaffIDChanged(Me, e)
        OnPropertyChangedMethod("SeenByStaffID")
    End Sub
    Protected Sub OnSeenByStaffCodeChanged(ByVal e As EventArgs)
        RaiseEvent SeenByStaffCodeChanged(Me, e)
        OnPropertyChangedMethod("SeenByStaffCode")
    End Sub
    Protected Sub OnIsIn(ByVal e As EventArgs)
        RaiseEvent IsInChanged(Me, e)
        OnPropertyChangedMethod("IsIn")
    End Sub
    Protected Sub OnSeenByStaffKeyChanged(ByVal e As EventArgs)
        RaiseEvent SeenByStaffKeyChanged(Me, e)
        OnPropertyChangedMethod("SeenByStaffKey")
    End Sub
    Protected Sub OnDocumentStatusChanged(ByVal e As EventArgs)
        RaiseEvent DocumentStatusChanged(Me, e)
        OnPropertyChangedMethod("DocumentStatus")
    End Sub
    Protected Sub OnDT_DR_NAMEChanged(ByVal e As EventArgs)
        RaiseEvent DT_DR_NAMEChanged(Me, e)
        OnPropertyChangedMethod("DT_DR_NAME")
    End Sub
    Protected Sub OnDT_SettingsChanged(ByVal e As EventArgs)
        RaiseEvent DT_SettingsChanged(Me, e)
        OnPropertyChangedMethod("DT_Settings")
    End Sub
    Protected Sub OnDT_SpecChanged(ByVal e As EventArgs)
        RaiseEvent DT_SpecChanged(Me, e)
        OnPropertyChangedMethod("DT_Spec")
    End Sub

    ''' <summary>
    ''' mIsEditing marks an open session, mIsEditableNew stays True until the first EndEdit, and
    ''' mIsEditableDirty records whether a tracked setter ran since BeginEdit.
    ''' </summary>
    Private mIsEditing As Boolean = False
    Private mIsEditableNew As Boolean = True
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Only the first BeginEdit of a session takes a snapshot; repeated calls before EndEdit or
    ''' CancelEdit are ignored, so the snapshot keeps the state from the start of the session.
    ''' SaveState sets mIsEditing, and this check relies on that.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not (Me.mIsEditing) Then
            Me.SaveState()
            Me.mIsEditableDirty = False
        End If
    End Sub
    ''' <summary>
    ''' Does nothing outside a session. For an object that has never completed an edit, it raises
    ''' RemoveMe and closes the session without restoring fields; otherwise RestoreState copies the
    ''' snapshot back and raises no change events. mIsEditableDirty is left as it was.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit

        If Me.mIsEditing Then
            If Me.mIsEditableNew Then
                Me.OnRemoveMe(New EventArgs)
                Me.mIsEditing = False
            Else
                Me.RestoreState()
            End If
        End If
    End Sub
    ''' <summary>
    ''' mIsEditing is cleared before the "All" notification so that OnPropertyChanged does not
    ''' swallow it. EndEdit runs even without a BeginEdit and always clears mIsEditableNew, so later
    ''' cancels restore fields instead of raising RemoveMe.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

        Me.mIsEditing = False
        Me.mIsEditableNew = False
        If (Me.mIsEditableDirty) Then

            Me.OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        Me.mIsEditableDirty = False
    End Sub
    ''' <summary>
    ''' Sets mIsEditing first, then copies each live field to its snapshot; DBPatientID,
    ''' PatientNumber, the seen flag, Filter and PathResult are not copied. A field must be added
    ''' both here and in RestoreState to be rolled back by CancelEdit.
    ''' </summary>
    Private Sub SaveState()
        Me.mIsEditing = True
        Me.mID = mvarID
        Me.mPatientID = mvarPatientID
        Me.mCorrespondenceType = mvarCorrespondenceType
        Me.mStaffId = mvarStaffId
        Me.mDate = mvarDate
        Me.mData = mvarData
        Me.mcode = mvarcode
        Me.mActive = mvarActive
        Me.mSubject = mvarSubject
        Me.mFilePath = mvarFilePath
        Me.mDocumentType = mvarDocumentType
        Me.mDocumentDate = mvarDocumentDate
        Me.mDocumentHash = mvarDocumentHash
        Me.mPatientLastName = mvarPatientLastName
        Me.mPatientFirstName = mvarPatientFirstName
        Me.mPatientMName = mvarPatientMName
        Me.mPatientTitle = mvarPatientTitle
        Me.mSeenDate = mvarSeenDate
        Me.mSeenTime = mvarSeenTime
        ' CStr turns the Boolean into "True" or "False" for the text snapshot field.
        Me.mIsIn = CStr(mvarIsIn)
        Me.mSeenByStaffID = mvarSeenByStaffID
        Me.mSeenByStaffCode = mvarSeenByStaffCode
        Me.mDocumentStatus = mvarDocumentStatus
        Me.mSeenByStaffKey = mvarSeenByStaffKey
        Me.misLetter = mvarisLetter
        Me.mdocCode = _docCode
        Me.mDT_DR_NAME = mvarDT_DR_NAME
        Me.mDT_Settings = mvarDT_Settings
        Me.mDT_Spec = mvarDT_Spec
        Me.mdocid = Me._docid
        Me.mPCEHRDocID = Me.mvarPCEHRDocID
        Me.mPCEHRRepoID = Me.mvarPCEHRRepoID
        Me.mPCEHRDocStatus = Me.mvarPCEHRDocStatus
        Me.mAppointmentID = Me.mvarAppointmentID
        Me.mEmailMessageCtrlID = Me.mvarEmailMessageCtrlID
        Me.mEmailSentTo = Me.mvarEmailSentTo
        Me.mEmailStatus = Me.mvarEmailStatus
        Me.mIsDirty = Me.mvarIsDirty
    End Sub
    ''' <summary>
    ''' Writes the backing fields directly rather than through the properties, so no change events,
    ''' no PropertyChanged and no dirty marking happen; the record dirty flag is instead restored
    ''' from the snapshot.
    ''' </summary>
    Private Sub RestoreState()
        Me.mvarID = Me.mID
        Me.mvarPatientID = Me.mPatientID
        Me.mvarCorrespondenceType = Me.mCorrespondenceType
        Me.mvarData = Me.mData
        Me.mvarDate = Me.mDate
        Me.mvarStaffId = Me.mStaffId
        Me.mvarcode = Me.mcode
        Me.mvarSubject = Me.mSubject
        Me.mvarActive = Me.mActive
        Me.mvarisLetter = Me.misLetter
        Me.mvarIsDirty = Me.mIsDirty
        Me.mvarFilePath = Me.mFilePath
        Me.mvarDocumentType = Me.mDocumentType
        Me.mvarDocumentDate = Me.mDocumentDate
        Me.mvarDocumentHash = Me.mDocumentHash
        Me.mvarPatientLastName = Me.mPatientLastName
        Me.mvarPatientFirstName = Me.mPatientFirstName
        Me.mvarPatientMName = Me.mPatientMName
        Me.mvarPatientTitle = Me.mPatientTitle
        Me.mvarSeenDate = Me.mSeenDate
        Me.mvarSeenTime = Me.mSeenTime
        Me.mvarSeenByStaffID = Me.mSeenByStaffID
        Me.mvarSeenByStaffCode = Me.mSeenByStaffCode
        Me.mvarDocumentStatus = Me.mDocumentStatus
        Me.mvarSeenByStaffKey = Me.mSeenByStaffKey
        ' CBool converts the "True" or "False" text stored by SaveState back into the Boolean.
        Me.mvarIsIn = CBool(Me.mIsIn)
        Me._docCode = Me.mdocCode
        Me.mvarDT_DR_NAME = Me.mDT_DR_NAME
        Me.mvarDT_Settings = Me.mDT_Settings
        Me.mvarDT_Spec = Me.mDT_Spec
        Me._docid = Me.mdocid
        Me.mvarPCEHRDocID = Me.mPCEHRDocID
        Me.mvarPCEHRRepoID = Me.mPCEHRRepoID
        Me.mvarPCEHRDocStatus = Me.mPCEHRDocStatus
        Me.mvarAppointmentID = Me.mAppointmentID
        Me.mvarEmailMessageCtrlID = Me.mEmailMessageCtrlID
        Me.mvarEmailSentTo = Me.mEmailSentTo
        Me.mvarEmailStatus = Me.mEmailStatus

        ' Closing the session here lets the next BeginEdit take a fresh snapshot.
        Me.mIsEditing = False

    End Sub

#End Region


End Class
