''' <summary>
''' One baby of a pregnancy (OBSTETRIC_BABY row), held in ObsBabies and saved by ObstetricDBLayer; ObsID
''' is the pregnancy's POBS_ID. The baby's name is a Name object that the data layer fills in place.
''' </summary>
Public Class ObsBaby
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' ID and ObsID start at -1 rather than 0; each setter compares against the current value, so
    ''' assigning -1 to a fresh baby raises nothing and leaves IsDirty False.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarObsID As Integer = -1
    Private mvarSex As String
    Private mvarWeight As Single
    Private mvarApgar1 As String
    Private mvarApgar5 As String
    ''' <summary>
    ''' mvarIsDirty is the save flag, cleared only by clearDirty or by CancelEdit restoring a
    ''' snapshot; mvarIsNew starts True and is cleared only by clearNew or by that same restore.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mObsID As Integer
    Private mSex As String
    Private mWeight As Single
    Private mApgar1 As String
    Private mApgar5 As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Records whether any setter ran since the last BeginEdit or EndEdit; EndEdit uses it to
    ''' decide whether to raise its single "All" notification.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals boxes both values and compares them exactly, so for the String
            ' properties a change of case, or Nothing replaced by "", counts as a change here,
            ' unlike in Name.
            If Not Object.Equals(mvarID, Value) Then
                mvarID = Value
                ' Both flags are set before the event is raised, so handlers already see the new
                ' value and IsDirty True.
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ObsID() As Integer
        Get
            Return mvarObsID
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarObsID, Value) Then
                mvarObsID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObsIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Sex() As String
        Get
            Return mvarSex
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarSex, Value) Then
                mvarSex = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSexChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Weight() As Single
        Get
            Return mvarWeight
        End Get
        Set(ByVal Value As Single)
            If Not Object.Equals(mvarWeight, Value) Then
                mvarWeight = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWeightChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Apgar1() As String
        Get
            Return mvarApgar1
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarApgar1, Value) Then
                mvarApgar1 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnApgar1Changed(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Apgar5() As String
        Get
            Return mvarApgar5
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarApgar5, Value) Then
                mvarApgar5 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnApgar5Changed(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Name is created with the baby and never replaced. Its edits raise nothing here and do
    ''' not set this object's IsDirty, since Name keeps its own isDirty. They are not in the
    ''' BeginEdit snapshot either, so CancelEdit leaves them in place.
    ''' </summary>
    Private mvarName As New Name

    Public ReadOnly Property Name() As Name
        Get
            Return mvarName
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
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    Public Event IDChanged As System.EventHandler
    Public Event ObsIDChanged As System.EventHandler
    Public Event SexChanged As System.EventHandler
    Public Event WeightChanged As System.EventHandler
    Public Event Apgar1Changed As System.EventHandler
    Public Event Apgar5Changed As System.EventHandler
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

    ''' <summary>
    ''' The specific event is raised even while an edit is open; only the PropertyChanged that
    ''' follows is held back by OnPropertyChanged.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnObsIDChanged(ByVal e As System.EventArgs)
        RaiseEvent ObsIDChanged(Me, e)
        OnPropertyChangedMethod("ObsID")
    End Sub

    Protected Sub OnSexChanged(ByVal e As System.EventArgs)
        RaiseEvent SexChanged(Me, e)
        OnPropertyChangedMethod("Sex")
    End Sub

    Protected Sub OnWeightChanged(ByVal e As System.EventArgs)
        RaiseEvent WeightChanged(Me, e)
        OnPropertyChangedMethod("Weight")
    End Sub

    Protected Sub OnApgar1Changed(ByVal e As System.EventArgs)
        RaiseEvent Apgar1Changed(Me, e)
        OnPropertyChangedMethod("Apgar1")
    End Sub

    Protected Sub OnApgar5Changed(ByVal e As System.EventArgs)
        RaiseEvent Apgar5Changed(Me, e)
        OnPropertyChangedMethod("Apgar5")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' clearNew does not touch mIsEditableNew, so cancelling the first edit still raises RemoveMe
    ''' even after clearNew.
    ''' </summary>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' mIsEditableNew is separate from IsNew: it stays True until the first EndEdit and decides
    ''' only whether CancelEdit removes the object or restores its snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Clearing the flag here means EndEdit reports only changes made during this edit, not
            ' ones made before BeginEdit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' The fields are not restored on this path, so the values set during the edit
                ' stay. mIsEditableNew also stays True, so a later cancel would raise RemoveMe
                ' again.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState also puts back IsDirty and IsNew and raises no change events;
                ' mIsEditableDirty keeps its value until the next BeginEdit.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing must be cleared before "All" is raised, or OnPropertyChanged would hold it
        ' back too. Example: BeginEdit, then Sex "M" and Weight 3.2 raise SexChanged and
        ' WeightChanged at once; EndEdit then raises one PropertyChanged named "All".
        mIsEditing = False
        mIsEditableNew = False
        ' Called without a prior BeginEdit, this still raises "All" if any setter ran since the
        ' flag was last cleared.
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mObsID = mvarObsID
        mSex = mvarSex
        mWeight = mvarWeight
        mApgar1 = mvarApgar1
        mApgar5 = mvarApgar5
        ' Both flags are in the snapshot, so a clearDirty or clearNew made during the edit is
        ' undone by CancelEdit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarObsID = mObsID
        mvarSex = mSex
        mvarWeight = mWeight
        mvarApgar1 = mApgar1
        mvarApgar5 = mApgar5
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region

End Class
