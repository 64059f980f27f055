''' <summary>
''' Holds one login's share state for one template, plus staff names, code and status for display.
''' Share is compared with a baseline taken by commitShare, and ShareChanged reports whether they
''' differ, which is how TemplateMasterDBLayer.saveShare picks the rows to write. BeginEdit,
''' CancelEdit and EndEdit give IEditableObject behaviour by copying the object into a backup and
''' back. Setters for Loginid, StaffCode and Share raise their own event and then
''' PropertyChangedEvent, but only when the value actually changes.
''' </summary>
Public Class TemplateShare
    Implements System.ComponentModel.IEditableObject

    Public Event LoginIDChangedEvent As EventHandler
    Public Event StaffCodeChangedEvent As EventHandler
    Public Event ShareChangedEvent As EventHandler
    Public Event PropertyChangedEvent(ByVal sender As Object, ByVal e As EventArgs)
    Private _tid As Integer
    Private _loginid As Int32 = -1
    Private _staffcode As String = String.Empty
    Private _share As Boolean = False
    Private _stafflname As String
    Private _stafffname As String
    Private _staffstatus As String
    Private _inTrans As Boolean
    Private _isDirty As Boolean
    Private _backUp As TemplateShare = Nothing
    ''' <summary>
    ''' Baseline for Share; False until commitShare copies the current Share into it.
    ''' </summary>
    Private _initShare As Boolean = False

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Share, StaffCode and Loginid are assigned through their properties, so a share of True
    ''' raises ShareChangedEvent here because the baseline is still False.
    ''' </summary>
    Public Sub New(ByVal tid As Integer, ByVal id As Integer, ByVal code As String, ByVal fname As String, ByVal lname As String, ByVal status As String, ByVal share As Boolean)

        _tid = tid
        Me.Share = share
        Me.StaffCode = code
        Me.Loginid = id
        _stafffname = fname
        _stafflname = lname
        _staffstatus = status
        Me.setDirty = False
    End Sub
    Public ReadOnly Property TID() As Integer
        Get
            Return _tid
        End Get
    End Property

    Public ReadOnly Property ShareChanged() As Boolean
        Get
            Return _initShare <> Share
        End Get
    End Property

    Public ReadOnly Property StaffLName() As String
        Get
            Return _stafflname
        End Get
    End Property

    Public ReadOnly Property StaffFName() As String
        Get
            Return _stafffname
        End Get
    End Property

    Public ReadOnly Property StaffStatus() As String
        Get
            Return _staffstatus
        End Get

    End Property

    Public Property Loginid() As Integer
        Get
            Return _loginid
        End Get
        Set(ByVal Value As Integer)
            If _loginid <> Value Then
                _loginid = Value
                OnLoginIDChanged(New EventArgs())
            End If
        End Set
    End Property

    Public Property StaffCode() As String
        Get
            Return _staffcode
        End Get
        Set(ByVal Value As String)
            ' Compared case-insensitively, so changing "ab1" to "AB1" keeps the old value and
            ' raises no event.
            If StrComp(_staffcode, Value, CompareMethod.Text) <> 0 Then
                _staffcode = Value
                OnStaffCodeChanged(New EventArgs())
            End If
        End Set
    End Property

    Public Property Share() As Boolean
        Get
            Return _share
        End Get

        Set(ByVal Value As Boolean)
            If _share <> Value Then
                _share = Value
                ' The event fires only when the new value differs from the baseline: with a
                ' baseline of True, setting False raises it, and setting True again afterwards
                ' does not.
                If _share <> _initShare Then
                    OnShareChanged(New EventArgs)
                End If
            End If
        End Set
    End Property

    ' Properties for Edit handling

    Public Property Backup() As TemplateShare
        Get
            Return _backUp
        End Get
        Set(ByVal Value As TemplateShare)
            _backUp = Value
        End Set
    End Property

    Public Property InTrans() As Boolean
        Get
            Return _inTrans
        End Get
        Set(ByVal Value As Boolean)
            _inTrans = Value
        End Set
    End Property

    Private WriteOnly Property setDirty() As Boolean
        Set(ByVal Value As Boolean)
            _isDirty = Value
        End Set
    End Property

    Private ReadOnly Property isDirty() As Boolean
        Get
            Return _isDirty
        End Get
    End Property

    Public Sub setTID(ByVal id As Integer)
        _tid = id
    End Sub

    Public Sub commitShare()
        _initShare = Share
    End Sub

    Public Sub setLName(ByVal value As String)
        _stafflname = value
    End Sub

    Public Sub setFName(ByVal value As String)
        _stafffname = value
    End Sub

    Public Sub setStatusAbbrv(ByVal value As String)
        ' Stores the result of getStatus for the given value rather than the value itself.
        _staffstatus = CStr(getStatus(value))
    End Sub

    Private Sub setStatus(ByVal value As String)
        _staffstatus = value
    End Sub
    ''' <summary>
    ''' Copies through the public setters, so restoring a backup can raise change events; TID and
    ''' the Share baseline are not copied, so after CancelEdit ShareChanged is measured against the
    ''' baseline in effect then.
    ''' </summary>
    Public Sub copy(ByVal copyFrom As TemplateShare, ByVal copyTo As TemplateShare)
        copyTo.StaffCode = copyFrom.StaffCode
        copyTo.Share = copyFrom.Share
        copyTo.Loginid = copyFrom.Loginid
        copyTo.setLName(copyFrom.StaffLName)
        copyTo.setFName(copyFrom.StaffFName)
        copyTo.setStatus(copyFrom.StaffStatus)
        copyTo.setDirty() = copyFrom.isDirty
    End Sub

    'Use this to put an object in Edit Mode/Begin Transaction
    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Repeated calls keep the first backup, so CancelEdit returns to the state at the
        ' outermost BeginEdit.
        If Not InTrans Then
            Backup = New TemplateShare
            copy(Me, Backup)
            InTrans = True
        End If

    End Sub

    'Use this to rollback
    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If InTrans Then
            copy(Me.Backup, Me)
            Backup = Nothing
            InTrans = False
        End If
    End Sub

    'Use this to commit the changes
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Commits by dropping the backup; unlike CancelEdit it runs whether or not an edit is
        ' open.
        Backup = Nothing
        InTrans = False
    End Sub
    Protected Sub OnLoginIDChanged(ByVal e As EventArgs)
        RaiseEvent LoginIDChangedEvent(Me, e)
        ' Listeners of PropertyChangedEvent see this change under the name "StaffID".
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("StaffID"))
    End Sub

    Protected Sub OnStaffCodeChanged(ByVal e As EventArgs)
        RaiseEvent StaffCodeChangedEvent(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("StaffCode"))
    End Sub

    Protected Sub OnShareChanged(ByVal e As EventArgs)
        RaiseEvent ShareChangedEvent(Me, e)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Share"))
    End Sub

    Private Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChangedEvent(Me, e)
    End Sub

End Class
