' Holds one downloader entry: a display name, an executable path with parameters, a download
' folder, a start-in folder, an ID, a delete flag and a selection flag. It also tracks whether the
' entry is new or has unsaved changes. Each setter that takes effect marks the entry dirty, raises
' its own change event and then PropertyChanged, which is held back while an edit is open.
' BeginEdit snapshots the fields; CancelEdit restores them, or raises RemoveMe for an entry never
' committed by EndEdit; EndEdit closes the edit and announces any change once.
Option Strict On

Imports System.IO
Imports System.ComponentModel
Public Class Downloader
    Implements IEditableObject

#Region " Data "

    Private mvarName As String
    Private mvarExecPath As String
    Private mvarParameters As String
    Private mvarDownloadFolder As String
    Private mvarStartInFolder As String
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A freshly constructed entry counts as new until the owning collection calls clearNew after
    ''' loading or saving it.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarID As Integer
    Private mvarToDelete As Boolean
    ''' <summary>
    ''' New entries start selected, so processing includes them unless someone clears the flag.
    ''' </summary>
    Private mvarIsSelected As Boolean = True

#End Region

#Region "Extra data"

    Public ReadOnly Property ExecName() As String
        Get
            ' When ExecPath is Nothing or only spaces the If is skipped and the property returns
            ' its default, Nothing; otherwise it returns the file-name part, e.g. C:\Tools\get.exe
            ' gives get.exe.
            If Trim(ExecPath) <> "" Then
                ExecName = Path.GetFileName(ExecPath)
            End If
        End Get
    End Property

#End Region

#Region " Properties "

    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text makes the comparison case-insensitive, so changing "abc" to "ABC"
            ' counts as no change: the old casing stays and nothing is marked dirty; the other
            ' string setters behave the same way.
            If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then   'Don't set if no change(prevents setting dirty flag)
                mvarName = Value
                mvarIsDirty = True
                ' mvarIsDirty is the lasting flag the collection checks on save, while
                ' mIsEditableDirty only records a change inside the current edit so EndEdit knows
                ' whether to announce it.
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ExecPath() As String
        Get
            ExecPath = mvarExecPath
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarExecPath, Value, CompareMethod.Text) <> 0 Then   'Don't set if no change(prevents setting dirty flag)
                mvarExecPath = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnExecPathChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Parameters() As String
        Get
            Parameters = mvarParameters
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarParameters, Value, CompareMethod.Text) <> 0 Then   'Don't set if no change(prevents setting dirty flag)
                mvarParameters = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnParametersChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DownloadFolder() As String
        Get
            DownloadFolder = mvarDownloadFolder
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDownloadFolder, Value, CompareMethod.Text) <> 0 Then   'Don't set if no change(prevents setting dirty flag)
                mvarDownloadFolder = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDownloadFolderChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property StartInFolder() As String
        Get
            StartInFolder = mvarStartInFolder
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarStartInFolder, Value, CompareMethod.Text) <> 0 Then   'Don't set if no change(prevents setting dirty flag)
                mvarStartInFolder = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStartInFolderChanged(EventArgs.Empty)
            End If
        End Set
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

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' The collection assigns this during Save after a new row is created, which marks the
            ' entry dirty and raises change events before the collection clears the flag again.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ToDelete() As Boolean
        Get
            ToDelete = mvarToDelete
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike the string and ID setters there is no change check here or in IsSelected, so
            ' assigning the current value still marks the entry dirty and raises both events.
            mvarToDelete = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnToDeleteChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property IsSelected() As Boolean
        Get
            IsSelected = mvarIsSelected
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSelected = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnIsSelectedChanged(EventArgs.Empty)
        End Set
    End Property

#End Region

#Region " Events "

    ''' <summary>
    ''' The owning collection subscribes to PropertyChanged and RemoveMe directly to refresh bound
    ''' views and to drop cancelled new entries.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event NameChanged As EventHandler
    Public Event ExecPathChanged As EventHandler
    Public Event ParametersChanged As EventHandler
    Public Event DownloadFolderChanged As EventHandler
    Public Event StartInFolderChanged As EventHandler
    Public Event IDChanged As EventHandler
    Public Event ToDeleteChanged As EventHandler
    Public Event IsSelectedChanged As EventHandler

#End Region

#Region " Event Handlers "

    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' While an edit is open only the general notification is suppressed; the specific events
        ' such as NameChanged still fire, and EndEdit later sends one notification named "All".
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Raised only from CancelEdit, for an entry whose first edit was cancelled.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' The specific event is raised first, then the general PropertyChanged carrying the property
    ''' name; the other On...Changed methods follow the same order.
    ''' </summary>
    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Protected Sub OnExecPathChanged(ByVal e As EventArgs)
        RaiseEvent ExecPathChanged(Me, e)
        OnPropertyChangedMethod("ExecPath")
    End Sub

    Protected Sub OnParametersChanged(ByVal e As EventArgs)
        RaiseEvent ParametersChanged(Me, e)
        OnPropertyChangedMethod("Parameters")
    End Sub

    Protected Sub OnDownloadFolderChanged(ByVal e As EventArgs)
        RaiseEvent DownloadFolderChanged(Me, e)
        OnPropertyChangedMethod("DownloadFolder")
    End Sub

    Protected Sub OnStartInFolderChanged(ByVal e As EventArgs)
        RaiseEvent StartInFolderChanged(Me, e)
        OnPropertyChangedMethod("StartInFolder")
    End Sub

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnToDeleteChanged(ByVal e As EventArgs)
        RaiseEvent ToDeleteChanged(Me, e)
        OnPropertyChangedMethod("ToDelete")
    End Sub

    Protected Sub OnIsSelectedChanged(ByVal e As EventArgs)
        RaiseEvent IsSelectedChanged(Me, e)
        OnPropertyChangedMethod("IsSelected")
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Friend so that only code in the same assembly, such as the collection after it persists the
    ''' entry, can reset the flags.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#End Region

#Region " Editable Object "

    ' local copy for CancelEdit processing
    Dim mName As String
    Dim mExecPath As String
    Dim mParameters As String
    Dim mDownloadFolder As String
    Dim mStartInFolder As String
    Dim mIsDirty As Boolean
    Dim mIsNew As Boolean
    ''' <summary>
    ''' Reset by BeginEdit and EndEdit and set by every setter that takes effect.
    ''' </summary>
    Dim mIsEditableDirty As Boolean = False
    Dim mID As Integer
    Dim mToDelete As Boolean
    Dim mIsSelected As Boolean

    ' local flag to detect member change events
    Dim mIsEditing As Boolean = False

    ' local flag for EndEdit processing. Set TRUE when the object is edited but not yet editable,
    ' FALSE when no longer an editable object. CancelEdit looks at this flag to decide whether
    ' to remove the object from the collection.
    Dim mIsEditableNew As Boolean = True

    ''' <summary>
    ''' A second BeginEdit during an open edit is ignored, so the first snapshot is kept; only
    ''' changes made after the snapshot count towards the EndEdit notification.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            ' Save the data object state
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub
    ''' <summary>
    ''' Does nothing if no edit is open. Only an entry never closed by EndEdit takes the RemoveMe
    ''' branch, and its fields are not restored. Otherwise RestoreState assigns the fields directly,
    ''' so no change events are raised for the revert.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Revert the object data to the state before BeginEdit call
            If mIsEditableNew Then
                ' Notifiy the parent that this object needs to be removed
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' Reset the object data to the state saved by BeginEdit
                RestoreState()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works even without a prior BeginEdit. After the first call mIsEditableNew stays False, so
    ''' later cancelled edits restore the snapshot instead of removing the entry.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False          ' make sure to set this flag to false

        ' always reset this flag
        mIsEditableNew = False

        If mIsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    ''' <summary>
    ''' Sets mIsEditing, which suppresses PropertyChanged until the edit ends. The dirty and new
    ''' flags are saved with the data, so a cancelled edit also undoes the dirty marking done by the
    ''' setters.
    ''' </summary>
    Private Sub SaveState()
        ' Save the state of the object
        mIsEditing = True
        mName = mvarName
        mExecPath = mvarExecPath
        mParameters = mvarParameters
        mDownloadFolder = mvarDownloadFolder
        mStartInFolder = mvarStartInFolder
        mID = mvarID
        mToDelete = mvarToDelete
        mIsSelected = mvarIsSelected
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

    End Sub
    ''' <summary>
    ''' Copies back every field and flag saved by SaveState and closes the edit; mIsEditableDirty is
    ''' left as it was.
    ''' </summary>
    Private Sub RestoreState()
        ' Restore the state of the object
        mvarName = mName
        mvarExecPath = mExecPath
        mvarParameters = mParameters
        mvarDownloadFolder = mDownloadFolder
        mvarStartInFolder = mStartInFolder
        mvarIsDirty = mIsDirty
        mvarID = mID
        mvarToDelete = mToDelete
        mvarIsSelected = mIsSelected
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub


#End Region

End Class
