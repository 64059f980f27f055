' Represents one file attached to a task, tracking its task key, own key, display name, type and
' file name with dirty flags, and supporting transactional edits through IEditableObject. Each
' setter updates its field only on a real change, sets IsDirty, raises its own named event and
' then calls OnPropertyChanged. Between BeginEdit and EndEdit that shared PropertyChanged is held
' back and only IsEditableDirty is set. EndEdit then raises a single "All" notification, while
' CancelEdit restores the values copied at BeginEdit.
Imports System
Imports System.ComponentModel
Imports HWSCommon
Public Class TaskAttachment
    Implements IEditableObject
    Implements IDataErrorInfo
    Implements HWSCommon.IDataObject
    Implements IHaveFile

#Region " Enums "
    Public Enum TaskAttachmentType
        File
    End Enum
#End Region

#Region " Private Variables "
    Private _Taskid As Integer = 0
    Private _Id As Integer = 0
    Private _Attachmentdisplayname As String = ""
    Private _Attachmenttype As TaskAttachmentType = TaskAttachmentType.File
    Private _Attachmenttypeid As Integer = 0
    Private _Attachmentfilename As String = ""
    Private _IsDirty As Boolean = False
    Private _IsEditing As Boolean = False
    Private _IsEditableDirty As Boolean = False
    Private _isdeleted As Boolean

    ''' <summary>
    ''' Copies taken by BeginEdit and written back by CancelEdit.
    ''' </summary>
    Private _mTaskid As Integer = 0
    Private _mId As Integer = 0
    Private _mAttachmentdisplayname As String = ""
    Private _mAttachmenttype As TaskAttachmentType = TaskAttachmentType.File
    Private _mAttachmenttypeid As Integer = 0
    Private _mAttachmentfilename As String = ""
    Private _misdeleted As Boolean
#End Region

#Region " Events "
    Public Event TaskidChanged As EventHandler
    Public Event IdChanged As EventHandler
    Public Event AttachmentdisplaynameChanged As EventHandler
    Public Event AttachmenttypeChanged As EventHandler
    Public Event AttachmenttypeidChanged As EventHandler
    Public Event AttachmentfilenameChanged As EventHandler

    Public Event RemoveMe As HWSCommon.IDataObject.RemoveMeEventHandler Implements HWSCommon.IDataObject.RemoveMe
    Public Event PropertyChanged As HWSCommon.IDataObject.PropertyChangedEventHandler Implements HWSCommon.IDataObject.PropertyChanged
#End Region

#Region " Constructors"
    ''' <summary>
    ''' The field initialisers already hold these defaults, so the assignment raises nothing.
    ''' Clearing IsDirty makes a new attachment start clean.
    ''' </summary>
    Public Sub New()
        Attachmenttype = TaskAttachmentType.File
        IsDirty = False
    End Sub
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Sets IsDirty on a change but raises neither a named event nor PropertyChanged.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            Return _isdeleted
        End Get
        Set(ByVal Value As Boolean)
            If _isdeleted <> Value Then
                _isdeleted = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property Taskid() As Integer
        Get
            Return _Taskid
        End Get
        Set(ByVal Value As Integer)
            If _Taskid <> Value Then
                _Taskid = Value
                Me.IsDirty = True
                OnTaskidChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal Value As Integer)
            If _Id <> Value Then
                _Id = Value
                Me.IsDirty = True
                OnIdChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Attachmentdisplayname() As String
        Get
            Return _Attachmentdisplayname
        End Get
        Set(ByVal Value As String)
            ' Trimming happens before the comparison, which also ignores case. Input of "
            ' Scan.pdf " against a stored "scan.pdf" is therefore no change, and nothing is
            ' updated.
            Value = Trim(Value)
            If StrComp(_Attachmentdisplayname, Value, CompareMethod.Text) <> 0 Then
                _Attachmentdisplayname = Value
                Me.IsDirty = True
                OnAttachmentdisplaynameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Attachmenttype() As TaskAttachmentType
        Get
            Return _Attachmenttype
        End Get
        Set(ByVal Value As TaskAttachmentType)
            If _Attachmenttype <> Value Then
                _Attachmenttype = Value
                Me.IsDirty = True
                OnAttachmenttypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Attachmenttypeid() As Integer
        Get
            Return _Attachmenttypeid
        End Get
        Set(ByVal Value As Integer)
            If _Attachmenttypeid <> Value Then
                _Attachmenttypeid = Value
                Me.IsDirty = True
                OnAttachmenttypeidChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Trimmed and compared without regard to case, like Attachmentdisplayname; the PropertyChanged
    ''' it raises carries the name "Attachmentfilename".
    ''' </summary>
    Public Property FileName() As String Implements HWSCommon.IHaveFile.FileName
        Get
            Return _Attachmentfilename
        End Get
        Set(ByVal Value As String)
            Value = Trim(Value)
            If StrComp(_Attachmentfilename, Value, CompareMethod.Text) <> 0 Then
                _Attachmentfilename = Value
                Me.IsDirty = True
                OnAttachmentfilenameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ' Return true if this object is dirty
    Public Property IsDirty() As Boolean Implements HWSCommon.IDataObject.IsDirty
        Get
            Return _IsDirty
        End Get
        Set(ByVal Value As Boolean)
            _IsDirty = Value
        End Set
    End Property

    ' Return true if this object is being edited
    Public Property IsEditing() As Boolean Implements HWSCommon.IDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
        Set(ByVal Value As Boolean)
            _IsEditing = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by OnPropertyChanged when a change happens during an edit; EndEdit reads it to decide
    ''' whether to notify.
    ''' </summary>
    Public Property IsEditableDirty() As Boolean Implements HWSCommon.IDataObject.IsEditableDirty
        Get
            Return _IsEditableDirty
        End Get
        Set(ByVal Value As Boolean)
            _IsEditableDirty = Value
        End Set
    End Property

    ''' <summary>
    ''' A zero or negative Id means unsaved. CancelEdit checks this after restoring Id to decide
    ''' whether to raise RemoveMe.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean Implements HWSCommon.IDataObject.IsNew
        Get
            Return Id <= 0
        End Get
    End Property
#End Region

#Region " Events for Changes To Properties "
    ''' <summary>
    ''' Named events such as TaskidChanged fire even during an edit; only the shared PropertyChanged
    ''' is deferred.
    ''' </summary>
    Protected Overridable Sub OnTaskidChanged(ByVal e As EventArgs)
        RaiseEvent TaskidChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Taskid"))
    End Sub

    Protected Overridable Sub OnIdChanged(ByVal e As EventArgs)
        RaiseEvent IdChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Id"))
    End Sub

    Protected Overridable Sub OnAttachmentdisplaynameChanged(ByVal e As EventArgs)
        RaiseEvent AttachmentdisplaynameChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Attachmentdisplayname"))
    End Sub

    Protected Overridable Sub OnAttachmenttypeChanged(ByVal e As EventArgs)
        RaiseEvent AttachmenttypeChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Attachmenttype"))
    End Sub

    Protected Overridable Sub OnAttachmenttypeidChanged(ByVal e As EventArgs)
        RaiseEvent AttachmenttypeidChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Attachmenttypeid"))
    End Sub

    Protected Overridable Sub OnAttachmentfilenameChanged(ByVal e As EventArgs)
        RaiseEvent AttachmentfilenameChanged(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Attachmentfilename"))
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' While IsEditing is true, notifications are swallowed and only recorded in IsEditableDirty,
    ''' so a list listening to this object is not told of changes mid-edit.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not IsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        Else
            Me.IsEditableDirty = True
        End If
    End Sub
#End Region

#Region " Editting "
    ''' <summary>
    ''' Calls made while already editing keep the first snapshot, so a repeated BeginEdit cannot
    ''' overwrite the values CancelEdit would restore.
    ''' </summary>
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        If Not IsEditing Then
            IsEditing = True
            _mTaskid = _Taskid
            _mId = _Id
            _mAttachmentdisplayname = _Attachmentdisplayname
            _mAttachmenttype = _Attachmenttype
            _mAttachmenttypeid = _Attachmenttypeid
            _mAttachmentfilename = _Attachmentfilename
        End If
    End Sub

    ''' <summary>
    ''' Writes the snapshot straight back to the fields, bypassing the setters, so the rollback
    ''' raises no events. If the restored Id is still zero or negative, the attachment was never
    ''' saved and RemoveMe is raised so a listener can drop it.
    ''' </summary>
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If IsEditing Then
            IsEditing = False
            IsEditableDirty = False
            _Taskid = _mTaskid
            _Id = _mId
            _Attachmentdisplayname = _mAttachmentdisplayname
            _Attachmenttype = _mAttachmenttype
            _Attachmenttypeid = _mAttachmenttypeid
            _Attachmentfilename = _mAttachmentfilename
            If IsNew Then
                ' Raise the remove event
                OnRemoveMe(EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' IsEditing is cleared before notifying, so the "All" event passes through OnPropertyChanged
    ''' instead of being deferred again. If nothing changed during the edit, no event is raised.
    ''' </summary>
    Public Sub EndEdit() Implements IEditableObject.EndEdit
        If IsEditing Then
            IsEditing = False
            If IsEditableDirty Then
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
            End If
            IsEditableDirty = False
        End If
    End Sub
#End Region

#Region " Validation "
    ''' <summary>
    ''' No object-level error is ever reported.
    ''' </summary>
    Public ReadOnly Property [Error]() As String Implements IDataErrorInfo.Error
        Get
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' The result is always the empty string, which tells data binding that every column is valid.
    ''' </summary>
    Public ReadOnly Property Item(ByVal columnName As String) As String Implements IDataErrorInfo.Item
        Get
            Dim result As String = Nothing
            If result Is Nothing OrElse result = "" Then result = ""
            Return result
        End Get
    End Property
#End Region

End Class
