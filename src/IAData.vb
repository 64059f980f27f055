''' <summary>
''' One generic of a product with the interaction class it belongs to, as IAObject loads them; the
''' interaction check compares the class codes of two products (MIMSInteractionDBLayer.GetInteractions).
''' </summary>
Public Class IAData
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' These are the current values. The setters change them, and SaveState and RestoreState copy
    ''' them to and from the backup fields below.
    ''' </summary>
    Private mvarClassCode As Integer
    Private mvarClassName As String
    Private mvarGenericCode As Integer
    Private mvarGenericName As String
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' True from creation until clearNew. The edit methods change it only when RestoreState puts
    ''' back the value saved at BeginEdit.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mClassCode As Integer
    Private mClassName As String
    Private mGenericCode As Integer
    Private mGenericName As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Not part of the backup. Every setter that changes a value sets it, BeginEdit and EndEdit
    ''' clear it, and it decides whether EndEdit raises PropertyChanged("All").
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Public Property ClassCode() As Integer
        Get
            Return mvarClassCode
        End Get
        Set(ByVal Value As Integer)
            ' Object.Equals compares the values, so assigning the current value raises no event
            ' and leaves both dirty flags as they are.
            If Not Object.Equals(mvarClassCode, Value) Then
                mvarClassCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnClassCodeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ClassName() As String
        Get
            Return mvarClassName
        End Get
        Set(ByVal Value As String)
            ' Nothing and "" are not equal here, so setting "" on a ClassName that is Nothing
            ' counts as a change and marks the object dirty.
            If Not Object.Equals(mvarClassName, Value) Then
                mvarClassName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnClassNameChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property GenericCode() As Integer
        Get
            Return mvarGenericCode
        End Get
        Set(ByVal Value As Integer)
            If Not Object.Equals(mvarGenericCode, Value) Then
                mvarGenericCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGenericCodeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property GenericName() As String
        Get
            Return mvarGenericName
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarGenericName, Value) Then
                mvarGenericName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGenericNameChanged(System.EventArgs.Empty)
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

    Public Event ClassCodeChanged As System.EventHandler
    Public Event ClassNameChanged As System.EventHandler
    Public Event GenericCodeChanged As System.EventHandler
    Public Event GenericNameChanged As System.EventHandler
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
    ''' The specific event is raised at once, even during an edit; only the PropertyChanged that
    ''' follows is held back by OnPropertyChanged.
    ''' </summary>
    Protected Sub OnClassCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent ClassCodeChanged(Me, e)
        OnPropertyChangedMethod("ClassCode")
    End Sub

    Protected Sub OnClassNameChanged(ByVal e As System.EventArgs)
        RaiseEvent ClassNameChanged(Me, e)
        OnPropertyChangedMethod("ClassName")
    End Sub

    Protected Sub OnGenericCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent GenericCodeChanged(Me, e)
        OnPropertyChangedMethod("GenericCode")
    End Sub

    Protected Sub OnGenericNameChanged(ByVal e As System.EventArgs)
        RaiseEvent GenericNameChanged(Me, e)
        OnPropertyChangedMethod("GenericName")
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Separate from IsNew: clearNew leaves it True. So until the first EndEdit, a CancelEdit
    ''' raises RemoveMe even for an object whose IsNew is False.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Starts the record of changes for this edit afresh, so EndEdit reports only what
            ' changed since this BeginEdit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' Values changed during the edit are not put back on this path, and mIsEditableNew
                ' stays True.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState puts values and flags back without raising any change event, so
                ' listeners that received ClassCodeChanged and similar during the edit are not
                ' told of the undo.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Also runs without a BeginEdit. It then still clears mIsEditableNew, and raises "All" if
        ' a setter changed a value since the last BeginEdit or EndEdit.
        mIsEditing = False
        mIsEditableNew = False
        ' Example: after BeginEdit, ClassCode goes from 5 to 7 and GenericName changes.
        ' ClassCodeChanged and GenericNameChanged fire at once and both PropertyChanged calls are
        ' dropped. Here, with mIsEditing already False, one PropertyChanged("All") gets through in
        ' their place.
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True
        mClassCode = mvarClassCode
        mClassName = mvarClassName
        mGenericCode = mvarGenericCode
        mGenericName = mvarGenericName
        ' The flags are backed up too, so cancelling an edit of a clean object leaves IsDirty
        ' False again.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarClassCode = mClassCode
        mvarClassName = mClassName
        mvarGenericCode = mGenericCode
        mvarGenericName = mGenericName
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region

End Class
