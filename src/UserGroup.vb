' Holds one staff-to-group link, made of a staff id, a group id and the link's own id, as a
' bindable object with change tracking and edit transactions. Each setter that changes a value
' sets IsDirty, then raises its own event followed by PropertyChanged through OnPropertyChanged.
' BeginEdit takes a snapshot of the ids and IsDirty. While IsEditing is True, PropertyChanged is
' held back and only IsEditableDirty is set, so EndEdit can raise a single PropertyChanged named
' All. CancelEdit restores the snapshot and raises RemoveMe when the restored link is new.
Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports HWSCommon
Public Class UserGroup
    Implements IEditableObject, IDataErrorInfo, IDataObject

    Private _Staffid As Integer = 0
    Private _Groupid As Integer = 0
    Private _Usergroupid As Integer = 0
    Private _IsDirty As Boolean = False
    Private _IsEditing As Boolean = False
    Private _IsEditableDirty As Boolean = False

    ''' <summary>
    ''' Snapshot fields, filled by BeginEdit and written back by CancelEdit.
    ''' </summary>
    Private _mStaffid As Integer = 0
    Private _mGroupid As Integer = 0
    Private _mUsergroupid As Integer = 0
    Private _mIsDirty As Boolean = False

    Public Event StaffidChanged As EventHandler
    Public Event GroupidChanged As EventHandler
    Public Event UsergroupidChanged As EventHandler
    Public Event RemoveMe As IDataObject.RemoveMeEventHandler Implements IDataObject.RemoveMe
    Public Event PropertyChanged As IDataObject.PropertyChangedEventHandler Implements IDataObject.PropertyChanged

    Public Property Staffid() As Integer
        Get
            Return _Staffid
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the value already held neither marks the object dirty nor raises any
            ' event.
            If _Staffid <> Value Then
                _Staffid = Value
                ' This class clears IsDirty only when CancelEdit restores its value from BeginEdit.
                Me.IsDirty = True
                OnStaffidChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Groupid() As Integer
        Get
            Return _Groupid
        End Get
        Set(ByVal Value As Integer)
            If _Groupid <> Value Then
                _Groupid = Value
                Me.IsDirty = True
                OnGroupidChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Usergroupid() As Integer
        Get
            Return _Usergroupid
        End Get
        Set(ByVal Value As Integer)
            If _Usergroupid <> Value Then
                _Usergroupid = Value
                Me.IsDirty = True
                OnUsergroupidChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property IsDirty() As Boolean Implements IDataObject.IsDirty
        Get
            Return _IsDirty
        End Get
        Set(ByVal Value As Boolean)
            _IsDirty = Value
        End Set
    End Property

    Public Property IsEditing() As Boolean Implements IDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
        Set(ByVal Value As Boolean)
            _IsEditing = Value
        End Set
    End Property

    Public Property IsEditableDirty() As Boolean Implements IDataObject.IsEditableDirty
        Get
            Return _IsEditableDirty
        End Get
        Set(ByVal Value As Boolean)
            _IsEditableDirty = Value
        End Set
    End Property

    ''' <summary>
    ''' Fresh instances start with Usergroupid 0, so they report IsNew until a positive id is
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean Implements IDataObject.IsNew
        Get
            Return Usergroupid <= 0
        End Get
    End Property

    ''' <summary>
    ''' The field event fires even during an edit; OnPropertyChanged holds back only
    ''' PropertyChanged.
    ''' </summary>
    Protected Overridable Sub OnStaffidChanged(ByVal e As EventArgs)
        RaiseEvent StaffidChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Staffid"))
    End Sub

    Protected Overridable Sub OnGroupidChanged(ByVal e As EventArgs)
        RaiseEvent GroupidChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Groupid"))
    End Sub

    Protected Overridable Sub OnUsergroupidChanged(ByVal e As EventArgs)
        RaiseEvent UsergroupidChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Usergroupid"))
    End Sub


    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' During an edit, a change only sets IsEditableDirty, so bound listeners see one notification
    ''' when EndEdit runs instead of one for each field.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        If Not Me.IsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        Else
            IsEditableDirty = True
        End If
    End Sub


    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A second BeginEdit is ignored, so the snapshot stays the one taken at the first call.
        If Not IsEditing Then
            IsEditing = True
            _mStaffid = _Staffid
            _mGroupid = _Groupid
            _mUsergroupid = _Usergroupid
            _mIsDirty = _IsDirty
        End If
    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If IsEditing Then
            IsEditing = False
            ' Fields are assigned directly rather than through the setters, so restoring values
            ' raises no change events.
            _Staffid = _mStaffid
            _Groupid = _mGroupid
            _Usergroupid = _mUsergroupid
            _IsDirty = _mIsDirty
            IsEditableDirty = False
            ' Checked after the restore. For example, a link added with Usergroupid 0 and then
            ' cancelled raises RemoveMe so its container can drop it.
            If IsNew Then
                OnRemoveMe(EventArgs.Empty)
            End If
        End If
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        If IsEditing Then
            ' IsEditing is cleared before the call below; otherwise OnPropertyChanged would only
            ' set IsEditableDirty again instead of raising the event.
            IsEditing = False
            If IsEditableDirty Then
                OnPropertyChanged(New PropertyChangedEventArgs("All"))
            End If
            IsEditableDirty = False
        End If
    End Sub

    ReadOnly Property [Error]() As String Implements IDataErrorInfo.Error
        Get

        End Get
    End Property

    Default ReadOnly Property Item(ByVal columnName As String) As String Implements IDataErrorInfo.Item
        Get
            If Item Is Nothing OrElse Item = "" Then
                Item = ""
            End If
        End Get
    End Property


End Class
