''' <summary>
''' One received investigation result (an HL7 ORU request, a PD_PATIENT_OBSERVATION_REQUEST row,
''' PATIENT_OBS_* and PORQ_* columns) with its OBX result lines (HL7ResultDBObject), the referring
''' doctor, the patient as received and as matched, its follow-up task and its seen/checked state.
''' HL7MessageProcessDBLayer reads and writes it, PathologyTextManager prints it.
''' </summary>
Public Class HL7RequestDBObject
    Implements System.ComponentModel.IEditableObject

#Region " Protected Storage "
    ''' <summary>
    ''' Starts at -1 until the constructor, setId or the ID property gives it a value; SaveState and
    ''' RestoreState carry it, so a cancelled edit also undoes an ID change.
    ''' </summary>
    Private mvarID As Integer = -1
    ''' <summary>
    ''' RequestID and PatID also start at -1 rather than 0, and they keep it until their setters
    ''' change them.
    ''' </summary>
    Private mvarRequestID As Integer = -1
    Private mvarPatID As Integer = -1
    ''' <summary>
    ''' The string fields start as Nothing; the setters compare with StrComp, which treats Nothing
    ''' like an empty string.
    ''' </summary>
    Private mvarFileNameID As String
    Private mvarFileControlID As String
    ''' <summary>
    ''' Date fields start at Date.MinValue, the default of Date. ObsDate and ObsTime are two
    ''' separate Date values, and each setter compares its value whole, ticks included.
    ''' </summary>
    Private mvarObsDate As Date
    Private mvarObsTime As Date
    Private mvarFillerOrderNo As String
    Private mvarRefDoctorProviderNo As String
    Private mvarRefDoctorTitle As String
    Private mvarRefDoctorFName As String
    Private mvarRefDoctorMName As String
    Private mvarRefDoctorLName As String
    Private mvarRefSSNNo As String
    Private mvarMessageControlID As String
    Private mvarMessageSequenceNo As String
    Private mvarMessageDate As Date
    Private mvarMessageTime As Date
    Private mvarUniversalSrvIDIdentifier As String
    Private mvarUniversalSrvIDText As String
    Private mvarUniversalSrvIDCoding As String
    Private mvarResultInterpreter As String
    Private mvarRequestPittData As String
    Private mvarLabIdentifier As String
    Private mvarHL7LetterType As Integer
    Private mvarHL7ReqType As String
    Private mvarAuthorisedBy As String
    Private mvarCheckedBy As String
    Private mvarisSeen As String
    Private mvarNotes As String
    Private mvarStatus As String
    Private mvarPriority As String
    Private mvarPatientFound As Integer
    Private mvarRead As Boolean
    Private mvarActive As Boolean
    Private mvarshowAll As Boolean
    Private mvarBeforeVer60 As Boolean
    Private mvarInTask As Boolean
    Private mvarTaskAuthBy As String
    Private mvarhasBloodGroup As Boolean
    Private mvarBloodGroupValue As String
    Private mvarHasTx As Boolean
    Private mvarSelected As Boolean
    ''' <summary>
    ''' Set by every setter whose value really changes. Only clearDirty clears it, and RestoreState
    ''' can put back the value it had at BeginEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    ''' <summary>
    ''' True by default, but the constructor clears it. clearNew is the only other member that
    ''' writes it, and only RestoreState can make it True again, by restoring a snapshot taken while
    ''' it was True.
    ''' </summary>
    Private mvarIsNew As Boolean = True
#End Region

#Region " Not edited "
    ''' <summary>
    ''' None of the fields in this region are saved by SaveState, so CancelEdit does not undo
    ''' changes to them, and changing them neither marks the object dirty nor raises events. This
    ''' one is created here and never reassigned in this class, so RefPatientName can read it
    ''' without a Nothing check.
    ''' </summary>
    Private mvarRefPatient As New PatientDetails
    ''' <summary>
    ''' Nothing until SetSystemPatient is called.
    ''' </summary>
    Private mvarSystemPatient As PatientDetails
    ''' <summary>
    ''' One collection for the life of the object: clearResults and SortByOrder change it in place,
    ''' so a reference taken from Results stays current.
    ''' </summary>
    Private mvarResults As New HL7ResultDBObjectCollection
    ''' <summary>
    ''' Cleared by clearResults and set by setResultsLoaded; it tells the loading code whether
    ''' Results already holds the lines.
    ''' </summary>
    Private mvarResultsLoaded As Boolean
    Private mvarIsAbnormal As Boolean
    Private mvarTsk As Task
    Private mvarHasLoaded As Boolean
#End Region

#Region " Constructors "
    ''' <summary>
    ''' For a row that already exists: it keeps the given ID and is not new. The field is set
    ''' directly, so the object stays clean and no events are raised.
    ''' </summary>
    Public Sub New(ByVal id As Object)
        ' CInt converts whatever the caller passes, such as a boxed Integer or a numeric string
        ' like "42". A value that cannot convert, such as DBNull.Value, throws
        ' InvalidCastException, and no object is created.
        mvarID = CInt(id)
        mvarIsNew = False
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Every value property below follows this pattern: store the value only on a real change, mark
    ''' both dirty flags, then raise the property's own event followed by PropertyChanged.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Setting the same ID again does nothing: no dirty flag and no event.
            If mvarID <> Value Then
                mvarID = Value
                ' mvarIsDirty is the lasting flag the data layer reads; mIsEditableDirty only
                ' tells EndEdit whether the current edit changed anything.
                mvarIsDirty = True
                mIsEditableDirty = True
                ' Raised after the field and the flags are updated, so handlers that read ID or
                ' IsDirty see the new state.
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' RequestID is independent of ID; changing one never updates the other.
    ''' </summary>
    Public Property RequestID() As Integer
        Get
            Return mvarRequestID
        End Get
        Set(ByVal Value As Integer)
            If mvarRequestID <> Value Then
                mvarRequestID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRequestIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatID() As Integer
        Get
            Return mvarPatID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatID <> Value Then
                mvarPatID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' String setters compare with StrComp in Text mode, which ignores case. Changing "smith" to
    ''' "Smith" stores nothing, marks nothing dirty and raises no event, so the old casing stays.
    ''' </summary>
    Public Property FileNameID() As String
        Get
            Return mvarFileNameID
        End Get
        Set(ByVal Value As String)
            ' StrComp treats Nothing and "" as equal, so assigning "" to a field that is Nothing
            ' leaves it Nothing.
            If StrComp(mvarFileNameID, Value, CompareMethod.Text) <> 0 Then
                mvarFileNameID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFileNameIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' FileNameID and FileControlID are kept apart, and each has its own event and its own snapshot
    ''' slot.
    ''' </summary>
    Public Property FileControlID() As String
        Get
            Return mvarFileControlID
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFileControlID, Value, CompareMethod.Text) <> 0 Then
                mvarFileControlID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFileControlIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date setters compare with &lt;&gt;, so a change to the time alone (same day, different
    ''' ticks) still counts as a change.
    ''' </summary>
    Public Property ObsDate() As Date
        Get
            Return mvarObsDate
        End Get
        Set(ByVal Value As Date)
            If mvarObsDate <> Value Then
                mvarObsDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObsDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' ObsTime is a full Date of its own: setting it does not touch ObsDate, and setting ObsDate
    ''' does not touch it.
    ''' </summary>
    Public Property ObsTime() As Date
        Get
            Return mvarObsTime
        End Get
        Set(ByVal Value As Date)
            If mvarObsTime <> Value Then
                mvarObsTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObsTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared without regard to case, so a filler order number that differs from the stored one
    ''' only in letter case is not stored.
    ''' </summary>
    Public Property FillerOrderNo() As String
        Get
            Return mvarFillerOrderNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFillerOrderNo, Value, CompareMethod.Text) <> 0 Then
                mvarFillerOrderNo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFillerOrderNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RefDoctorProviderNo() As String
        Get
            Return mvarRefDoctorProviderNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRefDoctorProviderNo, Value, CompareMethod.Text) <> 0 Then
                mvarRefDoctorProviderNo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRefDoctorProviderNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The title and the three name fields feed DoctorName. Their own change events fire, but no
    ''' PropertyChanged is raised under the name DoctorName.
    ''' </summary>
    Public Property RefDoctorTitle() As String
        Get
            Return mvarRefDoctorTitle
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRefDoctorTitle, Value, CompareMethod.Text) <> 0 Then
                mvarRefDoctorTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRefDoctorTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RefDoctorFName() As String
        Get
            Return mvarRefDoctorFName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRefDoctorFName, Value, CompareMethod.Text) <> 0 Then
                mvarRefDoctorFName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRefDoctorFNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RefDoctorMName() As String
        Get
            Return mvarRefDoctorMName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRefDoctorMName, Value, CompareMethod.Text) <> 0 Then
                mvarRefDoctorMName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRefDoctorMNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' DoctorName is built again on each read, so it reflects a new last name at once.
    ''' </summary>
    Public Property RefDoctorLName() As String
        Get
            Return mvarRefDoctorLName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRefDoctorLName, Value, CompareMethod.Text) <> 0 Then
                mvarRefDoctorLName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRefDoctorLNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RefSSNNo() As String
        Get
            Return mvarRefSSNNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRefSSNNo, Value, CompareMethod.Text) <> 0 Then
                mvarRefSSNNo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRefSSNNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive like the other string setters: two control IDs that differ only in case are
    ''' treated here as the same value.
    ''' </summary>
    Public Property MessageControlID() As String
        Get
            Return mvarMessageControlID
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMessageControlID, Value, CompareMethod.Text) <> 0 Then
                mvarMessageControlID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMessageControlIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MessageSequenceNo() As String
        Get
            Return mvarMessageSequenceNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMessageSequenceNo, Value, CompareMethod.Text) <> 0 Then
                mvarMessageSequenceNo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMessageSequenceNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' MessageDate and MessageTime, like ObsDate and ObsTime, are separate Date fields, each saved
    ''' and restored on its own by SaveState and RestoreState.
    ''' </summary>
    Public Property MessageDate() As Date
        Get
            Return mvarMessageDate
        End Get
        Set(ByVal Value As Date)
            If mvarMessageDate <> Value Then
                mvarMessageDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMessageDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared with &lt;&gt; on the full Date, so a value equal to the stored one down to the tick
    ''' is ignored.
    ''' </summary>
    Public Property MessageTime() As Date
        Get
            Return mvarMessageTime
        End Get
        Set(ByVal Value As Date)
            If mvarMessageTime <> Value Then
                mvarMessageTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMessageTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property UniversalSrvIDIdentifier() As String
        Get
            Return mvarUniversalSrvIDIdentifier
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarUniversalSrvIDIdentifier, Value, CompareMethod.Text) <> 0 Then
                mvarUniversalSrvIDIdentifier = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUniversalSrvIDIdentifierChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property UniversalSrvIDText() As String
        Get
            Return mvarUniversalSrvIDText
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarUniversalSrvIDText, Value, CompareMethod.Text) <> 0 Then
                mvarUniversalSrvIDText = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUniversalSrvIDTextChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property UniversalSrvIDCoding() As String
        Get
            Return mvarUniversalSrvIDCoding
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarUniversalSrvIDCoding, Value, CompareMethod.Text) <> 0 Then
                mvarUniversalSrvIDCoding = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUniversalSrvIDCodingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ResultInterpreter() As String
        Get
            Return mvarResultInterpreter
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarResultInterpreter, Value, CompareMethod.Text) <> 0 Then
                mvarResultInterpreter = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnResultInterpreterChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RequestPittData() As String
        Get
            Return mvarRequestPittData
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRequestPittData, Value, CompareMethod.Text) <> 0 Then
                mvarRequestPittData = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRequestPittDataChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property LabIdentifier() As String
        Get
            Return mvarLabIdentifier
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLabIdentifier, Value, CompareMethod.Text) <> 0 Then
                mvarLabIdentifier = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLabIdentifierChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HL7LetterType() As Integer
        Get
            Return mvarHL7LetterType
        End Get
        Set(ByVal Value As Integer)
            If mvarHL7LetterType <> Value Then
                mvarHL7LetterType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHL7LetterTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HL7ReqType() As String
        Get
            Return mvarHL7ReqType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHL7ReqType, Value, CompareMethod.Text) <> 0 Then
                mvarHL7ReqType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHL7ReqTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' AuthorisedBy and CheckedBy are plain text with the same case-insensitive change test;
    ''' nothing in this class ties them to Read or isSeen.
    ''' </summary>
    Public Property AuthorisedBy() As String
        Get
            Return mvarAuthorisedBy
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAuthorisedBy, Value, CompareMethod.Text) <> 0 Then
                mvarAuthorisedBy = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAuthorisedByChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CheckedBy() As String
        Get
            Return mvarCheckedBy
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarCheckedBy, Value, CompareMethod.Text) <> 0 Then
                mvarCheckedBy = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCheckedByChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' isSeen is a String, not a Boolean, so its change test is the case-insensitive StrComp one
    ''' used for the text fields.
    ''' </summary>
    Public Property isSeen() As String
        Get
            Return mvarisSeen
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarisSeen, Value, CompareMethod.Text) <> 0 Then
                mvarisSeen = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnisSeenChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Notes follows the same case-insensitive rule, so editing only the casing of a note leaves
    ''' the stored text and IsDirty unchanged.
    ''' </summary>
    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNotes, Value, CompareMethod.Text) <> 0 Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Status() As String
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarStatus, Value, CompareMethod.Text) <> 0 Then
                mvarStatus = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStatusChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Priority() As String
        Get
            Return mvarPriority
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPriority, Value, CompareMethod.Text) <> 0 Then
                mvarPriority = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPriorityChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientFound() As Integer
        Get
            Return mvarPatientFound
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientFound <> Value Then
                mvarPatientFound = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientFoundChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean setters compare with &lt;&gt;; setting the value a field already has raises nothing.
    ''' </summary>
    Public Property Read() As Boolean
        Get
            Return mvarRead
        End Get
        Set(ByVal Value As Boolean)
            If mvarRead <> Value Then
                mvarRead = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReadChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Active is a stored flag of the request, saved and restored by the edit snapshot like the
    ''' other fields.
    ''' </summary>
    Public Property Active() As Boolean
        Get
            Return mvarActive
        End Get
        Set(ByVal Value As Boolean)
            If mvarActive <> Value Then
                mvarActive = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActiveChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property showAll() As Boolean
        Get
            Return mvarshowAll
        End Get
        Set(ByVal Value As Boolean)
            If mvarshowAll <> Value Then
                mvarshowAll = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnshowAllChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BeforeVer60() As Boolean
        Get
            Return mvarBeforeVer60
        End Get
        Set(ByVal Value As Boolean)
            If mvarBeforeVer60 <> Value Then
                mvarBeforeVer60 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBeforeVer60Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' setTask writes through this property, so the follow-up flag marks the object dirty and
    ''' raises InTaskChanged only when it really changes.
    ''' </summary>
    Public Property InTask() As Boolean
        Get
            Return mvarInTask
        End Get
        Set(ByVal Value As Boolean)
            If mvarInTask <> Value Then
                mvarInTask = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnInTaskChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaskAuthBy is stored on the request, and this class does not link it to Tsk; setting Tsk
    ''' does not change it.
    ''' </summary>
    Public Property TaskAuthBy() As String
        Get
            Return mvarTaskAuthBy
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTaskAuthBy, Value, CompareMethod.Text) <> 0 Then
                mvarTaskAuthBy = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTaskAuthByChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' hasBloodGroup and BloodGroupValue are independent fields; setting one does not change the
    ''' other.
    ''' </summary>
    Public Property hasBloodGroup() As Boolean
        Get
            Return mvarhasBloodGroup
        End Get
        Set(ByVal Value As Boolean)
            If mvarhasBloodGroup <> Value Then
                mvarhasBloodGroup = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnhasBloodGroupChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BloodGroupValue() As String
        Get
            Return mvarBloodGroupValue
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBloodGroupValue, Value, CompareMethod.Text) <> 0 Then
                mvarBloodGroupValue = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBloodGroupValueChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HasTx() As Boolean
        Get
            Return mvarHasTx
        End Get
        Set(ByVal Value As Boolean)
            If mvarHasTx <> Value Then
                mvarHasTx = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHasTxChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Selected goes through the same path as the stored fields: toggling it marks the object dirty
    ''' and counts as a change for EndEdit.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mvarSelected
        End Get
        Set(ByVal Value As Boolean)
            If mvarSelected <> Value Then
                mvarSelected = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSelectedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only here. The constructor and clearNew change it, and RestoreState can put back a
    ''' value from the snapshot.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' True after any real property change since the last clearDirty, even when a later set brings
    ''' the old value back; only RestoreState returns it to an earlier value.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
#End Region

#Region " Received patient, results and task "
    ''' <summary>
    ''' The patient as the laboratory sent it (names, DOB, sex, Medicare number, address). It is
    ''' kept apart from SystemPatient, the practice's own patient it was matched to.
    ''' </summary>
    Public ReadOnly Property RefPatient() As PatientDetails
        Get
            ' Returns the same instance every time; edits made on it are tracked neither by
            ' IsDirty nor by the edit snapshot.
            Return mvarRefPatient
        End Get
    End Property

    ''' <summary>
    ''' The practice's patient this result was filed against; Nothing while it is unmatched.
    ''' </summary>
    Public ReadOnly Property SystemPatient() As PatientDetails
        Get
            Return mvarSystemPatient
        End Get
    End Property

    ''' <summary>
    ''' Stores the reference as given, Nothing included. It raises no event and does not mark the
    ''' object dirty.
    ''' </summary>
    Public Sub SetSystemPatient(ByVal pat As PatientDetails)
        mvarSystemPatient = pat
    End Sub

    ''' <summary>
    ''' "Title First Middle Last" of the received patient, with missing parts left out.
    ''' </summary>
    Public ReadOnly Property RefPatientName() As String
        Get
            ' Example: Title "Dr", FirstName "Ann", MiddleInitial empty and LastName " Lee " give
            ' "Dr Ann Lee".
            Return JoinName(mvarRefPatient.Title, mvarRefPatient.FirstName, mvarRefPatient.MiddleInitial, mvarRefPatient.LastName)
        End Get
    End Property

    ''' <summary>
    ''' The received patient's address on separate lines (Address.GetAddress).
    ''' </summary>
    Public ReadOnly Property PatientAddress() As String
        Get
            ' rAddr may be Nothing; in that case an empty string is returned and GetAddress is not
            ' called.
            If mvarRefPatient.rAddr Is Nothing Then Return ""
            Return mvarRefPatient.rAddr.GetAddress()
        End Get
    End Property

    ''' <summary>
    ''' "Title First Middle Last" of the referring doctor, with missing parts left out.
    ''' </summary>
    Public ReadOnly Property DoctorName() As String
        Get
            ' Reads the raw fields, so a title of "  " or Nothing is simply left out.
            Return JoinName(mvarRefDoctorTitle, mvarRefDoctorFName, mvarRefDoctorMName, mvarRefDoctorLName)
        End Get
    End Property

    ''' <summary>
    ''' Trims each part, skips parts that are Nothing, empty or blank, and joins the rest with
    ''' single spaces; when every part is blank the result is "".
    ''' </summary>
    Private Shared Function JoinName(ByVal ParamArray parts() As String) As String
        Dim s As String = ""
        For Each p As String In parts
            ' The VB Trim function returns "" for Nothing, so Nothing parts need no separate
            ' check.
            If Trim(p) <> "" Then s &= Trim(p) & " "
        Next
        ' Each kept part adds a trailing space, and TrimEnd removes the last one.
        Return s.TrimEnd()
    End Function

    ''' <summary>
    ''' The OBX result lines, in the order they were added until SortByOrder is called.
    ''' </summary>
    Public ReadOnly Property Results() As HL7ResultDBObjectCollection
        Get
            ' The live collection, not a copy, so callers see lines added later and the order
            ' SortByOrder sets.
            Return mvarResults
        End Get
    End Property

    ''' <summary>
    ''' Appends without checking for duplicates or Nothing and without touching IsDirty or
    ''' ResultsLoaded; call SortByOrder afterwards to get OBX order.
    ''' </summary>
    Public Sub addResult(ByVal res As HL7ResultDBObject)
        mvarResults.Add(res)
    End Sub

    ''' <summary>
    ''' Empties the collection and clears the loaded flag together, so the next load reads the lines
    ''' again instead of trusting an empty list.
    ''' </summary>
    Public Sub clearResults()
        mvarResults.Clear()
        mvarResultsLoaded = False
    End Sub

    ''' <summary>
    ''' Set once the result lines were read from the database, so they are not read again.
    ''' </summary>
    Public ReadOnly Property ResultsLoaded() As Boolean
        Get
            Return mvarResultsLoaded
        End Get
    End Property

    ''' <summary>
    ''' Only sets the flag. Call it after the lines have been added, because nothing here checks
    ''' Results.
    ''' </summary>
    Public Sub setResultsLoaded()
        mvarResultsLoaded = True
    End Sub

    ''' <summary>
    ''' The laboratory flagged a result abnormal (PORQ_IS_ABNORMAL). Only ever set, never cleared.
    ''' </summary>
    Public ReadOnly Property IsAbnormal() As Boolean
        Get
            Return mvarIsAbnormal
        End Get
    End Property

    ''' <summary>
    ''' Raises no event and makes no dirty mark, since IsAbnormal is not part of the edit snapshot.
    ''' </summary>
    Public Sub setAbnormal()
        mvarIsAbnormal = True
    End Sub

    ''' <summary>
    ''' The follow-up task of this result (task category Pathology, FKID = ID), Nothing when none.
    ''' </summary>
    Public Property Tsk() As Task
        Get
            Return mvarTsk
        End Get
        Set(ByVal Value As Task)
            ' Assigning the task raises no event and leaves IsDirty as it was; HasLoaded is
            ' separate and must be set by the caller.
            mvarTsk = Value
        End Set
    End Property

    ''' <summary>
    ''' True once the task was looked up, found or not (HL7MessageProcessDBLayer.Fill).
    ''' </summary>
    Public Property HasLoaded() As Boolean
        Get
            Return mvarHasLoaded
        End Get
        Set(ByVal Value As Boolean)
            mvarHasLoaded = Value
        End Set
    End Property

    ''' <summary>
    ''' Applies the follow-up flag before the request is written (HL7MessageProcessDBLayer calls it
    ''' only when a status is set): InTask goes to PORQ_OBS_IS_FOLLOW_UP.
    ''' </summary>
    Public Shared Sub setTask(ByVal req As HL7RequestDBObject, ByVal isTask As Boolean)
        ' A Nothing request is ignored.
        If req Is Nothing Then Exit Sub
        ' Goes through the InTask property rather than the field, so the write follows the normal
        ' change rules.
        req.InTask = isTask
    End Sub
#End Region

#Region " Property Changed Events "
    ''' <summary>
    ''' Raised after each property's own event and held back while an edit is open; the per-property
    ''' events below are not held back.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only by CancelEdit, when an edit is cancelled before the object's first EndEdit.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    ''' <summary>
    ''' Each of these is raised from its On...Changed method with EventArgs.Empty, whether or not an
    ''' edit is open.
    ''' </summary>
    Public Event IDChanged As EventHandler
    Public Event RequestIDChanged As EventHandler
    Public Event PatIDChanged As EventHandler
    Public Event FileNameIDChanged As EventHandler
    Public Event FileControlIDChanged As EventHandler
    Public Event ObsDateChanged As EventHandler
    Public Event ObsTimeChanged As EventHandler
    Public Event FillerOrderNoChanged As EventHandler
    Public Event RefDoctorProviderNoChanged As EventHandler
    Public Event RefDoctorTitleChanged As EventHandler
    Public Event RefDoctorFNameChanged As EventHandler
    Public Event RefDoctorMNameChanged As EventHandler
    Public Event RefDoctorLNameChanged As EventHandler
    Public Event RefSSNNoChanged As EventHandler
    Public Event MessageControlIDChanged As EventHandler
    Public Event MessageSequenceNoChanged As EventHandler
    Public Event MessageDateChanged As EventHandler
    Public Event MessageTimeChanged As EventHandler
    Public Event UniversalSrvIDIdentifierChanged As EventHandler
    Public Event UniversalSrvIDTextChanged As EventHandler
    Public Event UniversalSrvIDCodingChanged As EventHandler
    Public Event ResultInterpreterChanged As EventHandler
    Public Event RequestPittDataChanged As EventHandler
    Public Event LabIdentifierChanged As EventHandler
    Public Event HL7LetterTypeChanged As EventHandler
    Public Event HL7ReqTypeChanged As EventHandler
    Public Event AuthorisedByChanged As EventHandler
    Public Event CheckedByChanged As EventHandler
    Public Event isSeenChanged As EventHandler
    Public Event NotesChanged As EventHandler
    Public Event StatusChanged As EventHandler
    Public Event PriorityChanged As EventHandler
    Public Event PatientFoundChanged As EventHandler
    Public Event ReadChanged As EventHandler
    Public Event ActiveChanged As EventHandler
    Public Event showAllChanged As EventHandler
    Public Event BeforeVer60Changed As EventHandler
    Public Event InTaskChanged As EventHandler
    Public Event TaskAuthByChanged As EventHandler
    Public Event hasBloodGroupChanged As EventHandler
    Public Event BloodGroupValueChanged As EventHandler
    Public Event HasTxChanged As EventHandler
    Public Event SelectedChanged As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, per-property notices are held back; EndEdit sends one "All".
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps a property name in PropertyChangedEventArgs. The names passed in are literal strings,
    ''' so renaming a property means changing its string too.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each On...Changed raises the property's own event first and then PropertyChanged, so
    ''' handlers of the specific event run before listeners of the general one.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnRequestIDChanged(ByVal e As EventArgs)
        RaiseEvent RequestIDChanged(Me, e)
        OnPropertyChangedMethod("RequestID")
    End Sub

    Protected Sub OnPatIDChanged(ByVal e As EventArgs)
        RaiseEvent PatIDChanged(Me, e)
        OnPropertyChangedMethod("PatID")
    End Sub

    Protected Sub OnFileNameIDChanged(ByVal e As EventArgs)
        RaiseEvent FileNameIDChanged(Me, e)
        OnPropertyChangedMethod("FileNameID")
    End Sub

    Protected Sub OnFileControlIDChanged(ByVal e As EventArgs)
        RaiseEvent FileControlIDChanged(Me, e)
        OnPropertyChangedMethod("FileControlID")
    End Sub

    Protected Sub OnObsDateChanged(ByVal e As EventArgs)
        RaiseEvent ObsDateChanged(Me, e)
        OnPropertyChangedMethod("ObsDate")
    End Sub

    Protected Sub OnObsTimeChanged(ByVal e As EventArgs)
        RaiseEvent ObsTimeChanged(Me, e)
        OnPropertyChangedMethod("ObsTime")
    End Sub

    Protected Sub OnFillerOrderNoChanged(ByVal e As EventArgs)
        RaiseEvent FillerOrderNoChanged(Me, e)
        OnPropertyChangedMethod("FillerOrderNo")
    End Sub

    Protected Sub OnRefDoctorProviderNoChanged(ByVal e As EventArgs)
        RaiseEvent RefDoctorProviderNoChanged(Me, e)
        OnPropertyChangedMethod("RefDoctorProviderNo")
    End Sub

    Protected Sub OnRefDoctorTitleChanged(ByVal e As EventArgs)
        RaiseEvent RefDoctorTitleChanged(Me, e)
        OnPropertyChangedMethod("RefDoctorTitle")
    End Sub

    Protected Sub OnRefDoctorFNameChanged(ByVal e As EventArgs)
        RaiseEvent RefDoctorFNameChanged(Me, e)
        OnPropertyChangedMethod("RefDoctorFName")
    End Sub

    Protected Sub OnRefDoctorMNameChanged(ByVal e As EventArgs)
        RaiseEvent RefDoctorMNameChanged(Me, e)
        OnPropertyChangedMethod("RefDoctorMName")
    End Sub

    Protected Sub OnRefDoctorLNameChanged(ByVal e As EventArgs)
        RaiseEvent RefDoctorLNameChanged(Me, e)
        OnPropertyChangedMethod("RefDoctorLName")
    End Sub

    Protected Sub OnRefSSNNoChanged(ByVal e As EventArgs)
        RaiseEvent RefSSNNoChanged(Me, e)
        OnPropertyChangedMethod("RefSSNNo")
    End Sub

    Protected Sub OnMessageControlIDChanged(ByVal e As EventArgs)
        RaiseEvent MessageControlIDChanged(Me, e)
        OnPropertyChangedMethod("MessageControlID")
    End Sub

    Protected Sub OnMessageSequenceNoChanged(ByVal e As EventArgs)
        RaiseEvent MessageSequenceNoChanged(Me, e)
        OnPropertyChangedMethod("MessageSequenceNo")
    End Sub

    Protected Sub OnMessageDateChanged(ByVal e As EventArgs)
        RaiseEvent MessageDateChanged(Me, e)
        OnPropertyChangedMethod("MessageDate")
    End Sub

    Protected Sub OnMessageTimeChanged(ByVal e As EventArgs)
        RaiseEvent MessageTimeChanged(Me, e)
        OnPropertyChangedMethod("MessageTime")
    End Sub

    Protected Sub OnUniversalSrvIDIdentifierChanged(ByVal e As EventArgs)
        RaiseEvent UniversalSrvIDIdentifierChanged(Me, e)
        OnPropertyChangedMethod("UniversalSrvIDIdentifier")
    End Sub

    Protected Sub OnUniversalSrvIDTextChanged(ByVal e As EventArgs)
        RaiseEvent UniversalSrvIDTextChanged(Me, e)
        OnPropertyChangedMethod("UniversalSrvIDText")
    End Sub

    Protected Sub OnUniversalSrvIDCodingChanged(ByVal e As EventArgs)
        RaiseEvent UniversalSrvIDCodingChanged(Me, e)
        OnPropertyChangedMethod("UniversalSrvIDCoding")
    End Sub

    Protected Sub OnResultInterpreterChanged(ByVal e As EventArgs)
        RaiseEvent ResultInterpreterChanged(Me, e)
        OnPropertyChangedMethod("ResultInterpreter")
    End Sub

    Protected Sub OnRequestPittDataChanged(ByVal e As EventArgs)
        RaiseEvent RequestPittDataChanged(Me, e)
        OnPropertyChangedMethod("RequestPittData")
    End Sub

    Protected Sub OnLabIdentifierChanged(ByVal e As EventArgs)
        RaiseEvent LabIdentifierChanged(Me, e)
        OnPropertyChangedMethod("LabIdentifier")
    End Sub

    Protected Sub OnHL7LetterTypeChanged(ByVal e As EventArgs)
        RaiseEvent HL7LetterTypeChanged(Me, e)
        OnPropertyChangedMethod("HL7LetterType")
    End Sub

    Protected Sub OnHL7ReqTypeChanged(ByVal e As EventArgs)
        RaiseEvent HL7ReqTypeChanged(Me, e)
        OnPropertyChangedMethod("HL7ReqType")
    End Sub

    Protected Sub OnAuthorisedByChanged(ByVal e As EventArgs)
        RaiseEvent AuthorisedByChanged(Me, e)
        OnPropertyChangedMethod("AuthorisedBy")
    End Sub

    Protected Sub OnCheckedByChanged(ByVal e As EventArgs)
        RaiseEvent CheckedByChanged(Me, e)
        OnPropertyChangedMethod("CheckedBy")
    End Sub

    ''' <summary>
    ''' The name string keeps the lower-case spelling "isSeen"; PropertyChanged listeners that match
    ''' by name must use it as written.
    ''' </summary>
    Protected Sub OnisSeenChanged(ByVal e As EventArgs)
        RaiseEvent isSeenChanged(Me, e)
        OnPropertyChangedMethod("isSeen")
    End Sub

    Protected Sub OnNotesChanged(ByVal e As EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub

    Protected Sub OnStatusChanged(ByVal e As EventArgs)
        RaiseEvent StatusChanged(Me, e)
        OnPropertyChangedMethod("Status")
    End Sub

    Protected Sub OnPriorityChanged(ByVal e As EventArgs)
        RaiseEvent PriorityChanged(Me, e)
        OnPropertyChangedMethod("Priority")
    End Sub

    Protected Sub OnPatientFoundChanged(ByVal e As EventArgs)
        RaiseEvent PatientFoundChanged(Me, e)
        OnPropertyChangedMethod("PatientFound")
    End Sub

    Protected Sub OnReadChanged(ByVal e As EventArgs)
        RaiseEvent ReadChanged(Me, e)
        OnPropertyChangedMethod("Read")
    End Sub

    Protected Sub OnActiveChanged(ByVal e As EventArgs)
        RaiseEvent ActiveChanged(Me, e)
        OnPropertyChangedMethod("Active")
    End Sub

    ''' <summary>
    ''' Sent as "showAll" with a lower-case first letter, like "isSeen" and "hasBloodGroup".
    ''' </summary>
    Protected Sub OnshowAllChanged(ByVal e As EventArgs)
        RaiseEvent showAllChanged(Me, e)
        OnPropertyChangedMethod("showAll")
    End Sub

    Protected Sub OnBeforeVer60Changed(ByVal e As EventArgs)
        RaiseEvent BeforeVer60Changed(Me, e)
        OnPropertyChangedMethod("BeforeVer60")
    End Sub

    Protected Sub OnInTaskChanged(ByVal e As EventArgs)
        RaiseEvent InTaskChanged(Me, e)
        OnPropertyChangedMethod("InTask")
    End Sub

    Protected Sub OnTaskAuthByChanged(ByVal e As EventArgs)
        RaiseEvent TaskAuthByChanged(Me, e)
        OnPropertyChangedMethod("TaskAuthBy")
    End Sub

    Protected Sub OnhasBloodGroupChanged(ByVal e As EventArgs)
        RaiseEvent hasBloodGroupChanged(Me, e)
        OnPropertyChangedMethod("hasBloodGroup")
    End Sub

    Protected Sub OnBloodGroupValueChanged(ByVal e As EventArgs)
        RaiseEvent BloodGroupValueChanged(Me, e)
        OnPropertyChangedMethod("BloodGroupValue")
    End Sub

    Protected Sub OnHasTxChanged(ByVal e As EventArgs)
        RaiseEvent HasTxChanged(Me, e)
        OnPropertyChangedMethod("HasTx")
    End Sub

    ''' <summary>
    ''' Selected also ends in PropertyChanged, so bound lists see a change of selection as a change
    ''' of property.
    ''' </summary>
    Protected Sub OnSelectedChanged(ByVal e As EventArgs)
        RaiseEvent SelectedChanged(Me, e)
        OnPropertyChangedMethod("Selected")
    End Sub

#End Region

#Region " Commands "
    ''' <summary>
    ''' Called by the data layer once the values it read or wrote are the stored state.
    ''' </summary>
    Public Sub clearDirty()
        ' Clears only the lasting flag. mIsEditableDirty and any open snapshot are left alone, so
        ' a later CancelEdit can still restore the snapshot's dirty state.
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        ' Only ever sets False; IsNew can become True again only through RestoreState.
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Changes the ID without marking the object dirty or raising events.
    ''' </summary>
    Public Sub setId(ByVal id As Integer)
        ' Writes the field only: IsDirty, the edit flags and IDChanged are untouched. During an
        ' open edit, CancelEdit still restores the ID captured at BeginEdit.
        mvarID = id
    End Sub
#End Region

#Region " IEditableObject "
    ''' <summary>
    ''' True from SaveState until EndEdit, RestoreState or the new-object branch of CancelEdit;
    ''' while it is True, OnPropertyChanged drops its notices.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Set by every setter on a real change and cleared at BeginEdit and EndEdit; EndEdit uses it
    ''' to decide whether to raise a single "All" notice. RestoreState leaves it as it was.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. While it is True, CancelEdit removes the object from its
    ''' list instead of restoring values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Example: BeginEdit, Notes set, BeginEdit again, then CancelEdit restores the Notes value
    ''' from before the first call.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A nested BeginEdit is ignored so the first snapshot is kept.
        If Not mIsEditing Then
            ' SaveState turns editing on before it copies the fields, so later setter notices are
            ' held back.
            SaveState()
            ' Reset after the snapshot so only changes made inside this edit count toward
            ' EndEdit's notice.
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Outside an edit this does nothing.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Before the first EndEdit the object counts as newly added: it raises RemoveMe and
            ' its values are not restored, even when it was built from an existing row.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                ' Ends the edit here because RestoreState, which ends it on the other path, is not
                ' called on this one.
                mIsEditing = False
            Else
                ' RestoreState writes fields directly, so no change events fire for the values put
                ' back.
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also works without a prior BeginEdit: it still clears mIsEditableNew, so a later CancelEdit
    ''' restores values instead of raising RemoveMe.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Editing is switched off before the notice so that OnPropertyChanged does not swallow the
        ' "All" event.
        mIsEditing = False
        mIsEditableNew = False
        ' Example: BeginEdit, Notes set to its current value, EndEdit raises nothing. With Notes
        ' set to new text, NotesChanged fires at once, the "Notes" notice is held back, and
        ' EndEdit raises one PropertyChanged named "All".
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' A snapshot of every value field plus the two state flags, filled by SaveState and read back
    ''' by RestoreState; the results, the patients and the task are not part of it.
    ''' </summary>
    Private mID As Integer
    Private mRequestID As Integer
    Private mPatID As Integer
    Private mFileNameID As String
    Private mFileControlID As String
    Private mObsDate As Date
    Private mObsTime As Date
    Private mFillerOrderNo As String
    Private mRefDoctorProviderNo As String
    Private mRefDoctorTitle As String
    Private mRefDoctorFName As String
    Private mRefDoctorMName As String
    Private mRefDoctorLName As String
    Private mRefSSNNo As String
    Private mMessageControlID As String
    Private mMessageSequenceNo As String
    Private mMessageDate As Date
    Private mMessageTime As Date
    Private mUniversalSrvIDIdentifier As String
    Private mUniversalSrvIDText As String
    Private mUniversalSrvIDCoding As String
    Private mResultInterpreter As String
    Private mRequestPittData As String
    Private mLabIdentifier As String
    Private mHL7LetterType As Integer
    Private mHL7ReqType As String
    Private mAuthorisedBy As String
    Private mCheckedBy As String
    Private misSeen As String
    Private mNotes As String
    Private mStatus As String
    Private mPriority As String
    Private mPatientFound As Integer
    Private mRead As Boolean
    Private mActive As Boolean
    Private mshowAll As Boolean
    Private mBeforeVer60 As Boolean
    Private mInTask As Boolean
    Private mTaskAuthBy As String
    Private mhasBloodGroup As Boolean
    Private mBloodGroupValue As String
    Private mHasTx As Boolean
    Private mSelected As Boolean
    ''' <summary>
    ''' The flags are in the snapshot too, so a cancelled edit returns IsDirty and IsNew to what
    ''' they were at BeginEdit.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    ''' <summary>
    ''' Copies field by field: a value field added to the class must also be added here and in
    ''' RestoreState, or CancelEdit will not undo it.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mRequestID = mvarRequestID
        mPatID = mvarPatID
        ' Strings are copied by reference, which is enough because the setters replace the string
        ' rather than change it.
        mFileNameID = mvarFileNameID
        mFileControlID = mvarFileControlID
        mObsDate = mvarObsDate
        mObsTime = mvarObsTime
        mFillerOrderNo = mvarFillerOrderNo
        mRefDoctorProviderNo = mvarRefDoctorProviderNo
        mRefDoctorTitle = mvarRefDoctorTitle
        mRefDoctorFName = mvarRefDoctorFName
        mRefDoctorMName = mvarRefDoctorMName
        mRefDoctorLName = mvarRefDoctorLName
        mRefSSNNo = mvarRefSSNNo
        mMessageControlID = mvarMessageControlID
        mMessageSequenceNo = mvarMessageSequenceNo
        mMessageDate = mvarMessageDate
        mMessageTime = mvarMessageTime
        mUniversalSrvIDIdentifier = mvarUniversalSrvIDIdentifier
        mUniversalSrvIDText = mvarUniversalSrvIDText
        mUniversalSrvIDCoding = mvarUniversalSrvIDCoding
        mResultInterpreter = mvarResultInterpreter
        mRequestPittData = mvarRequestPittData
        mLabIdentifier = mvarLabIdentifier
        mHL7LetterType = mvarHL7LetterType
        mHL7ReqType = mvarHL7ReqType
        mAuthorisedBy = mvarAuthorisedBy
        mCheckedBy = mvarCheckedBy
        misSeen = mvarisSeen
        mNotes = mvarNotes
        mStatus = mvarStatus
        mPriority = mvarPriority
        mPatientFound = mvarPatientFound
        mRead = mvarRead
        mActive = mvarActive
        mshowAll = mvarshowAll
        mBeforeVer60 = mvarBeforeVer60
        mInTask = mvarInTask
        mTaskAuthBy = mvarTaskAuthBy
        mhasBloodGroup = mvarhasBloodGroup
        mBloodGroupValue = mvarBloodGroupValue
        mHasTx = mvarHasTx
        mSelected = mvarSelected
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Puts back the snapshot silently and ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        ' Writes the fields directly, bypassing the setters: no dirty marks, no events, and
        ' mIsEditableDirty keeps whatever the cancelled edit set.
        mvarID = mID
        mvarRequestID = mRequestID
        mvarPatID = mPatID
        mvarFileNameID = mFileNameID
        mvarFileControlID = mFileControlID
        mvarObsDate = mObsDate
        mvarObsTime = mObsTime
        mvarFillerOrderNo = mFillerOrderNo
        mvarRefDoctorProviderNo = mRefDoctorProviderNo
        mvarRefDoctorTitle = mRefDoctorTitle
        mvarRefDoctorFName = mRefDoctorFName
        mvarRefDoctorMName = mRefDoctorMName
        mvarRefDoctorLName = mRefDoctorLName
        mvarRefSSNNo = mRefSSNNo
        mvarMessageControlID = mMessageControlID
        mvarMessageSequenceNo = mMessageSequenceNo
        mvarMessageDate = mMessageDate
        mvarMessageTime = mMessageTime
        mvarUniversalSrvIDIdentifier = mUniversalSrvIDIdentifier
        mvarUniversalSrvIDText = mUniversalSrvIDText
        mvarUniversalSrvIDCoding = mUniversalSrvIDCoding
        mvarResultInterpreter = mResultInterpreter
        mvarRequestPittData = mRequestPittData
        mvarLabIdentifier = mLabIdentifier
        mvarHL7LetterType = mHL7LetterType
        mvarHL7ReqType = mHL7ReqType
        mvarAuthorisedBy = mAuthorisedBy
        mvarCheckedBy = mCheckedBy
        mvarisSeen = misSeen
        mvarNotes = mNotes
        mvarStatus = mStatus
        mvarPriority = mPriority
        mvarPatientFound = mPatientFound
        mvarRead = mRead
        mvarActive = mActive
        mvarshowAll = mshowAll
        mvarBeforeVer60 = mBeforeVer60
        mvarInTask = mInTask
        mvarTaskAuthBy = mTaskAuthBy
        mvarhasBloodGroup = mhasBloodGroup
        mvarBloodGroupValue = mBloodGroupValue
        mvarHasTx = mHasTx
        mvarSelected = mSelected
        ' Example: a clean object, BeginEdit, Notes changed (IsDirty becomes True), then
        ' CancelEdit, and IsDirty is False again.
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' Cleared last, and no notice is sent, because OnPropertyChanged is never called on this
        ' path.
        mIsEditing = False
    End Sub
#End Region
End Class

''' <summary>
''' The OBX result lines of one HL7RequestDBObject.
''' </summary>
Public Class HL7ResultDBObjectCollection
    Inherits List(Of HL7ResultDBObject)

    ''' <summary>
    ''' Puts the lines in the order of their OBX set ID (ResOBXID, read as a number); lines with
    ''' the same set ID keep their order.
    ''' </summary>
    Public Sub SortByOrder()
        ' Val reads the leading number of ResOBXID, so "2" sorts before "10", where a text sort
        ' would put "10" first; text with no leading digits, or "", counts as 0 and comes first.
        Dim sorted As List(Of HL7ResultDBObject) = Me.OrderBy(Function(r) Val(r.ResOBXID)).ToList()
        ' ToList has already built the sorted copy before Clear runs; OrderBy alone is lazy and
        ' would read the list after it had been emptied.
        Me.Clear()
        ' Refills the same instance, so the request's Results reference sees the new order.
        Me.AddRange(sorted)
    End Sub
End Class
