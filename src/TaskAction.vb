' Holds one action recorded against a task: its type, owning task type, times, notes, staff, keys
' and priority, with change tracking and permission checks. Each setter updates its field only
' when the value really changes, then sets IsDirty and raises PropertyChanged with the property
' name. A containing TaskActions list turns that event into item-changed notifications. IsNew,
' IsOwner and IsEditable combine the stored ID, StaffID, CreateDtTm, ActionType and parent Tsk to
' decide whether the current mv_staff user may change the action. The shared Get functions build
' pre-filled system actions from an SMS, AppRecall or Message.
Imports HWSCommon
Public Class TaskAction
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    ''' <summary>
    ''' Called by each setter after its field and IsDirty are updated, so listeners already see the
    ''' new value.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propname As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propname))
    End Sub

    ''' <summary>
    ''' These assignments go through the setters and mark the object dirty, so IsDirty is cleared
    ''' last. A newly constructed action therefore starts clean, at Low priority, stamped with the
    ''' current time and the current mv_staff ID and Key.
    ''' </summary>
    Public Sub New()
        TPriority = Priority.Low
        CreateDtTm = Now()
        StaffID = mv_staff.ID
        StaffCode = mv_staff.Key
        ActionOwnedBy = Task.Type.None
        ActionType = Type.None
        IsDirty = False
    End Sub

#Region " Parent "
    Private _tsk As Task

    ''' <summary>
    ''' Assigning the parent neither marks the action dirty nor raises PropertyChanged. When it is
    ''' Nothing, IsEditable skips the archive check.
    ''' </summary>
    Public Property Tsk() As Task
        Get
            Return _tsk
        End Get
        Set(ByVal Value As Task)
            _tsk = Value
        End Set
    End Property
    Public ReadOnly Property HasTask() As Boolean
        Get
            Return Not Tsk Is Nothing
        End Get
    End Property
#End Region
    ''' <summary>
    ''' An archived parent blocks editing even for new actions, and otherwise a new action is always
    ''' editable. A saved action stays editable only while three things hold: its age in hours from
    ''' CreateDtTm does not exceed HourLimit, the user passes IsOwner, and its type is not Recall,
    ''' SMS or MessageInternal. In practice only None and SimpleAction actions can be edited after
    ''' saving.
    ''' </summary>
    Public ReadOnly Property IsEditable() As Boolean
        Get
            If Not Tsk Is Nothing Then
                If Tsk.IsArchived Then Return False
            End If

            Dim ret As Boolean = True
            If Not Me.IsNew Then
                ' check if it is past editing time
                If DateDiff(DateInterval.Hour, Me.CreateDtTm, Now()) > HourLimit Then
                    ret = False
                End If
                ' Generated types stay read-only even for their owner.
                If Not Me.IsOwner OrElse _
                    ActionType = Type.Recall OrElse _
                    ActionType = Type.SMS OrElse _
                    ActionType = Type.MessageInternal Then
                    ret = False
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Administrators and unsaved actions always pass. Otherwise the current mv_staff ID must equal
    ''' StaffID, so an action saved with StaffID 7 fails for a non-admin user whose ID is 9.
    ''' </summary>
    Public ReadOnly Property IsOwner() As Boolean
        Get
            If Not IsAdmin Then
                If mv_staff.ID <> StaffID AndAlso Not IsNew Then
                    Return False
                End If
            End If
            Return True
        End Get
    End Property

    Private _isdeleted As Boolean
    ''' <summary>
    ''' Flags deletion without taking the object out of any list; the flag counts as a change and
    ''' sets IsDirty.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            Return _isdeleted
        End Get
        Set(ByVal Value As Boolean)
            If _isdeleted <> Value Then
                _isdeleted = Value
                Me.IsDirty = True
                OnPropertyChanged("IsDeleted")
            End If
        End Set
    End Property

#Region " Type "
    ''' <summary>
    ''' Recall, SMS and MessageInternal are the types the shared Get functions create, and the ones
    ''' IsEditable locks once saved.
    ''' </summary>
    Public Enum Type
        None = 0
        SimpleAction = 1
        Recall = 3
        SMS = 4
        MessageInternal = 5
    End Enum

    ''' <summary>
    ''' Which kind of task owns this action, held as a Task.Type, separate from ActionType, which
    ''' says what kind of action it is.
    ''' </summary>
    Private _ActionOwnerType As Task.Type
    Public Property ActionOwnedBy() As Task.Type
        Get
            Return _ActionOwnerType
        End Get
        Set(ByVal Value As Task.Type)
            If _ActionOwnerType <> Value Then
                _ActionOwnerType = Value
                Me.IsDirty = True
                OnPropertyChanged("ActionOwnedBy")
            End If
        End Set
    End Property

    Private _ActionType As Type
    Public Property ActionType() As Type
        Get
            Return _ActionType
        End Get
        Set(ByVal Value As Type)
            If _ActionType <> Value Then
                _ActionType = Value
                Me.IsDirty = True
                OnPropertyChanged("ActionType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the enum member name, such as "Recall". A number with no member, such as 2, comes
    ''' back as "2".
    ''' </summary>
    Public ReadOnly Property ActionTypeStr() As String
        Get
            Return ActionType.ToString
        End Get
    End Property
#End Region

#Region " Time "

    Private _strtdttime As Date
    Public Property StrtDtTime() As Date
        Get
            Return _strtdttime
        End Get
        Set(ByVal Value As Date)
            If _strtdttime <> Value Then
                _strtdttime = Value
                Me.IsDirty = True
                OnPropertyChanged("StrtDtTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The constructor sets this to the construction time, and IsEditable measures the edit window
    ''' from it.
    ''' </summary>
    Private _CreateDtTm As Date
    Public Property CreateDtTm() As Date
        Get
            Return _CreateDtTm
        End Get
        Set(ByVal Value As Date)
            If _CreateDtTm <> Value Then
                _CreateDtTm = Value
                Me.IsDirty = True
                OnPropertyChanged("CreateDtTm")
            End If
        End Set
    End Property

    Private _enddttime As Date
    Public Property EndDtTime() As Date
        Get
            Return _enddttime
        End Get
        Set(ByVal Value As Date)
            If _enddttime <> Value Then
                _enddttime = Value
                Me.IsDirty = True
                OnPropertyChanged("EndDtTm")
            End If
        End Set
    End Property
#End Region

#Region " Note and Name "
    Private _notes As String
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text ignores case, so changing only the letter case (for example "call
            ' back" to "Call Back") leaves the stored text, IsDirty and events untouched. Every
            ' string setter in this class follows the same rule.
            If StrComp(_notes, Value, CompareMethod.Text) <> 0 Then
                _notes = Value
                Me.IsDirty = True
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property

    Private _name As String
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            If StrComp(_name, Value, CompareMethod.Text) <> 0 Then
                _name = Value
                Me.IsDirty = True
                OnPropertyChanged("Name")
            End If
        End Set
    End Property
#End Region

#Region " Staff ID and Staff Code "
    Private _staffid As Integer
    Public Property StaffID() As Integer
        Get
            Return _staffid
        End Get
        Set(ByVal Value As Integer)
            If _staffid <> Value Then
                _staffid = Value
                Me.IsDirty = True
                OnPropertyChanged("StaffID")
            End If
        End Set
    End Property

    Private _staffcode As String
    Public Property StaffCode() As String
        Get
            Return _staffcode
        End Get
        Set(ByVal Value As String)
            If StrComp(_staffcode, Value, CompareMethod.Text) <> 0 Then
                _staffcode = Value
                Me.IsDirty = True
                OnPropertyChanged("StaffCode")
            End If
        End Set
    End Property
#End Region

#Region " ID and FKID "
    Private _id As Integer
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            If _id <> Value Then
                _id = Value
                Me.IsDirty = True
                OnPropertyChanged("ID")
            End If
        End Set
    End Property

    Private _fkid As Integer

    Public Property FKID() As Integer
        Get
            Return _fkid
        End Get
        Set(ByVal Value As Integer)
            If _fkid <> Value Then
                _fkid = Value
                Me.IsDirty = True
                OnPropertyChanged("FKID")
            End If
        End Set
    End Property

    Private _fkidChild As Integer

    Public Property FKIDChild() As Integer
        Get
            Return _fkidChild
        End Get
        Set(ByVal Value As Integer)
            If _fkidChild <> Value Then
                _fkidChild = Value
                Me.IsDirty = True
                OnPropertyChanged("FKIDChild")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Zero, the default, and any negative ID both count as unsaved. While this holds, IsOwner and
    ''' IsEditable allow every change.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return ID <= 0
        End Get
    End Property
#End Region

#Region " Priority "
    Private _priority As Priority
    Public Enum Priority
        Low = 0
        Medium = 1
        High = 2
    End Enum
    Public Property TPriority() As Priority
        Get
            Return _priority
        End Get
        Set(ByVal Value As Priority)
            If _priority <> Value Then
                _priority = Value
                Me.IsDirty = True
                OnPropertyChanged("TPriority")
            End If
        End Set
    End Property
#End Region

#Region " Setting Dirty"
    ''' <summary>
    ''' Set by each setter on a real change and cleared only by an explicit assignment, such as the
    ''' one in the constructor; it raises no event.
    ''' </summary>
    Private _isdirty As Boolean
    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property
#End Region

#Region " System objects "
    ''' <summary>
    ''' Every shared Get function below sets this to True.
    ''' </summary>
    Private _isSystem As Boolean
    Public Property IsSystem() As Boolean
        Get
            Return _isSystem
        End Get
        Set(ByVal Value As Boolean)
            If _isSystem <> Value Then
                _isSystem = Value
                Me.IsDirty = True
                OnPropertyChanged("IsSystem")
            End If
        End Set
    End Property

    Private _param1 As Integer
    Public Property Param1() As Integer
        Get
            Return _param1
        End Get
        Set(ByVal Value As Integer)
            If _param1 <> Value Then
                _param1 = Value
                Me.IsDirty = True
                OnPropertyChanged("Param1")
            End If
        End Set
    End Property

    Private _param2 As String
    Public Property Param2() As String
        Get
            Return _param2
        End Get
        Set(ByVal Value As String)
            If StrComp(_param2, Value, CompareMethod.Text) <> 0 Then
                _param2 = Value
                Me.IsDirty = True
                OnPropertyChanged("Param2")
            End If
        End Set
    End Property

    Private _param3 As String
    Public Property Param3() As String
        Get
            Return _param3
        End Get
        Set(ByVal Value As String)
            If StrComp(_param3, Value, CompareMethod.Text) <> 0 Then
                _param3 = Value
                Me.IsDirty = True
                OnPropertyChanged("Param3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds an SMS action with a fixed Name and Notes taken from the message text. FKID is the
    ''' owner key, FKIDChild is the SMS ID, and tc sets ActionOwnedBy. The setters run after the
    ''' constructor has cleared IsDirty, so the returned action is both new and dirty.
    ''' </summary>
    Public Shared Function GetSMS(ByVal tc As Task.Type, ByVal fkid As Integer, ByVal sms As SMS) As TaskAction
        Dim obj As New TaskAction
        With obj
            .IsSystem = True
            .Name = "SMS Sent"
            Dim res As String = sms.Msg
            ' Length is only read when IsBlank is false. A 300-character text keeps its first 254
            ' characters, and shorter text passes unchanged.
            If Not IsBlank(res) Then
                If res.Length > 254 Then res = res.Substring(0, 254)
            End If
            .Notes = res
            .FKID = fkid
            .FKIDChild = sms.ID
            ' These repeat the constructor's values, so normally they raise no change.
            .StaffID = mv_staff.ID
            .StaffCode = mv_staff.Key
            .ActionOwnedBy = tc
            .ActionType = Type.SMS
            .TPriority = Priority.Low
        End With
        Return obj
    End Function

    Public Shared Function GetRecall(ByVal tc As Task.Type, ByVal fkid As Integer, ByVal recall As AppRecall) As TaskAction
        Dim obj As New TaskAction
        With obj
            .IsSystem = True
            ' Urgent recalls get the prefix with no space, so "Urgent:" joined to "Annual check"
            ' gives "Urgent:Annual check". Other recalls use recall.Name as it is.
            .Name = IIf(recall.IsUrgent, "Urgent:", "") & recall.Name
            Dim res As String = recall.Reason
            If Not IsBlank(res) Then
                If res.Length > 254 Then res = res.Substring(0, 254)
            End If
            .Notes = res
            .FKID = fkid
            .FKIDChild = recall.ID
            .StaffID = mv_staff.ID
            .StaffCode = mv_staff.Key
            .ActionOwnedBy = tc
            .ActionType = Type.Recall
            ' Of the generated types, only Recall actions get Medium priority.
            .TPriority = Priority.Medium
        End With
        Return obj
    End Function

    ''' <summary>
    ''' Builds a MessageInternal action whose Name is the subject cut to 30 characters and whose
    ''' Notes are the content cut to 254. A 45-character subject keeps its first 30 characters.
    ''' </summary>
    Public Shared Function GetMsg(ByVal tc As Task.Type, ByVal fkid As Integer, ByVal msg As Message) As TaskAction
        Dim str As String
        Dim obj As New TaskAction
        With obj
            .IsSystem = True
            str = msg.Subject
            If Not IsBlank(str) Then
                If str.Length > 30 Then str = str.Substring(0, 30)
            End If
            .Name = str
            str = msg.Content
            If Not IsBlank(str) Then
                If str.Length > 254 Then str = str.Substring(0, 254)
            End If
            .Notes = str
            .FKID = fkid
            .FKIDChild = msg.ID
            .StaffID = mv_staff.ID
            .StaffCode = mv_staff.Key
            .ActionOwnedBy = tc
            .ActionType = Type.MessageInternal
            .TPriority = Priority.Low
        End With
        Return obj
    End Function

    ''' <summary>
    ''' Builds a SimpleAction with no Name or Notes, storing the tc argument as ActionOwnedBy.
    ''' </summary>
    Public Shared Function GetGeneric(ByVal tc As Type, ByVal fkid As Integer) As TaskAction
        Dim obj As New TaskAction
        With obj
            .IsSystem = True
            .FKID = fkid
            .StaffID = mv_staff.ID
            .StaffCode = mv_staff.Key
            .ActionOwnedBy = tc
            .ActionType = Type.SimpleAction
            .TPriority = Priority.Low
        End With
        Return obj
    End Function
#End Region

End Class
