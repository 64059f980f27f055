''' <summary>
''' One observation that can be asked for on a pathology request (a PD_OBSERVATION_MASTER row).
''' </summary>
Public Class Observations
    Implements System.ComponentModel.IEditableObject

#Region " Protected Storage "
    ''' <summary>
    ''' Stays -1 until a value is assigned. Assigning through ID marks the object dirty and raises
    ''' events; setId stores the key without either.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarName As String
    Private mvarIsDirty As Boolean = False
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
            ' A value equal to the current one is ignored, so no dirty flag and no events. A real
            ' change raises IDChanged and then PropertyChanged("ID"); the latter is held back
            ' while an edit is open.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            ' StrComp with Text compare ignores case and treats Nothing as "". So "abc" to "ABC",
            ' or Nothing to "", counts as no change: the new value is not stored and nothing is
            ' marked dirty.
            If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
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

#Region " Property Changed Events "
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event NameChanged As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, per-property notices are held back; EndEdit sends one "All".
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The per-property event fires even during an edit; only PropertyChanged is withheld until
    ''' EndEdit.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

#End Region

#Region " Commands "
    ''' <summary>
    ''' Called by the data layer once the values it read or wrote are the stored state.
    ''' </summary>
    Public Sub clearDirty()
        ' Only the data flag is cleared; mIsEditableDirty still decides whether EndEdit sends
        ' "All".
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Unlike the ID setter, this leaves the dirty flags alone and raises no events.
    ''' </summary>
    Public Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub
#End Region

#Region " IEditableObject "
    ''' <summary>
    ''' Set by SaveState. Cleared by EndEdit, by RestoreState, or by CancelEdit on an item that is
    ''' still new to the edit.
    ''' </summary>
    Private mIsEditing As Boolean = False
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Separate from mvarIsNew. It stays true until the first EndEdit, so cancelling a
    ''' never-confirmed item removes it instead of restoring it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            ' Reset after the snapshot so that EndEdit sends "All" only if a property changed
            ' within this edit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                ' The values are not restored here. ObservationsCollection handles RemoveMe by
                ' taking the item out of the list.
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Runs even without BeginEdit. Once it clears the new flag, any later CancelEdit restores
        ' the snapshot rather than removing the item.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Snapshot taken by SaveState and put back by RestoreState on CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mName As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mName = mvarName
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Puts back the snapshot silently and ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        ' Raises no change events. mIsEditableDirty is not reset here; the next BeginEdit clears
        ' it.
        mvarID = mID
        mvarName = mName
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region
End Class
