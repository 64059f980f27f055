' Holds one allergy record for a patient and tracks whether it has changed, raising change events
' as it goes. It also lets a data-binding host edit it as a transaction through IEditableObject,
' and it hands a search provider an AllergyDBLayer. Property setters write to the mvar fields,
' mark the record dirty and raise a per-property event followed by PropertyChanged. BeginEdit
' copies the mvar fields into the matching m fields. CancelEdit either copies them back or asks
' the owner to drop the record, and EndEdit sends one combined PropertyChanged notice.
Option Strict Off
Option Explicit On
Public Class Allergy
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' The mvar fields hold the live values. ID and PatientID start at -1 and IsNew starts True
    ''' until clearNew is called.
    ''' </summary>
    Private mvarID As Int32 = -1
    Private mvarPatientID As Int32 = -1
    Private mvarType As AllergyType
    Private mvarReaction As String
    Private mvarWarnings As String
    Private mvarNotes As String
    Private mvarAllergyName As String
    Private mvarAllergyRef As String
    Private mvarActive As Boolean = False
    Private mvarTextOnly As Boolean = False
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean = True
    Private mvarNonDrug As Boolean
    Private mvarAllergyCode As String
    ''' <summary>
    ''' Neither mDateAdded nor mvarTextOnly has a backup field, so CancelEdit leaves both as they
    ''' are.
    ''' </summary>
    Private mvarAppointmentID As Nullable(Of Int32)
    Private mDateAdded As Nullable(Of DateTime)

    ''' <summary>
    ''' These are snapshot copies of the mvar fields, filled by SaveState and read back by
    ''' RestoreState.
    ''' </summary>
    Private mID As Int32
    Private mPatientID As Int32
    Private mType As AllergyType
    Private mReaction As String
    Private mWarnings As String
    Private mNotes As String
    Private mAllergyName As String
    Private mAllergyRef As String
    Private mActive As Boolean = False
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' This flag is set by every setter and by setId and setPatientId, and BeginEdit clears it.
    ''' EndEdit uses it to decide whether to send the combined "All" notice, and clearDirty does not
    ''' reset it.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mNonDrug As Boolean
    Private mAllergyCode As String
    Private mAppointmentID As Nullable(Of Int32)

    Public ReadOnly Property ID() As Int32
        Get
            ID = mvarID
        End Get
    End Property

    Public Property PatientID() As Int32
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Int32)
            ' A setter only marks the record dirty and raises events when the value really
            ' differs, so setting the same number again does nothing.
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Type() As AllergyType
        Get
            Type = mvarType
        End Get
        Set(ByVal Value As AllergyType)
            If mvarType <> Value Then
                mvarType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTypeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AllergyName() As String
        Get
            ' The getter returns an upper-cased copy while the field keeps the case it was given.
            AllergyName = UCase(mvarAllergyName)
        End Get
        Set(ByVal Value As String)
            ' Because Option Strict is Off, StrComp's Integer result is read as a Boolean. A
            ' result of 0, meaning equal when case is ignored, becomes False. So changing "peanut"
            ' to "Peanut" keeps the old text and raises no event.
            If StrComp(mvarAllergyName, Value, CompareMethod.Text) Then
                mvarAllergyName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAllergyNameChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AllergyRef() As String
        Get
            AllergyRef = mvarAllergyRef
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAllergyRef, Value, CompareMethod.Text) Then
                mvarAllergyRef = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAllergyRefChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Reaction() As String
        Get
            Reaction = mvarReaction
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarReaction, Value, CompareMethod.Text) Then
                mvarReaction = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReactionChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Warnings() As String
        Get
            Warnings = mvarWarnings
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWarnings, Value, CompareMethod.Text) Then
                mvarWarnings = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWarningsChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Active = mvarActive
        End Get
        Set(ByVal Value As Boolean)
            If mvarActive <> Value Then
                mvarActive = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActiveChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Notes() As String
        Set(ByVal Value As String)
            If StrComp(mvarNotes, Value, CompareMethod.Text) Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(System.EventArgs.Empty)
            End If
        End Set
        Get
            Notes = mvarNotes
        End Get
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    Public ReadOnly Property TextOnly() As Boolean
        Get
            Return mvarTextOnly
        End Get
    End Property

    Public Property NonDrug() As Boolean
        Get
            Return mvarNonDrug
        End Get
        Set(ByVal Value As Boolean)
            ' This setter has no equality check. Assigning the current value still marks the
            ' record dirty and raises NonDrugChanged.
            mvarNonDrug = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnNonDrugChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property AppointmentID() As Nullable(Of Int32)
        Get
            Return mvarAppointmentID
        End Get
        Set(ByVal Value As Nullable(Of Int32))
            ' AppointmentID and AllergyCode mark the record dirty but raise no change event.
            mvarAppointmentID = Value
            mvarIsDirty = True
            mIsEditableDirty = True
        End Set
    End Property

    Public Property AllergyCode() As String
        Get
            AllergyCode = mvarAllergyCode
        End Get
        Set(ByVal Value As String)
            mvarAllergyCode = Value
            mvarIsDirty = True
            mIsEditableDirty = True
        End Set
    End Property

    Public Property DateAdded() As Nullable(Of DateTime)
        Get
            Return mDateAdded
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            ' Setting DateAdded changes neither dirty flag and raises no event.
            mDateAdded = Value
        End Set
    End Property

#Region "Property Changed Events"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' RemoveMe is raised only by CancelEdit on a record that has never finished an edit. It lets
    ''' the owning list discard the record.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    Public Event IDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event TypeChanged As System.EventHandler
    Public Event ReactionChanged As System.EventHandler
    Public Event WarningsChanged As System.EventHandler
    Public Event NotesChanged As System.EventHandler
    Public Event AllergyNameChanged As System.EventHandler
    Public Event AllergyRefChanged As System.EventHandler
    Public Event ActiveChanged As System.EventHandler
    Public Event NonDrugChanged As System.EventHandler
#End Region


    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' PropertyChanged is held back while an edit is open, but the per-property events are
        ' raised before this point and still fire. Listeners to PropertyChanged instead get the
        ' one "All" notice from EndEdit.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent TypeChanged(Me, e)
        OnPropertyChangedMethod("Type")
    End Sub

    Protected Sub OnReactionChanged(ByVal e As System.EventArgs)
        RaiseEvent ReactionChanged(Me, e)
        OnPropertyChangedMethod("Reaction")
    End Sub

    Protected Sub OnWarningsChanged(ByVal e As System.EventArgs)
        RaiseEvent WarningsChanged(Me, e)
        OnPropertyChangedMethod("Warnings")
    End Sub

    Protected Sub OnActiveChanged(ByVal e As System.EventArgs)
        RaiseEvent ActiveChanged(Me, e)
        OnPropertyChangedMethod("Active")
    End Sub

    Protected Sub OnNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub

    Protected Sub OnAllergyNameChanged(ByVal e As System.EventArgs)
        RaiseEvent AllergyNameChanged(Me, e)
        OnPropertyChangedMethod("AllergyName")
    End Sub

    Protected Sub OnAllergyRefChanged(ByVal e As System.EventArgs)
        RaiseEvent AllergyRefChanged(Me, e)
        OnPropertyChangedMethod("AllergyRef")
    End Sub

    Protected Sub OnNonDrugChanged(ByVal e As System.EventArgs)
        RaiseEvent NonDrugChanged(Me, e)
        OnPropertyChangedMethod("NonDrug")
    End Sub

    ''' <summary>
    ''' Unlike the PatientID setter, setId and setPatientId always mark the record dirty and raise
    ''' their events, even when the id is unchanged.
    ''' </summary>
    Public Sub setId(ByVal id As Integer)
        mvarID = id
        mvarIsDirty = True
        mIsEditableDirty = True
        OnIDChanged(System.EventArgs.Empty)
    End Sub

    Public Sub setPatientId(ByVal id As Integer)
        mvarPatientID = id
        mvarIsDirty = True
        mIsEditableDirty = True
        OnPatientIDChanged(System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' This clears only the persisted dirty flag, so a pending "All" notice from an open edit is
    ''' kept.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    Public Sub setTextOnly(ByVal bool As Boolean)
        mvarTextOnly = bool
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' This flag stays True until the first EndEdit, which is how CancelEdit tells an unconfirmed
    ''' new record apart from an existing one.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A nested BeginEdit is ignored, so the snapshot from the first call is kept. SaveState
        ' also sets mIsEditing, which the next BeginEdit checks.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' For a never-committed record the fields are not restored. The record asks its owner
            ' to remove it and then simply leaves edit mode.
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState copies the snapshot back without raising any event. For example,
                ' Reaction changed from "Hives" to "Rash" inside an edit returns silently to
                ' "Hives", including the dirty and new flags saved at BeginEdit.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' EndEdit ends the edit mode even if BeginEdit was never called. After the first EndEdit,
        ' later cancels restore the snapshot instead of raising RemoveMe.
        mIsEditing = False
        mIsEditableNew = False
        ' Listeners receive one notice named "All" rather than one per changed field, and only if
        ' a setter ran during the edit.
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' mIsEditing must be set here, because it is the flag BeginEdit, CancelEdit and
        ' OnPropertyChanged all check.
        mIsEditing = True
        ' Save the current state of the object in case I need to rollback the changes
        mID = mvarID
        mPatientID = mvarPatientID
        mType = mvarType
        mReaction = mvarReaction
        mWarnings = mvarWarnings
        mActive = mvarActive
        mNotes = mvarNotes
        mAllergyName = mvarAllergyName
        mAllergyRef = mvarAllergyRef
        mNonDrug = mvarNonDrug
        mAppointmentID = mvarAppointmentID
        mAllergyCode = mvarAllergyCode
        ' The dirty and new flags are saved too, so a cancelled edit also rolls back any
        ' clearDirty or clearNew made during it.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        ' Restore the backup copy of the object's state
        mvarID = mID
        mvarPatientID = mPatientID
        mvarType = mType
        mvarReaction = mReaction
        mvarWarnings = mWarnings
        mvarNotes = mNotes
        mvarAllergyName = mAllergyName
        mvarAllergyRef = mAllergyRef
        mvarActive = mActive
        mvarIsDirty = mIsDirty
        mvarNonDrug = mNonDrug
        mvarAppointmentID = mAppointmentID
        mvarAllergyCode = mAllergyCode
        mvarIsNew = mIsNew
        ' mIsEditableDirty is not reset here, so a change made in a cancelled edit can still
        ' trigger an "All" notice at a later EndEdit unless BeginEdit runs first.
        mIsEditing = False
    End Sub

#End Region

#Region "ISearchableObjectProvider"
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' The type argument is not used. Every call returns a new AllergyDBLayer.
        Return New AllergyDBLayer()
    End Function
#End Region

End Class
