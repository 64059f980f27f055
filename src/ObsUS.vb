''' <summary>
''' One ultrasound scan of a pregnancy (OBSTETRIC_US row), held in ObsUSS and saved by ObstetricDBLayer;
''' ObsID is the pregnancy's POBS_ID.
''' </summary>
Public Class ObsUS
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' ID and ObsID start at -1; assigning -1 to a fresh scan is no change, so nothing is raised
    ''' and IsDirty stays False.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarObsID As Integer = -1
    Private mvarUSDate As Date
    Private mvarWeeks As String
    Private mvarComments As String
    ''' <summary>
    ''' mvarIsDirty marks the scan for saving and is cleared by clearDirty or a CancelEdit restore;
    ''' mvarIsNew starts True and is cleared by clearNew or that restore.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mObsID As Integer
    Private mUSDate As Date
    Private mWeeks As String
    Private mComments As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Shows whether any setter ran since the last BeginEdit or EndEdit; only EndEdit reads it.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals compares boxed values exactly, so for Weeks and Comments a change of
            ' case, or Nothing to "", counts as a change.
            If Not Object.Equals(mvarID, Value) Then
                mvarID = Value
                ' The flags are set before the event so handlers see IsDirty True and the new
                ' value.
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

    Public Property USDate() As Date
        Get
            Return mvarUSDate
        End Get
        Set(ByVal Value As Date)
            ' Until set, USDate holds Date.MinValue, the Date default; setting that same value
            ' raises nothing.
            If Not Object.Equals(mvarUSDate, Value) Then
                mvarUSDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUSDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Weeks() As String
        Get
            Return mvarWeeks
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarWeeks, Value) Then
                mvarWeeks = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWeeksChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return mvarComments
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarComments, Value) Then
                mvarComments = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCommentsChanged(System.EventArgs.Empty)
            End If
        End Set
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
    Public Event USDateChanged As System.EventHandler
    Public Event WeeksChanged As System.EventHandler
    Public Event CommentsChanged As System.EventHandler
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
    ''' The specific event is raised even during an open edit; the PropertyChanged after it is held
    ''' back until EndEdit.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnObsIDChanged(ByVal e As System.EventArgs)
        RaiseEvent ObsIDChanged(Me, e)
        OnPropertyChangedMethod("ObsID")
    End Sub

    Protected Sub OnUSDateChanged(ByVal e As System.EventArgs)
        RaiseEvent USDateChanged(Me, e)
        OnPropertyChangedMethod("USDate")
    End Sub

    Protected Sub OnWeeksChanged(ByVal e As System.EventArgs)
        RaiseEvent WeeksChanged(Me, e)
        OnPropertyChangedMethod("Weeks")
    End Sub

    Protected Sub OnCommentsChanged(ByVal e As System.EventArgs)
        RaiseEvent CommentsChanged(Me, e)
        OnPropertyChangedMethod("Comments")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' mIsEditableNew is not touched, so cancelling the first edit still raises RemoveMe.
    ''' </summary>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Cleared only by EndEdit; while True, CancelEdit raises RemoveMe instead of restoring the
    ''' snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Resetting here means EndEdit reports only changes made inside this edit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' The values set during the edit are kept, and mIsEditableNew stays True.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' Fields and both flags go back without any change events; mIsEditableDirty stays
                ' as it was until the next BeginEdit.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' This must come before the "All" event, or OnPropertyChanged would hold that event back.
        ' Example: BeginEdit, then Weeks "12" and Comments "ok" raise WeeksChanged and
        ' CommentsChanged; EndEdit raises one PropertyChanged named "All".
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mObsID = mvarObsID
        mUSDate = mvarUSDate
        mWeeks = mvarWeeks
        mComments = mvarComments
        ' The flags are in the snapshot, so a clearDirty or clearNew made during the edit is
        ' undone by CancelEdit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarObsID = mObsID
        mvarUSDate = mUSDate
        mvarWeeks = mWeeks
        mvarComments = mComments
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region

End Class
