''' <summary>
''' Holds one user group (name as Key, Id and member count) for data binding, with IEditableObject
''' snapshot and rollback. The Key and Id setters mark the object dirty and raise a named event.
''' PropertyChanged is held back while an edit is open and replaced by one "All" notification when
''' it ends. A group whose Id is zero or less counts as new.
''' </summary>
Public Class Groups
    Implements System.ComponentModel.IEditableObject, HWSCommon.IDataObject, HWSCommon.IHaveKey, System.ComponentModel.IDataErrorInfo

#Region "Events"
    Event NameChanged As EventHandler
    Event IdChanged As EventHandler
#End Region

#Region "Members"
    Private _Name As String = ""
    Private _Id As Int32 = 0
    Private _usercount As Int32
#End Region

#Region "Properties"
    ''' <summary>
    ''' The count is set only through the write-only SetUserCount, which neither marks the object
    ''' dirty nor raises events, so loading it never counts as an edit.
    ''' </summary>
    Public ReadOnly Property UserCount() As Int32
        Get
            Return _usercount
        End Get
    End Property

    Public WriteOnly Property SetUserCount As Int32
        Set(value As Int32)
            _usercount = value
        End Set
    End Property
    ''' <summary>
    ''' True for a group with no members, as counted by the query that loaded it.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return (UserCount = 0)
        End Get
    End Property
    ''' <summary>
    ''' The value is trimmed and then compared case-insensitively. Setting "Admins " on a group
    ''' named "admins" is therefore no change, and the old casing stays.
    ''' </summary>
    Public Property Key() As String Implements HWSCommon.IHaveKey.Key
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            Value = Trim(Value)
            If StrComp(_Name, Value, CompareMethod.Text) <> 0 Then
                _Name = Value
                IsDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Id() As Int32
        Get
            Return _Id
        End Get
        Set(ByVal Value As Int32)
            If _Id <> Value Then
                _Id = Value
                IsDirty = True
                OnIdChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private _IsDirty As Boolean = False
    Public Property IsDirty() As Boolean Implements HWSCommon.IDataObject.IsDirty
        Get
            Return _IsDirty
        End Get
        Set(ByVal Value As Boolean)
            _IsDirty = Value
        End Set
    End Property

    Private _IsEditing As Boolean = False
    Public Property IsEditing() As Boolean Implements HWSCommon.IDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
        Set(ByVal Value As Boolean)
            _IsEditing = Value
        End Set
    End Property

    Private _IsEditableDirty As Boolean = False
    Public Property IsEditableDirty() As Boolean Implements HWSCommon.IDataObject.IsEditableDirty
        Get
            Return _IsEditableDirty
        End Get
        Set(ByVal Value As Boolean)
            _IsEditableDirty = Value
        End Set
    End Property

    ''' <summary>
    ''' GroupsDBLayer.Save uses this to choose between inserting and updating.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean Implements HWSCommon.IDataObject.IsNew
        Get
            Return (Id <= 0)
        End Get
    End Property
#End Region

#Region "Events"
    Protected Overridable Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Name"))
    End Sub
    Protected Overridable Sub OnIdChanged(ByVal e As EventArgs)
        RaiseEvent IdChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Id"))
    End Sub

    Public Event RemoveMe(ByVal source As Object, ByVal e As EventArgs) Implements HWSCommon.IDataObject.RemoveMe
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Public Event PropertyChanged(ByVal source As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements HWSCommon.IDataObject.PropertyChanged
    ''' <summary>
    ''' While an edit is open, the change is only recorded in IsEditableDirty. The listener gets a
    ''' single "All" notification from EndEdit or CancelEdit.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If IsEditing Then
            IsEditableDirty = True
        Else
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Snapshot taken by BeginEdit. UserCount is not part of it, so a count set during an edit
    ''' survives CancelEdit.
    ''' </summary>
    Private _mName As String = ""
    Private _mId As Int32 = 0
    Private _mIsDirty As Boolean = False

    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A nested BeginEdit is ignored so that the first snapshot is not overwritten.
        If IsEditing Then Exit Sub
        IsEditing = True

        _mName = _Name
        _mId = _Id
        _mIsDirty = _IsDirty
    End Sub

    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If Not IsEditing Then Exit Sub
        ' IsEditing is cleared before the rollback so that the "All" notification below is raised
        ' rather than recorded again.
        IsEditing = False

        _Name = _mName
        _Id = _mId
        IsDirty = _mIsDirty

        If IsEditableDirty Then
            IsEditableDirty = False
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If

        ' A group that never got an id is handed to its owner for removal through RemoveMe, rather
        ' than left behind as a blank entry.
        If IsNew Then OnRemoveMe(EventArgs.Empty)
    End Sub

    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        If Not IsEditing Then Exit Sub
        IsEditing = False

        If IsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        IsEditableDirty = False
    End Sub

#End Region

#Region "implementations"

    Default Public ReadOnly Property Item(ByVal columnName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
        Get

            If Item Is Nothing OrElse Item = "" Then Item = ""
        End Get
    End Property
    Public ReadOnly Property [Error]() As String Implements System.ComponentModel.IDataErrorInfo.Error
        Get

        End Get
    End Property

#End Region

End Class
