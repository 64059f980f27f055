''' <summary>
''' One observation asked for on a radiology request (an RD_OBSERVATION_ISSUED row). ID is the
''' request's ID; ItemID and ItemName are the observation (RD_OBSERVATION_MASTER).
''' </summary>
Public Class RDReqObsItem
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

#Region " Protected Storage "
    ''' <summary>
    ''' The request's ID, pushed down from the request; setId changes it silently, unlike the ID
    ''' setter, which marks the item dirty and raises events.
    ''' </summary>
    Private mvarID As Integer
    Private mvarItemID As Integer
    Private mvarItemName As String
    ''' <summary>
    ''' mvarIsDirty follows change since the last clearDirty by the data layer; mIsEditableDirty
    ''' follows change only inside the current edit.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    ''' <summary>
    ''' True until clearNew; RDReqObsItemDBLayer.Save writes an insert only for a new item and then
    ''' clears this flag.
    ''' </summary>
    Private mvarIsNew As Boolean = True
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

#End Region

#Region " Properties "
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ItemID() As Integer
        Get
            Return mvarItemID
        End Get
        Set(ByVal Value As Integer)
            If mvarItemID <> Value Then
                mvarItemID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnItemIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ItemName() As String
        Get
            Return mvarItemName
        End Get
        Set(ByVal Value As String)
            ' The comparison ignores case and counts Nothing as "", so setting "ct head" over "CT
            ' HEAD" leaves the value, the dirty flags and the events untouched.
            If StrComp(mvarItemName, Value, CompareMethod.Text) <> 0 Then
                mvarItemName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnItemNameChanged(EventArgs.Empty)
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
#End Region

#Region " ISearchableObjectProvider "
    ''' <summary>
    ''' The type argument is ignored. Every call returns a new RDReqObsItemDBLayer.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Return New RDReqObsItemDBLayer
    End Function
#End Region

#Region " Property Changed Events "
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event ItemIDChanged As EventHandler
    Public Event ItemNameChanged As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, per-property notices are held back; EndEdit sends one "All".
        If Not mIsEditing Then
            ' RDReqItems-style lists turn this into an ItemChanged list notice at the item's
            ' index.
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        ' Raised whether or not an edit is open; only the PropertyChanged that follows waits for
        ' EndEdit.
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnItemIDChanged(ByVal e As EventArgs)
        RaiseEvent ItemIDChanged(Me, e)
        OnPropertyChangedMethod("ItemID")
    End Sub

    Protected Sub OnItemNameChanged(ByVal e As EventArgs)
        RaiseEvent ItemNameChanged(Me, e)
        OnPropertyChangedMethod("ItemName")
    End Sub

#End Region

#Region " Commands "
    ''' <summary>
    ''' Called by the data layer once the values it read or wrote are the stored state.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    Public Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub
#End Region

#Region " IEditableObject "
    ''' <summary>
    ''' Marks an open edit; OnPropertyChanged holds back notices while this is True.
    ''' </summary>
    Private mIsEditing As Boolean = False
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Separate from IsNew: it turns False at the first EndEdit, after which CancelEdit restores
    ''' the snapshot rather than asking to be removed.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Nested BeginEdit calls keep the first snapshot.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                ' The owning list removes the item on RemoveMe; the fields are left as they are,
                ' not restored.
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Must be cleared before the "All" notice, which would otherwise be dropped.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' Sent once for the whole edit and only if some setter changed a value meanwhile.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' The snapshot also keeps IsDirty and IsNew, so a cancel brings both back to their state at
    ''' BeginEdit.
    ''' </summary>
    Private mID As Integer
    Private mItemID As Integer
    Private mItemName As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mItemID = mvarItemID
        mItemName = mvarItemName
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Puts back the snapshot silently and ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarItemID = mItemID
        mvarItemName = mItemName
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region
End Class
