''' <summary>
''' One consultation note of a patient (PATIENT_ENCOUNTER row): who wrote it and when, the note as text,
''' RTF or SOAP sections, the XML of the structured examination (rendered by EncounterTextManager through its
''' stylesheets), the measurements taken, and the events of the consultation that the note text reports
''' (prescriptions, pathology and radiology requests, vaccines, correspondence, recalls, obstetric notes,
''' annotations). The event lists live only in memory; EncounterNoteDBLayer loads the stored columns.
''' </summary>
Public Class EncounterNote
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' -1 marks a note not yet stored; EncounterNoteDBLayer.Save fills in the ID returned by the
    ''' insert, and Measurements reads stored readings only once the ID is above zero.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarPatientID As Integer = -1
    Private mvarNotesDate As Date
    Private mvarCreateTime As Date
    Private mvarStaffCode As String
    Private mvarStaffTitle As String
    Private mvarStaffFirstName As String
    Private mvarStaffLastName As String
    Private mvarSubject As String
    Private mvarNotes As String
    Private mvarRtfNote As String
    Private mvarXML As String
    Private mvarIsSoap As Boolean
    Private mvarSubjective As String
    Private mvarObjective As String
    Private mvarPlan As String
    Private mvarObsAdded As Boolean
    Private mvarObsChanged As Boolean
    ''' <summary>
    ''' This is the save flag. Any setter that changes a value sets it, and so does adding a problem
    ''' to ProblemList; EncounterNoteDBLayer.Save runs its update only while it is set, then clears
    ''' it.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A note starts as new, so Save inserts it. Only clearNew (called after a load or a save) or
    ''' RestoreState turns this off.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mPatientID As Integer
    Private mNotesDate As Date
    Private mCreateTime As Date
    Private mStaffCode As String
    Private mStaffTitle As String
    Private mStaffFirstName As String
    Private mStaffLastName As String
    Private mSubject As String
    Private mNotes As String
    Private mRtfNote As String
    Private mXML As String
    Private mIsSoap As Boolean
    Private mSubjective As String
    Private mObjective As String
    Private mPlan As String
    Private mObsAdded As Boolean
    Private mObsChanged As Boolean
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Every setter that changes a value sets this. EndEdit raises a single "All" PropertyChanged
    ''' only when it is set, and BeginEdit resets it so that only changes made inside the edit
    ''' count.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals compares the boxed values, so assigning the current value raises
            ' nothing and leaves both flags alone.
            If Not Object.Equals(mvarID, Value) Then
                mvarID = Value
                ' Every setter in this class keeps the same order: store the value, mark the save
                ' flag, mark the edit flag, then raise the field's own event followed by
                ' PropertyChanged.
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarPatientID, Value) Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NotesDate() As Date
        Get
            Return mvarNotesDate
        End Get
        Set(ByVal Value As Date)
            ' Dates compare by their full value, so a date carrying a time of day differs from the
            ' bare date. Save sends this as FbDbType.Date, and as DBNull when it holds the default
            ' Date.
            If Not Object.Equals(mvarNotesDate, Value) Then
                mvarNotesDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CreateTime() As Date
        Get
            Return mvarCreateTime
        End Get
        Set(ByVal Value As Date)
            ' Save sends only the TimeOfDay part of this value, and sends a default Date as
            ' DBNull.
            If Not Object.Equals(mvarCreateTime, Value) Then
                mvarCreateTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCreateTimeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property StaffCode() As String
        Get
            Return mvarStaffCode
        End Get
        Set(ByVal Value As String)
            ' For the string properties, Nothing and an empty string count as different, so
            ' setting "" over Nothing marks the note dirty and raises the events.
            If Not Object.Equals(mvarStaffCode, Value) Then
                mvarStaffCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffCodeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property StaffTitle() As String
        Get
            Return mvarStaffTitle
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarStaffTitle, Value) Then
                mvarStaffTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffTitleChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property StaffFirstName() As String
        Get
            Return mvarStaffFirstName
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarStaffFirstName, Value) Then
                mvarStaffFirstName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffFirstNameChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property StaffLastName() As String
        Get
            Return mvarStaffLastName
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarStaffLastName, Value) Then
                mvarStaffLastName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffLastNameChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return mvarSubject
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarSubject, Value) Then
                mvarSubject = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSubjectChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarNotes, Value) Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RtfNote() As String
        Get
            Return mvarRtfNote
        End Get
        Set(ByVal Value As String)
            ' RtfNote and Notes are held separately; setting one leaves the other unchanged.
            If Not Object.Equals(mvarRtfNote, Value) Then
                mvarRtfNote = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRtfNoteChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property XML() As String
        Get
            Return mvarXML
        End Get
        Set(ByVal Value As String)
            ' Changing the XML marks the note dirty like any text field, and Save sends it as
            ' FbDbType.Text.
            If Not Object.Equals(mvarXML, Value) Then
                mvarXML = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnXMLChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property IsSoap() As Boolean
        Get
            Return mvarIsSoap
        End Get
        Set(ByVal Value As Boolean)
            ' Save writes this flag as the character "1" or "0".
            If Not Object.Equals(mvarIsSoap, Value) Then
                mvarIsSoap = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsSoapChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Subjective() As String
        Get
            Return mvarSubjective
        End Get
        Set(ByVal Value As String)
            ' The setter does not look at IsSoap, so the SOAP sections can be set on any note, and
            ' Save writes them in every case.
            If Not Object.Equals(mvarSubjective, Value) Then
                mvarSubjective = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSubjectiveChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Objective() As String
        Get
            Return mvarObjective
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarObjective, Value) Then
                mvarObjective = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObjectiveChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Plan() As String
        Get
            Return mvarPlan
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarPlan, Value) Then
                mvarPlan = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPlanChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ObsAdded() As Boolean
        Get
            Return mvarObsAdded
        End Get
        Set(ByVal Value As Boolean)
            ' ObsAdded and ObsChanged are kept and restored with the edit snapshot, but they are
            ' not among the columns Save writes.
            If Not Object.Equals(mvarObsAdded, Value) Then
                mvarObsAdded = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObsAddedChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ObsChanged() As Boolean
        Get
            Return mvarObsChanged
        End Get
        Set(ByVal Value As Boolean)
            If Not Object.Equals(mvarObsChanged, Value) Then
                mvarObsChanged = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObsChangedChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Selected is outside both the edit snapshot and the save flag. Changing it does not mark the
    ''' note dirty, and CancelEdit does not undo it.
    ''' </summary>
    Private mvarSelected As Boolean
    ''' <summary>
    ''' This stays Nothing until Measurements is first read. MeasurementLoaded tests it so that Save
    ''' can skip measurements nobody touched.
    ''' </summary>
    Private mvarMeasurements As PatientMeasures
    ''' <summary>
    ''' WithEvents lets ProblemListChanged handle the list's ListChanged event. The BindingList is
    ''' created with the note and never replaced.
    ''' </summary>
    Private WithEvents mvarProblemList As New System.ComponentModel.BindingList(Of ProblemItem)
    ''' <summary>
    ''' These lists start empty and are filled by callers through the IList properties. They are not
    ''' part of SaveState, so CancelEdit does not undo additions to them, and adding to them does
    ''' not mark the note dirty.
    ''' </summary>
    Private mvarRXs As New ArrayList
    Private mvarImmus As New ArrayList
    Private mvarPaths As New ArrayList
    Private mvarRDItems As New ArrayList
    Private mvarDocumentsSeen As New ArrayList
    Private mvarAnnotatedNotes As New ArrayList
    Private mvarRecallNames As New ArrayList
    Private mvarRecallActions As New ArrayList

    ''' <summary>
    ''' Raised when a problem joins ProblemList; ProblemRelatedEncounter passes it on.
    ''' </summary>
    Public Event ProblemAdded As EventHandler

    ''' <summary>
    ''' Only additions count; removing or replacing a problem leaves the save flag alone. The flag
    ''' is set directly, so neither mIsEditableDirty nor PropertyChanged is touched.
    ''' </summary>
    Private Sub ProblemListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles mvarProblemList.ListChanged
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded Then
            mvarIsDirty = True
            RaiseEvent ProblemAdded(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Ticked in the note picker of the progress-notes merge; not stored.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mvarSelected
        End Get
        Set(ByVal Value As Boolean)
            ' Only PropertyChanged is raised, and it is held back while an edit is open. No "All"
            ' follows at EndEdit, because mIsEditableDirty is not set here.
            If mvarSelected <> Value Then
                mvarSelected = Value
                OnPropertyChangedMethod("Selected")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The problems (reasons for encounter and diagnoses) of this consultation.
    ''' </summary>
    Public ReadOnly Property ProblemList() As IList
        Get
            ' The live list is returned, so callers add problems to it directly, and each addition
            ' fires ProblemAdded.
            Return mvarProblemList
        End Get
    End Property

    ''' <summary>Prescription events (EncRx) of this consultation.</summary>
    Public ReadOnly Property RXs() As IList
        Get
            ' Like the other event lists, the live ArrayList is returned; the note keeps no copy
            ' of it.
            Return mvarRXs
        End Get
    End Property

    ''' <summary>Vaccine events (EncImmu) of this consultation.</summary>
    Public ReadOnly Property Immus() As IList
        Get
            Return mvarImmus
        End Get
    End Property

    ''' <summary>Pathology requests (EncPath) made in this consultation.</summary>
    Public ReadOnly Property Paths() As IList
        Get
            Return mvarPaths
        End Get
    End Property

    ''' <summary>Radiology requests (EncPath) made in this consultation.</summary>
    Public ReadOnly Property RDItems() As IList
        Get
            Return mvarRDItems
        End Get
    End Property

    ''' <summary>Correspondence events (DocSeen) of this consultation.</summary>
    Public ReadOnly Property DocumentsSeen() As IList
        Get
            Return mvarDocumentsSeen
        End Get
    End Property

    ''' <summary>Annotations (EncounterAnnotate) added to the note.</summary>
    Public ReadOnly Property AnnotatedNotes() As IList
        Get
            Return mvarAnnotatedNotes
        End Get
    End Property

    ''' <summary>Names of the recalls added in this consultation.</summary>
    Public ReadOnly Property RecallNames() As IList
        Get
            Return mvarRecallNames
        End Get
    End Property

    ''' <summary>Recall actions added in this consultation.</summary>
    Public ReadOnly Property RecallActions() As IList
        Get
            Return mvarRecallActions
        End Get
    End Property

    Public ReadOnly Property RecallAdded() As Boolean
        Get
            ' This becomes True as soon as one name is added. The class never stores the list, so
            ' a freshly loaded note reports False until names are added.
            Return mvarRecallNames.Count > 0
        End Get
    End Property

    Public ReadOnly Property RecallActionAdded() As Boolean
        Get
            Return mvarRecallActions.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' The measurements of this consultation. A stored note reads them from PATIENT_MEASUREMENTS on
    ''' first use; a new note starts with none. Once read, PatientMeasureDBLayer.Save may replace the
    ''' stored rows with them.
    ''' </summary>
    Public ReadOnly Property Measurements() As PatientMeasures
        Get
            ' The first read decides the source. A stored note with IsNew False and ID 42 loads
            ' the readings of encounter 42, while a new note, or one with ID -1, gets an empty
            ' collection.
            If mvarMeasurements Is Nothing Then
                If Not IsNew AndAlso ID > 0 Then
                    mvarMeasurements = PatientMeasureDBLayer.GetByEncID(ID)
                Else
                    mvarMeasurements = New PatientMeasures
                End If
                ' The collection takes the note's ID at this first read; the ID setter does not
                ' touch it afterwards.
                mvarMeasurements.EncounterID = ID
            End If
            Return mvarMeasurements
        End Get
    End Property

    Public ReadOnly Property MeasurementLoaded() As Boolean
        Get
            ' This checks the field rather than the property, because reading Measurements would
            ' itself trigger the database load.
            Return mvarMeasurements IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' The reading of one measure type without a posture (blank SubType), or Nothing.
    ''' </summary>
    Private Function GetMeasure(ByVal type As HWSCommon.MeasurementEnum) As PatientMeasure
        ' The measure enum is mapped to its GP code through the collection GetGPCodes returns. The
        ' loop then takes the first reading with that code and a blank SubType, so readings with a
        ' posture are passed over, and Trim treats a Nothing SubType as empty.
        Dim code As String = CStr(HWSCommon.MeasurementType.GetGPCodes().Item(type))
        Dim pm As PatientMeasure
        ' Reading Measurements here may load the readings from the database on first use.
        For Each pm In Measurements
            If pm.GPCode = code AndAlso Trim(pm.SubType) = "" Then Return pm
        Next
        Return Nothing
    End Function

    Private Function MeasureValue(ByVal type As HWSCommon.MeasurementEnum, ByVal second As Boolean) As Single
        Dim pm As PatientMeasure = GetMeasure(type)
        ' A missing reading yields 0, which every derived property below passes on, so 0 means the
        ' measure was not taken.
        If pm Is Nothing Then Return 0
        ' second picks ValNum2, which is the diastolic half of a BP reading.
        If second Then Return pm.ValNum2
        Return pm.ValNum1
    End Function

    ''' <summary>Systolic pressure of the note's BP reading; 0 when none was taken.</summary>
    Public ReadOnly Property BPSys() As Integer
        Get
            ' Math.Round without a mode rounds halves to even, so 120.5 gives 120 and 121.5 gives
            ' 122. CInt then converts the already whole value.
            Return CInt(Math.Round(MeasureValue(HWSCommon.MeasurementEnum.BP, False)))
        End Get
    End Property

    Public ReadOnly Property BPDia() As Integer
        Get
            Return CInt(Math.Round(MeasureValue(HWSCommon.MeasurementEnum.BP, True)))
        End Get
    End Property

    Public ReadOnly Property Weight() As Integer
        Get
            Return CInt(Math.Round(MeasureValue(HWSCommon.MeasurementEnum.Weight, False)))
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return CInt(Math.Round(MeasureValue(HWSCommon.MeasurementEnum.Height, False)))
        End Get
    End Property

    Public ReadOnly Property BMI() As Single
        Get
            ' BMI is returned unrounded (24.7 stays 24.7), unlike the integer properties around
            ' it.
            Return MeasureValue(HWSCommon.MeasurementEnum.BMI, False)
        End Get
    End Property

    ''' <summary>Blood glucose (the BSL reading, stored under the GTT code).</summary>
    Public ReadOnly Property BGL() As Integer
        Get
            ' The reading is rounded to a whole number, so 5.6 reads as 6 and 5.4 as 5.
            Return CInt(Math.Round(MeasureValue(HWSCommon.MeasurementEnum.GTT, False)))
        End Get
    End Property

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

#Region "Property Changed Events"
    ''' <summary>
    ''' PropertyChanged carries a single property name, or "All" from an EndEdit whose edit changed
    ''' something.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' CancelEdit raises this when the first edit of a new note is cancelled, so the owning list
    ''' can drop the note.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    Public Event IDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event NotesDateChanged As System.EventHandler
    Public Event CreateTimeChanged As System.EventHandler
    Public Event StaffCodeChanged As System.EventHandler
    Public Event StaffTitleChanged As System.EventHandler
    Public Event StaffFirstNameChanged As System.EventHandler
    Public Event StaffLastNameChanged As System.EventHandler
    Public Event SubjectChanged As System.EventHandler
    Public Event NotesChanged As System.EventHandler
    Public Event RtfNoteChanged As System.EventHandler
    Public Event XMLChanged As System.EventHandler
    Public Event IsSoapChanged As System.EventHandler
    Public Event SubjectiveChanged As System.EventHandler
    Public Event ObjectiveChanged As System.EventHandler
    Public Event PlanChanged As System.EventHandler
    Public Event ObsAddedChanged As System.EventHandler
    Public Event ObsChangedChanged As System.EventHandler
#End Region

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open the per-field notifications are held back; EndEdit raises one
        ' "All" in their place.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        ' The field's own event is raised first and is never held back during an edit; only the
        ' PropertyChanged that follows is.
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnNotesDateChanged(ByVal e As System.EventArgs)
        RaiseEvent NotesDateChanged(Me, e)
        OnPropertyChangedMethod("NotesDate")
    End Sub

    Protected Sub OnCreateTimeChanged(ByVal e As System.EventArgs)
        RaiseEvent CreateTimeChanged(Me, e)
        OnPropertyChangedMethod("CreateTime")
    End Sub

    Protected Sub OnStaffCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent StaffCodeChanged(Me, e)
        OnPropertyChangedMethod("StaffCode")
    End Sub

    Protected Sub OnStaffTitleChanged(ByVal e As System.EventArgs)
        RaiseEvent StaffTitleChanged(Me, e)
        OnPropertyChangedMethod("StaffTitle")
    End Sub

    Protected Sub OnStaffFirstNameChanged(ByVal e As System.EventArgs)
        RaiseEvent StaffFirstNameChanged(Me, e)
        OnPropertyChangedMethod("StaffFirstName")
    End Sub

    Protected Sub OnStaffLastNameChanged(ByVal e As System.EventArgs)
        RaiseEvent StaffLastNameChanged(Me, e)
        OnPropertyChangedMethod("StaffLastName")
    End Sub

    Protected Sub OnSubjectChanged(ByVal e As System.EventArgs)
        RaiseEvent SubjectChanged(Me, e)
        OnPropertyChangedMethod("Subject")
    End Sub

    Protected Sub OnNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub

    Protected Sub OnRtfNoteChanged(ByVal e As System.EventArgs)
        RaiseEvent RtfNoteChanged(Me, e)
        OnPropertyChangedMethod("RtfNote")
    End Sub

    Protected Sub OnXMLChanged(ByVal e As System.EventArgs)
        RaiseEvent XMLChanged(Me, e)
        OnPropertyChangedMethod("XML")
    End Sub

    Protected Sub OnIsSoapChanged(ByVal e As System.EventArgs)
        RaiseEvent IsSoapChanged(Me, e)
        OnPropertyChangedMethod("IsSoap")
    End Sub

    Protected Sub OnSubjectiveChanged(ByVal e As System.EventArgs)
        RaiseEvent SubjectiveChanged(Me, e)
        OnPropertyChangedMethod("Subjective")
    End Sub

    Protected Sub OnObjectiveChanged(ByVal e As System.EventArgs)
        RaiseEvent ObjectiveChanged(Me, e)
        OnPropertyChangedMethod("Objective")
    End Sub

    Protected Sub OnPlanChanged(ByVal e As System.EventArgs)
        RaiseEvent PlanChanged(Me, e)
        OnPropertyChangedMethod("Plan")
    End Sub

    Protected Sub OnObsAddedChanged(ByVal e As System.EventArgs)
        RaiseEvent ObsAddedChanged(Me, e)
        OnPropertyChangedMethod("ObsAdded")
    End Sub

    Protected Sub OnObsChangedChanged(ByVal e As System.EventArgs)
        RaiseEvent ObsChangedChanged(Me, e)
        OnPropertyChangedMethod("ObsChanged")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        ' After this, Save updates instead of inserting, and Measurements may load stored readings
        ' once ID is above zero.
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' This stays True until the first EndEdit. While it is True, CancelEdit removes the note
    ''' instead of restoring it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            ' SaveState also sets mIsEditing, which starts holding back PropertyChanged.
            SaveState()
            ' Only changes made after this point decide whether EndEdit raises "All".
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' No fields are restored here, so the note keeps its edited values. mIsEditableNew
                ' stays True, so a later cancel asks for removal again.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState writes the fields directly, so no change events are raised, and the
                ' save flag returns to its value at BeginEdit.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing is cleared before the notification so that OnPropertyChanged does not hold
        ' back the "All". EncounterNoteDBLayer.populateObject fills a note between BeginEdit and
        ' EndEdit, so a loaded note raises one "All" instead of one PropertyChanged per column.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Only the stored scalar fields and the two flags are copied; Selected, the measurements
        ' and the event lists are not.
        mIsEditing = True
        mID = mvarID
        mPatientID = mvarPatientID
        mNotesDate = mvarNotesDate
        mCreateTime = mvarCreateTime
        mStaffCode = mvarStaffCode
        mStaffTitle = mvarStaffTitle
        mStaffFirstName = mvarStaffFirstName
        mStaffLastName = mvarStaffLastName
        mSubject = mvarSubject
        mNotes = mvarNotes
        mRtfNote = mvarRtfNote
        mXML = mvarXML
        mIsSoap = mvarIsSoap
        mSubjective = mvarSubjective
        mObjective = mvarObjective
        mPlan = mvarPlan
        mObsAdded = mvarObsAdded
        mObsChanged = mvarObsChanged
        ' The flags are kept as well, so after a cancelled edit a loaded note is again clean and
        ' not new.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        ' Fields are assigned directly, bypassing the setters, so nothing is marked dirty and no
        ' event fires. mIsEditableDirty keeps its value until the next BeginEdit.
        mvarID = mID
        mvarPatientID = mPatientID
        mvarNotesDate = mNotesDate
        mvarCreateTime = mCreateTime
        mvarStaffCode = mStaffCode
        mvarStaffTitle = mStaffTitle
        mvarStaffFirstName = mStaffFirstName
        mvarStaffLastName = mStaffLastName
        mvarSubject = mSubject
        mvarNotes = mNotes
        mvarRtfNote = mRtfNote
        mvarXML = mXML
        mvarIsSoap = mIsSoap
        mvarSubjective = mSubjective
        mvarObjective = mObjective
        mvarPlan = mPlan
        mvarObsAdded = mObsAdded
        mvarObsChanged = mObsChanged
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' Closing the edit here lets PropertyChanged flow again.
        mIsEditing = False
    End Sub
#End Region

End Class
