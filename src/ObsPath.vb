''' <summary>
''' One set of later pathology results of a pregnancy (OBSTETRIC_PATH row), held in ObsPaths and saved by
''' ObstetricDBLayer; ObsID is the pregnancy's POBS_ID.
''' </summary>
Public Class ObsPath
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' ID and ObsID start at -1 rather than 0; assigning -1 to a fresh ObsPath is no change, so
    ''' nothing is raised and IsDirty stays False.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarObsID As Integer = -1
    Private mvarHb As String
    Private mvarGluc As String
    Private mvarAb As String
    Private mvarGBS As String
    ''' <summary>
    ''' Until it is set, this holds the Date default, Date.MinValue; assigning that same value
    ''' raises nothing.
    ''' </summary>
    Private mvarDate As Date
    Private mvarGDM As String
    Private mvarCTG As String
    ''' <summary>
    ''' mvarIsDirty is the save flag, set by every setter and cleared by clearDirty or a CancelEdit
    ''' restore; mvarIsNew starts True and falls only through clearNew or that restore.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mObsID As Integer
    Private mHb As String
    Private mGluc As String
    Private mAb As String
    Private mGBS As String
    Private mDate As Date
    Private mGDM As String
    Private mCTG As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Set by every setter whether or not an edit is open; BeginEdit and EndEdit reset it, and
    ''' EndEdit reads it first to decide on the "All" notification.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals compares the boxed values exactly, so for the String results such as
            ' Hb or GBS, "neg" to "Neg" or Nothing to "" counts as a change and marks the row
            ' dirty.
            If Not Object.Equals(mvarID, Value) Then
                mvarID = Value
                ' The flags are set before the event so any handler already sees IsDirty True and
                ' the new value.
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

    Public Property Hb() As String
        Get
            Return mvarHb
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarHb, Value) Then
                mvarHb = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHbChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Gluc() As String
        Get
            Return mvarGluc
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarGluc, Value) Then
                mvarGluc = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGlucChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Ab() As String
        Get
            Return mvarAb
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarAb, Value) Then
                mvarAb = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAbChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property GBS() As String
        Get
            Return mvarGBS
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarGBS, Value) Then
                mvarGBS = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGBSChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The brackets are needed because Date is a keyword; the notifications still carry the plain
    ''' name "Date".
    ''' </summary>
    Public Property [Date]() As Date
        Get
            Return mvarDate
        End Get
        Set(ByVal Value As Date)
            If Not Object.Equals(mvarDate, Value) Then
                mvarDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property GDM() As String
        Get
            Return mvarGDM
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarGDM, Value) Then
                mvarGDM = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGDMChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CTG() As String
        Get
            Return mvarCTG
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarCTG, Value) Then
                mvarCTG = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCTGChanged(System.EventArgs.Empty)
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
    Public Event HbChanged As System.EventHandler
    Public Event GlucChanged As System.EventHandler
    Public Event AbChanged As System.EventHandler
    Public Event GBSChanged As System.EventHandler
    Public Event DateChanged As System.EventHandler
    Public Event GDMChanged As System.EventHandler
    Public Event CTGChanged As System.EventHandler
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
    ''' The specific event goes out at once even during an open edit; only the PropertyChanged after
    ''' it is held back.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnObsIDChanged(ByVal e As System.EventArgs)
        RaiseEvent ObsIDChanged(Me, e)
        OnPropertyChangedMethod("ObsID")
    End Sub

    Protected Sub OnHbChanged(ByVal e As System.EventArgs)
        RaiseEvent HbChanged(Me, e)
        OnPropertyChangedMethod("Hb")
    End Sub

    Protected Sub OnGlucChanged(ByVal e As System.EventArgs)
        RaiseEvent GlucChanged(Me, e)
        OnPropertyChangedMethod("Gluc")
    End Sub

    Protected Sub OnAbChanged(ByVal e As System.EventArgs)
        RaiseEvent AbChanged(Me, e)
        OnPropertyChangedMethod("Ab")
    End Sub

    Protected Sub OnGBSChanged(ByVal e As System.EventArgs)
        RaiseEvent GBSChanged(Me, e)
        OnPropertyChangedMethod("GBS")
    End Sub

    Protected Sub OnDateChanged(ByVal e As System.EventArgs)
        RaiseEvent DateChanged(Me, e)
        OnPropertyChangedMethod("Date")
    End Sub

    Protected Sub OnGDMChanged(ByVal e As System.EventArgs)
        RaiseEvent GDMChanged(Me, e)
        OnPropertyChangedMethod("GDM")
    End Sub

    Protected Sub OnCTGChanged(ByVal e As System.EventArgs)
        RaiseEvent CTGChanged(Me, e)
        OnPropertyChangedMethod("CTG")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' This leaves mIsEditableNew alone, so cancelling the first edit still asks the list to drop
    ''' the object.
    ''' </summary>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit and is independent of IsNew; it decides only whether
    ''' CancelEdit raises RemoveMe or restores the snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Resetting here limits the later "All" notification to changes made inside this edit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' Nothing is restored here. Example: a new ObsPath gets BeginEdit, then Hb "110",
                ' which raises HbChanged at once; CancelEdit then raises RemoveMe, Hb is still
                ' "110", and no PropertyChanged is raised.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState puts back the results, date and both flags without raising any
                ' events; mIsEditableDirty is left as it was until the next BeginEdit.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing is cleared first so the "All" event below is not itself held back. After
        ' this, mIsEditableNew is False, so later cancels restore rather than remove.
        mIsEditing = False
        mIsEditableNew = False
        ' Without a prior BeginEdit, this still raises "All" if any setter ran since the flag was
        ' last cleared.
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mObsID = mvarObsID
        mHb = mvarHb
        mGluc = mvarGluc
        mAb = mvarAb
        mGBS = mvarGBS
        mDate = mvarDate
        mGDM = mvarGDM
        mCTG = mvarCTG
        ' The flags are copied too, so a clearDirty or clearNew made during the edit is undone by
        ' CancelEdit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarObsID = mObsID
        mvarHb = mHb
        mvarGluc = mGluc
        mvarAb = mAb
        mvarGBS = mGBS
        mvarDate = mDate
        mvarGDM = mGDM
        mvarCTG = mCTG
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' The edit is closed without any notification, so bound views are not told the values went
        ' back.
        mIsEditing = False
    End Sub
#End Region

End Class
