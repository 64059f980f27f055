' Keeps one radiology request (the patient, the requesting doctor, the radiology provider,
' urgency, notes, text and MD fields, and the requested items) as an object that can be bound and
' edited. Each property setter stores its value, sets two dirty flags and raises its own
' XxxChanged event, then a PropertyChanged that is held back while an edit session is open.
' BeginEdit copies the scalar fields into the m-prefixed mirror fields. CancelEdit either copies
' them back or, for an object never committed, raises RemoveMe. EndEdit closes the session and
' reports one "All" change if anything moved. Selected item lists become child collections stamped
' with this request's ID, and changing ID stamps them again.
Imports SearchObject
#Region " RadiologyRequest object "

''' <summary>
''' Implements IEditableObject so a binding source can open, cancel and commit an edit around a row.
''' Implements ISearchableObjectProvider so search code can get a data-layer object for requests.
''' </summary>
Public Class RadiologyRequest
    Implements System.ComponentModel.IEditableObject
    Implements ISearchableObjectProvider
#Region " variables "
    'PK
    Private mvarID As Int32
    ''' <summary>
    ''' The date of the request. Its setter decides whether the value changed by calling
    ''' CmpDateSame, not by using the equals operator.
    ''' </summary>
    Private mvarReqDate As Date
    'Patient
    Private mvarPatientID As Int32
    Private mvarPatientTitle As String
    Private mvarPatientLName As String
    Private mvarPatientFName As String
    Private mvarPatientMName As String
    Private mvarPatientMedicare As String
    Private mvarPatientMedicareExt As String
    'Notes
    Private mvarNotes As String
    'Doctor
    Private mvarDocCode As String
    Private mvarDocTitle As String
    Private mvarDocLName As String
    Private mvarDocFName As String
    Private mvarDocMName As String
    'Radiology
    Private mvarRadiologyID As Int32
    Private mvarRadiologyCode As String
    Private mvarRadiologyName As String
    Private mvarRadiologyAddress1 As String
    Private mvarRadiologyAddress2 As String
    Private mvarRadiologySuburb As String
    Private mvarRadiologyState As String
    Private mvarRadiologyPCode As String
    Private mvarRadiologyCountry As String
    Private mvarRadiologyPhone As String
    'Urgent?
    Private mvarIsUrgent As Boolean
    'other fields
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True and becomes False only through clearNew or RestoreState, so a request counts as
    ''' new until a caller that can reach the Friend methods marks it.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' Child collections created with the object and exposed only through read-only properties.
    ''' SelectedRequests and SelectedObservations clear and rebuild their contents; the collections
    ''' themselves are never replaced.
    ''' </summary>
    Private mvarReqItems As New RDReqItems
    Private mvarReqObsItems As New RDReqObsItems
    'Doctor
    Private mvarDocID As Int32
    'Request Copies
    Private mvarCopies As RequestCopies
    'text request header
    Private mvarTextRequest As String
    ''' <summary>
    ''' Keeps the exact list last given to SelectedRequests, or Nothing. The getter returns this
    ''' reference, not anything rebuilt from ReqItems.
    ''' </summary>
    Private mSelectedReqs As RDItems
    Private mSelectedObss As RDObsItems
    ''' <summary>
    ''' Not a second copy of TextRequest's value. SaveState uses it as the snapshot of
    ''' mvarTextRequest, and RestoreState copies it back.
    ''' </summary>
    Private mTextRequest As String
    Private mvarMDTests As String
    Private mvarMDPathName As String
    ''' <summary>
    ''' Starts False, and SaveState and RestoreState carry it like the other scalar fields.
    ''' </summary>
    Private mvarIsMDData As Boolean = False
#End Region
#Region " events and declarations "
    ''' <summary>
    ''' Raised only by CancelEdit on an object that has never had EndEdit called. This lets a
    ''' listener drop the uncommitted row instead of restoring it.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    ''' <summary>
    ''' Raised only through OnPropertyChanged, which holds it back while an edit session is open.
    ''' EndEdit then reports the session's changes as one event named "All".
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler

    ''' <summary>
    ''' One event per property. Each is raised by the matching OnXxxChanged method before
    ''' PropertyChanged, and, unlike PropertyChanged, still fires during an edit session.
    ''' </summary>
    Public Event IDChanged As EventHandler
    Public Event MDTestsChanged As EventHandler
    Public Event IsMDDataChanged As EventHandler
    Public Event MDPathNameChanged As EventHandler
    Public Event ReqDateChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event PatientTitleChanged As EventHandler
    Public Event PatientLNameChanged As EventHandler
    Public Event PatientFNameChanged As EventHandler
    Public Event PatientMNameChanged As EventHandler
    Public Event PatientMedicareChanged As EventHandler
    Public Event PatientMedicareExtChanged As EventHandler
    Public Event NotesChanged As EventHandler
    Public Event DocCodeChanged As EventHandler
    Public Event DocTitleChanged As EventHandler
    Public Event DocLNameChanged As EventHandler
    Public Event DocFNameChanged As EventHandler
    Public Event DocMNameChanged As EventHandler
    Public Event RadiologyIDChanged As EventHandler
    Public Event RadiologyCodeChanged As EventHandler
    Public Event RadiologyNameChanged As EventHandler
    Public Event RadiologyAddress1Changed As EventHandler
    Public Event RadiologyAddress2Changed As EventHandler
    Public Event RadiologySuburbChanged As EventHandler
    Public Event RadiologyStateChanged As EventHandler
    Public Event RadiologyPCodeChanged As EventHandler
    Public Event RadiologyCountryChanged As EventHandler
    Public Event RadiologyPhoneChanged As EventHandler
    Public Event IsUrgentChanged As EventHandler
    Public Event DocIDChanged As EventHandler
    Public Event CopiesChanged As EventHandler
    Public Event TextRequestChanged As EventHandler
#End Region
#Region " properties "
    ''' <summary>
    ''' This setter, like IsMDData, MDPathName and Copies, does not compare the old value with the
    ''' new one. Assigning the same value again still marks the object dirty and raises both events.
    ''' </summary>
    Public Property MDTests() As String
        Get
            Return mvarMDTests
        End Get
        Set(ByVal Value As String)
            mvarMDTests = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnMDTestsChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property IsMDData() As Boolean
        Get
            Return mvarIsMDData
        End Get
        Set(ByVal Value As Boolean)
            mvarIsMDData = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnIsMDDataChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property MDPathName() As String
        Get
            Return mvarMDPathName
        End Get
        Set(ByVal Value As String)
            mvarMDPathName = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnMDPathNameChanged(EventArgs.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Changing the request key also rewrites the ID of every child request item and observation
    ''' item, so the children stay linked to this request.
    ''' </summary>
    Public Property ID() As Int32
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Int32)
            ' Guards the rewrite: assigning the current ID does nothing. Changing 0 to 42, for
            ' example, sets mvarID to 42 and then stamps 42 onto every child.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Dim tmp As RDReqObsItem
                ' Reads the ID property after mvarID has been updated, so each child gets the new
                ' key. Observation items are stamped first, then request items.
                For Each tmp In ReqObsItems
                    tmp.ID = ID
                Next
                Dim tmpItem As RDReqItem
                For Each tmpItem In ReqItems
                    tmpItem.ID = ID
                Next
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ReqDate() As Date
        Get
            Return mvarReqDate
        End Get
        Set(ByVal Value As Date)
            ' Only a change as judged by CmpDateSame updates the field, marks the object dirty and
            ' raises events.
            If Not (CmpDateSame(mvarReqDate, Value)) Then
                mvarReqDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReqDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 setters such as this one use a plain inequality test, so only a real numeric change
    ''' marks the object dirty.
    ''' </summary>
    Public Property PatientID() As Int32
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Int32)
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
            Return mvarPatientTitle
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text compares without regard to case, so changing only the case of a
            ' value (for example "mr" to "Mr") is seen as no change. The stored text then keeps
            ' its old casing.
            If StrComp(mvarPatientTitle, Value, CompareMethod.Text) <> 0 Then
                mvarPatientTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientLName() As String
        Get
            Return mvarPatientLName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientLName, Value, CompareMethod.Text) <> 0 Then
                mvarPatientLName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientLNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientFName() As String
        Get
            Return mvarPatientFName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientFName, Value, CompareMethod.Text) <> 0 Then
                mvarPatientFName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientFNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientMName() As String
        Get
            Return mvarPatientMName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientMName, Value, CompareMethod.Text) <> 0 Then
                mvarPatientMName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientMNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientMedicare() As String
        Get
            Return mvarPatientMedicare
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientMedicare, Value, CompareMethod.Text) <> 0 Then
                mvarPatientMedicare = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientMedicareChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientMedicareExt() As String
        Get
            Return mvarPatientMedicareExt
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientMedicareExt, Value, CompareMethod.Text) <> 0 Then
                mvarPatientMedicareExt = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientMedicareExtChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As String)
            ' Notes follows the same case-insensitive rule, so a note edited only in its letter
            ' case is not saved.
            If StrComp(mvarNotes, Value, CompareMethod.Text) <> 0 Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DocCode() As String
        Get
            Return mvarDocCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDocCode, Value, CompareMethod.Text) <> 0 Then
                mvarDocCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDocCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DocTitle() As String
        Get
            Return mvarDocTitle
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDocTitle, Value, CompareMethod.Text) <> 0 Then
                mvarDocTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDocTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DocLName() As String
        Get
            Return mvarDocLName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDocLName, Value, CompareMethod.Text) <> 0 Then
                mvarDocLName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDocLNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DocFName() As String
        Get
            Return mvarDocFName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDocFName, Value, CompareMethod.Text) <> 0 Then
                mvarDocFName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDocFNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DocMName() As String
        Get
            Return mvarDocMName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDocMName, Value, CompareMethod.Text) <> 0 Then
                mvarDocMName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDocMNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyID() As Int32
        Get
            Return mvarRadiologyID
        End Get
        Set(ByVal Value As Int32)
            If mvarRadiologyID <> Value Then
                mvarRadiologyID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyCode() As String
        Get
            Return mvarRadiologyCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyCode, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyName() As String
        Get
            Return mvarRadiologyName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyName, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyAddress1() As String
        Get
            Return mvarRadiologyAddress1
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyAddress1, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyAddress1 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyAddress1Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyAddress2() As String
        Get
            Return mvarRadiologyAddress2
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyAddress2, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyAddress2 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyAddress2Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologySuburb() As String
        Get
            Return mvarRadiologySuburb
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologySuburb, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologySuburb = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologySuburbChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyState() As String
        Get
            Return mvarRadiologyState
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyState, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyState = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyStateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyPCode() As String
        Get
            Return mvarRadiologyPCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyPCode, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyPCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyPCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyCountry() As String
        Get
            Return mvarRadiologyCountry
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyCountry, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyCountry = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyCountryChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RadiologyPhone() As String
        Get
            Return mvarRadiologyPhone
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRadiologyPhone, Value, CompareMethod.Text) <> 0 Then
                mvarRadiologyPhone = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadiologyPhoneChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property IsUrgent() As Boolean
        Get
            Return mvarIsUrgent
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsUrgent <> Value Then
                mvarIsUrgent = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsUrgentChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only view of mvarIsNew. Only clearNew or a state restore changes it.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Set by every setter that records a change and kept across edit sessions. Only clearDirty or
    ''' RestoreState resets it, which is unlike mIsEditableDirty.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Filled by SelectedRequests and re-keyed by ID. The setters here never replace the
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ReqItems() As RDReqItems
        Get
            Return mvarReqItems
        End Get
    End Property

    Public ReadOnly Property ReqObsItems() As RDReqObsItems
        Get
            Return mvarReqObsItems
        End Get
    End Property
    Public Property DocID() As Int32
        Get
            Return mvarDocID
        End Get
        Set(ByVal Value As Int32)
            If mvarDocID <> Value Then
                mvarDocID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDocIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copies the doctor's ID, names, title and key through the public setters, so each field that
    ''' differs marks the object dirty and raises its own events.
    ''' </summary>
    Public WriteOnly Property RequestingDoctor() As StaffDetails
        Set(ByVal Value As StaffDetails)
            ' Passing Nothing resets the doctor link: DocID becomes 0 and every doctor text field
            ' becomes an empty string.
            If Not Value Is Nothing Then
                DocID = Value.ID
                DocLName = Value.LastName
                DocMName = Value.MI
                DocTitle = Value.Title
                DocCode = Value.Key
                DocFName = Value.FirstName
            Else
                DocID = 0
                DocLName = ""
                DocMName = ""
                DocTitle = ""
                DocCode = ""
                DocFName = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copies the provider's address, code, ID, name and phone through the public setters. Only the
    ''' fields that actually differ raise events.
    ''' </summary>
    Public WriteOnly Property RequestRadiology() As Radiology
        Set(ByVal Value As Radiology)
            ' Unlike RequestingDoctor, passing Nothing changes nothing, so the current radiology
            ' details stay as they were.
            If Not Value Is Nothing Then
                RadiologyAddress1 = Value.Address1
                RadiologyAddress2 = Value.Address2
                RadiologyCode = Value.Code
                RadiologyCountry = Value.Country
                RadiologyID = Value.ID
                RadiologyName = Value.Name
                RadiologyPCode = Value.PCode
                ' Only Phone1 of the provider is kept, stored as RadiologyPhone.
                RadiologyPhone = Value.Phone1
                RadiologyState = Value.State
                RadiologySuburb = Value.Suburb
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds ReqItems from a selection list. The setter marks nothing dirty and raises no event;
    ''' the only trace of the change is in ReqItems.
    ''' </summary>
    Public Property SelectedRequests() As RDItems
        Get
            Return mSelectedReqs
        End Get
        Set(ByVal Value As RDItems)
            ' The reference is kept as given, so the getter later returns the caller's own list
            ' object.
            mSelectedReqs = Value
            ' Clears first, so the previous items are discarded even when Value is Nothing.
            ' Assigning Nothing leaves ReqItems empty.
            ReqItems.Clear()
            If Not Value Is Nothing Then
                Dim tmp As RDReqItem
                Dim tmpItm As RDItem
                For Each tmpItm In Value
                    tmp = New RDReqItem
                    ' Each child is created inside its own BeginEdit/EndEdit pair before it is
                    ' added to the collection. Three selected items, for example, give three new
                    ' RDReqItem entries, each carrying this request's current ID.
                    tmp.BeginEdit()
                    ' Uses the current ID. A request that has not been saved yet keeps whatever ID
                    ' it has now, and a later change to ID stamps all these children again.
                    tmp.ID = ID
                    tmp.ItemID = tmpItm.ID
                    tmp.ItemName = tmpItm.Name
                    tmp.Side = tmpItm.Side
                    tmp.EndEdit()
                    ReqItems.Add(tmp)
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mirrors SelectedRequests for observations. It stores the reference, clears ReqObsItems and
    ''' adds one RDReqObsItem per entry, with no Side value and no dirty flag or event.
    ''' </summary>
    Public Property SelectedObservations() As RDObsItems
        Get
            Return mSelectedObss
        End Get
        Set(ByVal Value As RDObsItems)
            mSelectedObss = Value
            ' Clearing happens before the Nothing check, so assigning Nothing empties the
            ' observation items.
            ReqObsItems.Clear()
            If Not Value Is Nothing Then
                Dim tmp As RDReqObsItem
                Dim tmpItm As RDObsItem
                For Each tmpItm In Value
                    tmp = New RDReqObsItem
                    tmp.BeginEdit()
                    tmp.ID = ID
                    tmp.ItemID = tmpItm.ID
                    tmp.ItemName = tmpItm.Name
                    tmp.EndEdit()
                    ReqObsItems.Add(tmp)
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copies the patient's ID, names, title and both Medicare fields through the setters, each of
    ''' which only acts on a real change.
    ''' </summary>
    Public WriteOnly Property RequestedPatient() As PatientDetails
        Set(ByVal Value As PatientDetails)
            If Not Value Is Nothing Then
                PatientID = Value.ID
                PatientLName = Value.LastName
                PatientMedicare = Value.medicare
                PatientMedicareExt = Value.medicareExt
                PatientMName = Value.MiddleInitial
                PatientTitle = Value.Title
                PatientFName = Value.FirstName
            Else
                ' Passing Nothing clears the patient link: PatientID becomes 0 and all patient
                ' text fields become empty strings.
                PatientID = 0
                PatientLName = ""
                PatientMedicare = ""
                PatientMedicareExt = ""
                PatientMName = ""
                PatientTitle = ""
                PatientFName = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stores the reference as given with no comparison, so every assignment marks the object dirty
    ''' and raises CopiesChanged and PropertyChanged.
    ''' </summary>
    Public Property Copies() As RequestCopies
        Get
            Return mvarCopies
        End Get
        Set(ByVal Value As RequestCopies)
            mvarCopies = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnCopiesChanged(EventArgs.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Built on each read from the four patient name parts in the order title, first, middle, last,
    ''' with True passed as the last argument to GetPatientName.
    ''' </summary>
    Public ReadOnly Property PatientName() As String
        Get
            Return GetPatientName(PatientTitle, PatientFName, PatientMName, PatientLName, True)
        End Get
    End Property
    ''' <summary>
    ''' Built on each read. GetStaffName receives the order title, last, first, middle and then an
    ''' empty string, which differs from the order used for PatientName.
    ''' </summary>
    Public ReadOnly Property DoctorName() As String
        Get
            Return GetStaffName(DocTitle, DocLName, DocFName, DocMName, "")
        End Get
    End Property
    ''' <summary>
    ''' Uses the same case-insensitive comparison as the other text setters. It is stored in
    ''' mvarTextRequest, and mTextRequest is its snapshot.
    ''' </summary>
    Public Property TextRequest() As String
        Get
            Return mvarTextRequest
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTextRequest, Value, CompareMethod.Text) <> 0 Then
                mvarTextRequest = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTextRequestChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The single gate for PropertyChanged. While mIsEditing is True the event is dropped, and
    ''' EndEdit makes up for this with one "All" notification.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' Raised from CancelEdit when an uncommitted object is cancelled, so a listener can remove it.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
#End Region
#Region " Helper Method "
    ''' <summary>
    ''' Wraps a property name in event args so that each OnXxxChanged method can pass its change
    ''' through the editing gate.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        Me.OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
#End Region
#Region " OnChanged Methods "
    ''' <summary>
    ''' Every OnXxxChanged below follows the same order: first the specific event, which is never
    ''' held back, then PropertyChanged with the property name, which is held back during an edit.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        Me.OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnMDTestsChanged(ByVal e As EventArgs)
        RaiseEvent MDTestsChanged(Me, e)
        Me.OnPropertyChangedMethod("MDTests")
    End Sub

    Protected Sub OnMDPathNameChanged(ByVal e As EventArgs)
        RaiseEvent MDPathNameChanged(Me, e)
        Me.OnPropertyChangedMethod("MDPathName")
    End Sub

    Protected Sub OnIsMDDataChanged(ByVal e As EventArgs)
        RaiseEvent IsMDDataChanged(Me, e)
        Me.OnPropertyChangedMethod("IsMDData")
    End Sub

    Protected Sub OnReqDateChanged(ByVal e As EventArgs)
        RaiseEvent ReqDateChanged(Me, e)
        Me.OnPropertyChangedMethod("ReqDate")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnPatientTitleChanged(ByVal e As EventArgs)
        RaiseEvent PatientTitleChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientTitle")
    End Sub

    Protected Sub OnPatientLNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientLNameChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientLName")
    End Sub

    Protected Sub OnPatientFNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientFNameChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientFName")
    End Sub

    Protected Sub OnPatientMNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientMNameChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientMName")
    End Sub

    Protected Sub OnPatientMedicareChanged(ByVal e As EventArgs)
        RaiseEvent PatientMedicareChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientMedicare")
    End Sub

    Protected Sub OnPatientMedicareExtChanged(ByVal e As EventArgs)
        RaiseEvent PatientMedicareExtChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientMedicareExt")
    End Sub

    Protected Sub OnNotesChanged(ByVal e As EventArgs)
        RaiseEvent NotesChanged(Me, e)
        Me.OnPropertyChangedMethod("Notes")
    End Sub

    Protected Sub OnDocCodeChanged(ByVal e As EventArgs)
        RaiseEvent DocCodeChanged(Me, e)
        Me.OnPropertyChangedMethod("DocCode")
    End Sub

    Protected Sub OnDocTitleChanged(ByVal e As EventArgs)
        RaiseEvent DocTitleChanged(Me, e)
        Me.OnPropertyChangedMethod("DocTitle")
    End Sub

    Protected Sub OnDocLNameChanged(ByVal e As EventArgs)
        RaiseEvent DocLNameChanged(Me, e)
        Me.OnPropertyChangedMethod("DocLName")
    End Sub

    Protected Sub OnDocFNameChanged(ByVal e As EventArgs)
        RaiseEvent DocFNameChanged(Me, e)
        Me.OnPropertyChangedMethod("DocFName")
    End Sub

    Protected Sub OnDocMNameChanged(ByVal e As EventArgs)
        RaiseEvent DocMNameChanged(Me, e)
        Me.OnPropertyChangedMethod("DocMName")
    End Sub

    Protected Sub OnRadiologyIDChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyIDChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologyID")
    End Sub

    Protected Sub OnRadiologyCodeChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyCodeChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologyCode")
    End Sub

    Protected Sub OnRadiologyNameChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyNameChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologyName")
    End Sub

    Protected Sub OnRadiologyAddress1Changed(ByVal e As EventArgs)
        RaiseEvent RadiologyAddress1Changed(Me, e)
        Me.OnPropertyChangedMethod("RadiologyAddress1")
    End Sub

    Protected Sub OnRadiologyAddress2Changed(ByVal e As EventArgs)
        RaiseEvent RadiologyAddress2Changed(Me, e)
        Me.OnPropertyChangedMethod("RadiologyAddress2")
    End Sub

    Protected Sub OnRadiologySuburbChanged(ByVal e As EventArgs)
        RaiseEvent RadiologySuburbChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologySuburb")
    End Sub

    Protected Sub OnRadiologyStateChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyStateChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologyState")
    End Sub

    Protected Sub OnRadiologyPCodeChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyPCodeChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologyPCode")
    End Sub

    Protected Sub OnRadiologyCountryChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyCountryChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologyCountry")
    End Sub

    Protected Sub OnRadiologyPhoneChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyPhoneChanged(Me, e)
        Me.OnPropertyChangedMethod("RadiologyPhone")
    End Sub

    Protected Sub OnIsUrgentChanged(ByVal e As EventArgs)
        RaiseEvent IsUrgentChanged(Me, e)
        Me.OnPropertyChangedMethod("IsUrgent")
    End Sub
    Protected Sub OnDocIDChanged(ByVal e As EventArgs)
        RaiseEvent DocIDChanged(Me, e)
        Me.OnPropertyChangedMethod("DocID")
    End Sub
    Protected Sub OnCopiesChanged(ByVal e As EventArgs)
        RaiseEvent CopiesChanged(Me, e)
        Me.OnPropertyChangedMethod("Copies")
    End Sub
    Protected Sub OnTextRequestChanged(ByVal e As EventArgs)
        RaiseEvent TextRequestChanged(Me, e)
        Me.OnPropertyChangedMethod("TextRequest")
    End Sub
#End Region
#Region " other methods "
    ''' <summary>
    ''' Resets only mvarIsDirty. mIsEditableDirty is left alone, so a pending EndEdit can still
    ''' report "All".
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' Marks the object as no longer new. This affects IsNew but not mIsEditableNew, which only
    ''' EndEdit changes.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
#End Region
#Region " Editable Methods "
    ''' <summary>
    ''' True between SaveState and either EndEdit, CancelEdit or RestoreState. It holds back
    ''' PropertyChanged and blocks a second snapshot.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. While it is True, CancelEdit raises RemoveMe instead of
    ''' restoring state.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' A nested BeginEdit during an open session is ignored, so the first snapshot is the one that
    ''' CancelEdit restores.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            ' Starts the session with no changes recorded, so EndEdit raises "All" only for
            ' changes made after this point.
            mIsEditableDirty = False
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when no session is open. That makes a CancelEdit after EndEdit, or a second
    ''' CancelEdit, harmless.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' An object that was never committed is not restored. Listeners are told to remove it,
            ' and the edit flag is cleared directly.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' For an object that has been committed before, copies the snapshot back into the
                ' fields and closes the session. No change events are raised for the restored
                ' values.
                RestoreState()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs whether or not a session is open, so calling EndEdit without BeginEdit still marks the
    ''' object as committed.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        ' After the first commit, a later CancelEdit restores values instead of asking for
        ' removal.
        mIsEditableNew = False
        ' mIsEditing is already False here, so this "All" notification passes the gate in
        ' OnPropertyChanged.
        If mIsEditableDirty Then
            Me.OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        ' Cleared so that a following EndEdit with no new changes raises nothing.
        mIsEditableDirty = False
    End Sub
    ''' <summary>
    ''' The snapshot fields below mirror the mvar fields one to one. SaveState fills them and
    ''' RestoreState copies them back. ReqItems, ReqObsItems and the selection lists have no
    ''' snapshot fields, so changes to them remain after CancelEdit.
    ''' </summary>
    Private mID As Int32
    Private mReqDate As Date
    Private mPatientID As Int32
    Private mPatientTitle As String
    Private mPatientLName As String
    Private mPatientFName As String
    Private mPatientMName As String
    Private mPatientMedicare As String
    Private mPatientMedicareExt As String
    Private mNotes As String
    Private mDocCode As String
    Private mDocTitle As String
    Private mDocLName As String
    Private mDocFName As String
    Private mDocMName As String
    Private mRadiologyID As Int32
    Private mRadiologyCode As String
    Private mRadiologyName As String
    Private mRadiologyAddress1 As String
    Private mRadiologyAddress2 As String
    Private mRadiologySuburb As String
    Private mRadiologyState As String
    Private mRadiologyPCode As String
    Private mRadiologyCountry As String
    Private mRadiologyPhone As String
    Private mIsUrgent As Boolean
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Set by every recording setter and reset by BeginEdit and EndEdit. It is a per-session flag,
    ''' separate from the lasting mvarIsDirty.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mDocID As Int32
    Private mCopies As RequestCopies
    Private mMDTests As String
    Private mMDPathName As String
    Private mIsMDData As Boolean = False
    ''' <summary>
    ''' Opens the session by setting mIsEditing first, then copies every scalar field, including the
    ''' dirty and new flags, so that a cancel brings them back too.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mReqDate = mvarReqDate
        mPatientID = mvarPatientID
        mPatientTitle = mvarPatientTitle
        mPatientLName = mvarPatientLName
        mPatientFName = mvarPatientFName
        mPatientMName = mvarPatientMName
        mPatientMedicare = mvarPatientMedicare
        mPatientMedicareExt = mvarPatientMedicareExt
        mNotes = mvarNotes
        mDocCode = mvarDocCode
        mDocTitle = mvarDocTitle
        mDocLName = mvarDocLName
        mDocFName = mvarDocFName
        mDocMName = mvarDocMName
        mRadiologyID = mvarRadiologyID
        mRadiologyCode = mvarRadiologyCode
        mRadiologyName = mvarRadiologyName
        mRadiologyAddress1 = mvarRadiologyAddress1
        mRadiologyAddress2 = mvarRadiologyAddress2
        mRadiologySuburb = mvarRadiologySuburb
        mRadiologyState = mvarRadiologyState
        mRadiologyPCode = mvarRadiologyPCode
        mRadiologyCountry = mvarRadiologyCountry
        mRadiologyPhone = mvarRadiologyPhone
        mIsUrgent = mvarIsUrgent
        mMDTests = mvarMDTests
        mMDPathName = mvarMDPathName
        mIsMDData = mvarIsMDData
        mDocID = mvarDocID
        ' Copies only the reference. If the same RequestCopies object is changed in place during
        ' the edit, restoring it brings back that same changed object.
        mCopies = mvarCopies
        ' TextRequest's snapshot goes into mTextRequest, the field declared with the other
        ' variables, not into one of the fields in this region.
        mTextRequest = mvarTextRequest
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub
    ''' <summary>
    ''' Writes the fields directly instead of going through the properties. This avoids the dirty
    ''' marking and events, and it does not rewrite the IDs of the child items.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarReqDate = mReqDate
        mvarPatientID = mPatientID
        mvarPatientTitle = mPatientTitle
        mvarPatientLName = mPatientLName
        mvarPatientFName = mPatientFName
        mvarPatientMName = mPatientMName
        mvarPatientMedicare = mPatientMedicare
        mvarPatientMedicareExt = mPatientMedicareExt
        mvarNotes = mNotes
        mvarDocCode = mDocCode
        mvarDocTitle = mDocTitle
        mvarDocLName = mDocLName
        mvarDocFName = mDocFName
        mvarDocMName = mDocMName
        mvarRadiologyID = mRadiologyID
        mvarRadiologyCode = mRadiologyCode
        mvarRadiologyName = mRadiologyName
        mvarRadiologyAddress1 = mRadiologyAddress1
        mvarRadiologyAddress2 = mRadiologyAddress2
        mvarRadiologySuburb = mRadiologySuburb
        mvarRadiologyState = mRadiologyState
        mvarRadiologyPCode = mRadiologyPCode
        mvarRadiologyCountry = mRadiologyCountry
        mvarRadiologyPhone = mRadiologyPhone
        mvarIsUrgent = mIsUrgent
        mvarMDTests = mMDTests
        mvarMDPathName = mMDPathName
        mvarIsMDData = mIsMDData
        ' IsDirty and IsNew go back to what they were at BeginEdit, which undoes any dirty marking
        ' made during the cancelled session.
        mvarIsDirty = mIsDirty
        mvarDocID = mDocID
        mvarCopies = mCopies
        mvarTextRequest = mTextRequest
        mvarIsNew = mIsNew
        ' Closes the session last, so no PropertyChanged can slip out while the fields are being
        ' restored.
        mIsEditing = False
    End Sub
#End Region

    ''' <summary>
    ''' The type argument is not used. Each call returns a new RadiologyRequestDBLayer.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As Type) As ISearchableObject Implements ISearchableObjectProvider.getSearchableObject
        Return New RadiologyRequestDBLayer
    End Function
End Class

#End Region
