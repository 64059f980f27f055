' Holds the SMS account settings and the SMS message record, and loads and saves specialty rows.
' SMSConfig keeps account credit, sender, login and reminder settings. Every setter marks the
' object dirty except Is2Way's. SMSConfigClickatell and SMSConfigBondW add gateway fields on top
' of SMSConfig and extend its Clone. SMS carries one message through queued, sent and delivered
' stages and builds display text from those stages. SpecialtyDB runs SQL through a pooled or
' caller-supplied handler, and maps reader rows onto Specialty items through SetData.
Option Explicit On 

Imports System
Imports GPC.Application.Common
Imports HWSCommon

''' <summary>
''' Account-level SMS settings whose setters record unsaved changes in _isdirty, which callers read
''' through IsDirty and reset with ClearDirty.
''' </summary>
Public Class SMSConfig
    Implements ICloneable

    Private _credit As Decimal
    Private _id As Integer
    Private _username As String
    ''' <summary>
    ''' _OldPwd holds the value _pwd had just before the most recent Pwd assignment, so only one
    ''' earlier password is kept.
    ''' </summary>
    Private _pwd, _OldPwd As String
    Private _remindercreditlevel As Decimal
    Private _remindstaffid As Integer
    Private _remindstaffcode As String
    Private _lastupdated As Date
    ''' <summary>
    ''' Set by almost every property setter through SetDirty, and cleared only by ClearDirty or
    ''' explicitly in CopyTo and the Clickatell constructor.
    ''' </summary>
    Private _isdirty As Boolean
    Private _creditpersms As Decimal
    Private _cli As String
    Private _Is2Way As Boolean

    Public Property CLI() As String
        Get
            Return _cli
        End Get
        Set(ByVal Value As String)
            ' The sender value is trimmed on the way in, so any leading or trailing spaces in
            ' Value are not stored.
            _cli = Trim(Value)
            SetDirty = True
        End Set
    End Property

    Public ReadOnly Property DisplayCredit() As Decimal
        Get
            ' Converts raw credit into a number of messages: for example, Credit 40 with
            ' CreditPerSMS 0.8 gives 1 / 0.8 * 40 = 50.
            Dim cpersms As Decimal
            cpersms = CreditPerSMS
            ' A zero rate would divide by zero, so it is replaced by 1 and the raw credit is shown
            ' unchanged. Because CreditPerSMS is rounded to two places first, a stored rate of
            ' 0.004 also takes this path.
            If cpersms = 0 Then cpersms = 1
            Return Decimal.Round(1 / cpersms * Credit, 2)
        End Get
    End Property

    Public Property CreditPerSMS() As Decimal
        Get
            ' Rounds only on read. The unrounded value stays in the field, and CopyTo copies the
            ' rounded one.
            Return Decimal.Round(_creditpersms, 2)
        End Get
        Set(ByVal Value As Decimal)
            _creditpersms = Value
            SetDirty = True
        End Set
    End Property

    Public ReadOnly Property DisplayCreditPerSMS() As Decimal
        Get
            Return Decimal.Round(CreditPerSMS, 2)
        End Get
    End Property
    Public Property ReminderCreditLevel() As Decimal
        Get
            Return Decimal.Round(_remindercreditlevel, 2)
        End Get
        Set(ByVal Value As Decimal)
            _remindercreditlevel = Value
            SetDirty = True
        End Set
    End Property
    Public Property RemindStaffID() As Integer
        Get
            Return _remindstaffid
        End Get
        Set(ByVal Value As Integer)
            _remindstaffid = Value
            SetDirty = True
        End Set
    End Property
    Public Property RemindStaffCode() As String
        Get
            Return _remindstaffcode
        End Get
        Set(ByVal Value As String)
            _remindstaffcode = Value
            SetDirty = True
        End Set
    End Property
    ''' <summary>
    ''' Friend-visible write-only switch that every setter uses. Subclasses also use it to clear the
    ''' flag after setting their defaults.
    ''' </summary>
    WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
    End Property
    Public Sub ClearDirty()
        SetDirty = False
    End Sub
    ''' <summary>
    ''' Treats an ID of zero or below as a record that has not been stored yet.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return ID <= 0
        End Get
    End Property
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
            SetDirty = True
        End Set
    End Property
    Public ReadOnly Property HasCredit() As Long
        Get
            ' CLng of a Boolean in Visual Basic gives -1 for True and 0 for False, so this returns
            ' -1 when credit is above zero and 0 otherwise, not 1.
            Return CLng(Credit > 0)
        End Get
    End Property
    Public Property Credit() As Decimal
        Get
            Return Decimal.Round(_credit, 2)
        End Get
        Set(ByVal Value As Decimal)
            _credit = Value
            SetDirty = True
        End Set
    End Property
    ''' <summary>
    ''' Sets the credit and stamps LastUpdated with the current local time. Both assignments mark
    ''' the object dirty.
    ''' </summary>
    Public Sub SetCredit(ByVal cr As Decimal)
        Credit = cr
        LastUpdated = Now
    End Sub
    Public ReadOnly Property LastUpdatedStr() As String
        Get
            If LastUpdated = Date.MinValue Then Return ""
            ' The escaped slashes are literal, so the culture's date separator is ignored. hh and
            ' tt give a 12-hour clock with an AM/PM marker. An unset date yields an empty string.
            Return LastUpdated.ToString("dd\/MMM\/yyyy hh:mm:ss tt")
        End Get

    End Property
    Public Property LastUpdated() As Date
        Get
            Return _lastupdated
        End Get
        Set(ByVal Value As Date)
            _lastupdated = Value
            SetDirty = True
        End Set
    End Property
    Public Property Username() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
            SetDirty = True
        End Set
    End Property
    Public Property Pwd() As String
        Get
            Return _pwd
        End Get
        Set(ByVal Value As String)
            ' The previous value is captured before the trim. Assigning twice therefore leaves
            ' OldPwd with the second-to-last value, not the first.
            _OldPwd = _pwd
            _pwd = Trim(Value)
            SetDirty = True
        End Set
    End Property
    Public ReadOnly Property OldPwd() As String
        Get
            Return _OldPwd
        End Get
    End Property
    ''' <summary>
    ''' This setter does not mark the object dirty, unlike the other settings.
    ''' </summary>
    Public Property Is2Way() As Boolean
        Get
            Return _Is2Way
        End Get
        Set(ByVal Value As Boolean)
            _Is2Way = Value
        End Set
    End Property
    ''' <summary>
    ''' Creates a fresh instance and fills it through CopyTo. Subclasses override this to create
    ''' their own type and copy their extra fields afterwards.
    ''' </summary>
    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        Dim c As SMSConfig
        c = New SMSConfig()
        CopyTo(c)
        Return c
    End Function
    Protected Sub CopyTo(ByVal obj As SMSConfig)
        ' Setting Pwd on a new object shifts that object's empty starting value into its OldPwd,
        ' so the copy never carries the source's OldPwd.
        obj.Pwd = Pwd
        obj.LastUpdated = LastUpdated
        obj.Credit = Credit
        obj.ID = ID
        obj.Username = Username
        obj.CreditPerSMS = CreditPerSMS
        obj.ReminderCreditLevel = ReminderCreditLevel
        obj.RemindStaffCode = RemindStaffCode
        obj.RemindStaffID = RemindStaffID
        obj.CLI = CLI
        obj.Is2Way = Is2Way
        ' Every setter above but Is2Way's marks the target dirty, so the flag is copied last to
        ' mirror the source.
        obj.SetDirty = IsDirty
    End Sub

End Class

''' <summary>
''' Adds gateway API id, message time-to-live and concatenation level to the base settings, with
''' defaults applied in the constructor.
''' </summary>
Public Class SMSConfigClickatell
    Inherits SMSConfig

    Private _api As String
    Private _ttl As Decimal
    ''' <summary>
    ''' Shared and writable default rate. SMS.DisplayCreditCharged also divides by it, so changing
    ''' it affects every message's displayed charge.
    ''' </summary>
    Public Shared C_CRPERSMS As Decimal = 0.8D
    Private Const C_TTL As Decimal = 15
    Private _msgConcat As SMSMsgConcatLevel
    Public Enum SMSMsgConcatLevel
        Low = 1
        Medium = 2
        High = 3
    End Enum

    ''' <summary>
    ''' Defaults are set through the dirty-marking setters, so the flag is cleared at the end and a
    ''' freshly built object does not report unsaved changes.
    ''' </summary>
    Public Sub New()
        MsgConcatLevel = SMSMsgConcatLevel.High
        CreditPerSMS = C_CRPERSMS
        TTLMinutes = C_TTL
        SetDirty = False
    End Sub
    Public Property MsgConcatLevel() As SMSMsgConcatLevel
        Get
            Return _msgConcat
        End Get
        Set(ByVal Value As SMSMsgConcatLevel)
            _msgConcat = Value
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Writes the field directly, so unlike the MsgConcatLevel setter it leaves the dirty flag
    ''' untouched. CInt throws on non-numeric text.
    ''' </summary>
    Public Sub SetMsgConcatLevel(ByVal msg As String)
        Dim m As Integer
        m = CInt(msg)
        ' Enum.Parse with a numeric string accepts any integer, so "7" is stored as 7 even though
        ' no named level has that value.
        _msgConcat = CType([Enum].Parse(GetType(SMSMsgConcatLevel), CStr(m)), SMSMsgConcatLevel)
    End Sub
    ''' <summary>
    ''' Returns the numeric form, for example "3" for High, which SetMsgConcatLevel can read back.
    ''' </summary>
    Public Function GetMsgConcatLevel() As String
        Return CType(_msgConcat, Integer).ToString()
    End Function
    Property API() As String
        Get
            Return _api
        End Get
        Set(ByVal Value As String)
            _api = Trim(Value)
            SetDirty = True
        End Set
    End Property
    Public Property TTLMinutes() As Decimal
        Get
            Return Decimal.Round(_ttl, 2)
        End Get
        Set(ByVal Value As Decimal)
            _ttl = Value
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' CopyTo mirrors the source's dirty flag, but the three setters after it set the flag again,
    ''' so the clone always ends up dirty.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim c As SMSConfigClickatell
        c = New SMSConfigClickatell()
        CopyTo(c)
        ' These fields live only in this subclass, so the base CopyTo cannot copy them.
        c.TTLMinutes = TTLMinutes
        c.API = API
        c.MsgConcatLevel = MsgConcatLevel
        Return c
    End Function
End Class

Public Class SMSConfigBondW
    Inherits SMSConfigClickatell

    Private _CampaignID As String

    ''' <summary>
    ''' Stored in the config row's API id, the account identifier of the other gateway.
    ''' </summary>
    Public Property CampaignID() As String
        Get
            Return API
        End Get
        Set(ByVal Value As String)
            API = Value
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Only the base fields and CampaignID are copied. TTLMinutes and MsgConcatLevel keep the
    ''' constructor defaults rather than the source's values.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim c As SMSConfigBondW
        c = New SMSConfigBondW()
        CopyTo(c)
        ' Assigning CampaignID writes API, so the copy's API matches the source and the copy is
        ' marked dirty.
        c.CampaignID = Me.CampaignID

        Return c
    End Function
End Class

''' <summary>
''' One SMS message with its recipient, sender staff, linked records, send and delivery times,
''' gateway ids and error or status text. Setters mark it dirty, and derived properties turn its
''' state into display strings.
''' </summary>
Public Class SMS
    Private _phone, _msg As String
    Private _id, _patid, _linkid, _templateid As Integer
    Private _messageid, _staffcode As String
    Private _isSeen, _OldSeen, _isconf As Boolean
    Private _sentdt, _qdt As Date
    Private _staffID As Integer
    Private _staffkey As String
    Private _isdirty As Boolean
    Private _toname As String
    Private _AppID As Integer
    Private _RecallID As Integer
    Private _gatewaymsgid As String
    Private _delivredOn As Date
    Private _correctphoneno As String
    Private _errormsg, _errorcode, _Statusmsg, _StatusCode As String
    Private _isreply As Boolean
    Private _creditcharged As Decimal
    Private _isdel As Boolean
    Private _createdttm As Date
    Private _actionid As Integer
    Private _sysprefid As Integer
    ''' <summary>
    ''' Raised by SetMsgSent and lowered only by ClearCreateCorrespondence. It has no setter of its
    ''' own.
    ''' </summary>
    Private _CreateCorrespondence As Boolean

    Public ReadOnly Property CreateCorrespondence() As Boolean
        Get
            Return _CreateCorrespondence
        End Get
    End Property
    Public Sub ClearCreateCorrespondence()
        _CreateCorrespondence = False
    End Sub

    Public Event ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)

    Public Property Createdttm() As Date
        Get
            Return _createdttm
        End Get
        Set(ByVal Value As Date)
            _createdttm = Value
            SetDirty = True
        End Set
    End Property
    Public Property Actionid() As Integer
        Get
            Return _actionid
        End Get
        Set(ByVal Value As Integer)
            _actionid = Value
            SetDirty = True
        End Set
    End Property

    Public Property SysPrefID() As Integer
        Get
            Return _sysprefid
        End Get
        Set(ByVal Value As Integer)
            _sysprefid = Value
            SetDirty = True
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            Return _isdel
        End Get

        Set(ByVal Value As Boolean)
            _isdel = Value
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Having an error depends only on ErrorMsg. An error code with no message does not count.
    ''' </summary>
    Public ReadOnly Property IsError() As Boolean
        Get
            Return Not IsBlank(ErrorMsg)

        End Get
    End Property
    ''' <summary>
    ''' The error text takes precedence over the status text. When both are blank the result is an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property CustomMsg() As String
        Get
            If Not IsBlank(Me.ErrorMsg) Then Return Me.ErrorMsg
            If Not IsBlank(Me.StatusMsg) Then Return StatusMsg

            Return ""
        End Get
    End Property

    WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
    End Property
    Public Sub ClearDirty()
        SetDirty = False
    End Sub

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return ID <= 0
        End Get
    End Property
    ''' <summary>
    ''' Always asks the factory for the Clickatell gateway to estimate the charge, whatever the
    ''' account uses. A message of Nothing fails on msg.Length.
    ''' </summary>
    Public Shared Function DetailsHeader(ByVal msg As String) As String
        Dim gw As SMSGatewayClickatell
        gw = CType(SMSGatewayFactory.GetGateway(SMSGatewayFactory.Gateway.Clickatell), SMSGatewayClickatell)
        DetailsHeader = String.Format("Message length is {0} chars. Estimated charge is {1} credit/s. ", msg.Length, gw.GetCreditCharge(msg))
    End Function
    Public ReadOnly Property Details() As String
        Get
            ' s starts as Nothing, which Visual Basic concatenation treats as an empty string.
            Dim s As String
            If IsSent = True Then
                s &= String.Format(" Sent by {0} on {1}.", StaffCode, SentDTStr)
                If Me.IsDelivered = True Then
                    s &= String.Format(" Delivered on {0}. Credit charged {1}.", DeliveredOnStr, DisplayCreditCharged())
                End If
            Else
                s &= " This SMS has not been sent as yet."
            End If

            ' The error label is followed directly by the message text with no space. For example,
            ' an unsent SMS with ErrorMsg "Bad number" gives "This SMS has not been sent as yet.
            ' Error:Bad number.".
            If IsError Then s &= " Error:"
            s &= Me.CustomMsg
            s = Trim(s)
            ' The period is added only to non-empty text that does not already end in one. The
            ' deleted note comes after this check and keeps its own trailing space.
            If Not s.EndsWith(".") AndAlso s.Length > 0 Then s &= "."
            If IsDeleted Then s &= " This SMS was deleted. "


            Return s
        End Get

    End Property
    Public Property Phone() As String
        Get
            Return _phone
        End Get
        Set(ByVal Value As String)
            ' The raw number is also stored as the corrected number, so CorrectPhone returns it
            ' unchanged once the dirty flag is cleared without a rebuild.
            _phone = Value
            _correctphoneno = _phone
            SetDirty = True
        End Set
    End Property
    Public ReadOnly Property CorrectPhone() As String
        Get
            ' The number is rebuilt only while the object is dirty. Otherwise the cached value
            ' from the last rebuild, or from the Phone setter, is returned.
            If Me.IsDirty = True Then
                Dim ocn(0) As Char
                Dim cn As String
                ocn(0) = "+"c
                Try
                    cn = Phone
                    If IsBlank(cn) = True Then
                        cn = ""
                    Else
                        ' Leading plus signs are removed first, so "+61400111222" becomes
                        ' "61400111222" before the prefix tests.
                        cn = cn.TrimStart(ocn)
                        ' These tests run before spaces are removed, so they only match when the
                        ' digits at the start are contiguous. "61 400..." keeps its 61 prefix.
                        If cn.StartsWith("04") Then
                            ' ok
                        ElseIf cn.StartsWith("6104") Then
                            ' A "6104..." number drops the 61 to become "04...".
                            cn = cn.Substring(2)
                        ElseIf cn.StartsWith("614") Then
                            ' A "614..." number becomes "04...": "61400111222" gives "0400111222".
                            cn = "0" & cn.Substring(2)
                        End If
                    End If
                    _correctphoneno = cn
                    _correctphoneno = _correctphoneno.Replace(" ", "")
                Catch exp As Exception
                    ' Any failure leaves an empty corrected number instead of the raw one.
                    _correctphoneno = ""
                End Try
            End If

            Return _correctphoneno
        End Get

    End Property
    Public Property AppID() As Integer
        Get
            Return _AppID
        End Get
        Set(ByVal Value As Integer)
            _AppID = Value
            SetDirty = True
        End Set
    End Property
    Public Property RecallID() As Integer
        Get
            Return _RecallID
        End Get
        Set(ByVal Value As Integer)
            _RecallID = Value
            SetDirty = True
        End Set
    End Property

    Public Property StaffID() As Integer
        Get
            Return _staffID
        End Get
        Set(ByVal Value As Integer)
            _staffID = Value
            SetDirty = True
        End Set
    End Property
    Public Property StaffKey() As String
        Get
            Return _staffkey
        End Get
        Set(ByVal Value As String)
            _staffkey = Value
            SetDirty = True
        End Set
    End Property
    Public Property Msg() As String
        Get
            If _msg Is Nothing Then _msg = ""
            Return _msg
        End Get
        Set(ByVal Value As String)
            _msg = Value
            SetDirty = True
        End Set
    End Property
    Public Property IsReply() As Boolean
        Get
            Return _isreply
        End Get
        Set(ByVal Value As Boolean)
            _isreply = Value
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Converts the raw charged credit into message units using the shared Clickatell rate: 1.6
    ''' charged at 0.8 per message shows 2.
    ''' </summary>
    Public ReadOnly Property DisplayCreditCharged() As Decimal
        Get
            If CreditCharged = 0 Then Return 0
            Return Decimal.Round(CreditCharged / SMSConfigClickatell.C_CRPERSMS, 2)
        End Get
    End Property
    ''' <summary>
    ''' Uses the same two tests as IsDelivered, in the opposite order. A status counts only when a
    ''' positive charge and a delivery date are both present.
    ''' </summary>
    Public ReadOnly Property HasGotStatus() As Boolean
        Get
            If CreditCharged <= 0 Then Return False
            If DeliveredOn <= Date.MinValue Then Return False
            Return True
        End Get
    End Property
    Public Property CreditCharged() As Decimal
        Get
            Return Decimal.Round(_creditcharged, 2)
        End Get
        Set(ByVal Value As Decimal)
            _creditcharged = Value
            SetDirty = True
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
            SetDirty = True
        End Set
    End Property

    Public Property PatID() As Integer
        Get
            Return _patid
        End Get
        Set(ByVal Value As Integer)
            _patid = Value
            SetDirty = True

        End Set
    End Property

    ''' <summary>
    ''' Unlike most setters here, ToName does not mark the message dirty.
    ''' </summary>
    Public Property ToName() As String
        Get
            Return _toname
        End Get
        Set(ByVal Value As String)
            _toname = Value
        End Set
    End Property

    Public Property LinkID() As Integer
        Get
            Return _linkid
        End Get
        Set(ByVal Value As Integer)
            _linkid = Value
            SetDirty = True
        End Set
    End Property

    Public Property TemplateID() As Integer
        Get
            Return _templateid
        End Get
        Set(ByVal Value As Integer)
            _templateid = Value
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Kept internally as text. The getter converts it back with CInt and the setter stores the
    ''' integer's string form.
    ''' </summary>
    Public Property MessageID() As Integer
        Get
            Return CInt(_messageid)
        End Get
        Set(ByVal Value As Integer)
            _messageid = CStr(Value)
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Normally written by the IsSeen setter rather than by callers. Its own setter leaves the
    ''' dirty flag alone.
    ''' </summary>
    Public Property OldSeen() As Boolean
        Get
            Return _OldSeen
        End Get
        Set(ByVal Value As Boolean)
            _OldSeen = Value
        End Set
    End Property

    Public Property IsSeen() As Boolean
        Get
            Return _isSeen
        End Get
        Set(ByVal Value As Boolean)
            ' The current value is saved before the change, so OldSeen lets a caller see whether
            ' the last assignment actually changed the seen state.
            OldSeen = _isSeen
            _isSeen = Value
            SetDirty = True
        End Set
    End Property
    Public Property IsAutoSMS() As Boolean
        Get
            Return _isconf
        End Get
        Set(ByVal Value As Boolean)
            _isconf = Value
            SetDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Records a successful send: it stamps the current time, stores the gateway's id, clears any
    ''' previous error and raises the correspondence flag.
    ''' </summary>
    Public Sub SetMsgSent(ByVal apimsgid As String)
        SentDT = Now
        GatewayMsgID = apimsgid
        ErrorCode = ""
        ErrorMsg = ""
        _CreateCorrespondence = True
    End Sub

    Public Property GatewayMsgID() As String
        Get
            Return _gatewaymsgid
        End Get
        Set(ByVal Value As String)
            _gatewaymsgid = Trim(Value)
            SetDirty = True
        End Set
    End Property
    Public Property QueuedDT() As Date
        Get
            Return _qdt
        End Get
        Set(ByVal Value As Date)
            _qdt = Value
            SetDirty = True
        End Set
    End Property

    Public ReadOnly Property QueuedDTStr() As String
        Get
            If QueuedDT = Date.MinValue Then Return ""
            Return QueuedDT.ToString("dd\/MM\/yyyy")
        End Get

    End Property
    ''' <summary>
    ''' A message counts as queued once QueuedDT holds any date later than Date.MinValue.
    ''' </summary>
    Public ReadOnly Property IsQueued() As Boolean
        Get
            Return QueuedDT > Date.MinValue
        End Get
    End Property
    Public Property DeliveredOn() As Date
        Get
            Return _delivredOn
        End Get
        Set(ByVal Value As Date)
            _delivredOn = Value
            SetDirty = True
        End Set
    End Property

    Public ReadOnly Property DeliveredOnStr() As String
        Get
            If DeliveredOn = Date.MinValue Then Return ""
            Return DeliveredOn.ToString("dd\/MM\/yyyy")
        End Get

    End Property
    ''' <summary>
    ''' A delivery date alone is not enough. A positive charge must also be recorded before the
    ''' message counts as delivered.
    ''' </summary>
    Public ReadOnly Property IsDelivered() As Boolean
        Get
            If DeliveredOn <= Date.MinValue Then Return False
            If CreditCharged <= 0 Then Return False
            Return True
        End Get
    End Property
    Public Property SentDT() As Date
        Get
            Return _sentdt
        End Get
        Set(ByVal Value As Date)
            _sentdt = Value
            SetDirty = True
        End Set
    End Property

    Public ReadOnly Property SentDTStr() As String
        Get
            If SentDT = Date.MinValue Then Return ""
            Return SentDT.ToString("dd\/MM\/yyyy")
        End Get
    End Property
    ''' <summary>
    ''' Sent state depends only on SentDT, which SetMsgSent fills, not on GatewayMsgID.
    ''' </summary>
    Public ReadOnly Property IsSent() As Boolean
        Get
            Return SentDT > Date.MinValue
        End Get
    End Property
    Public Property StaffCode() As String
        Get
            Return _staffcode
        End Get
        Set(ByVal Value As String)
            _staffcode = Value
            SetDirty = True
        End Set
    End Property

    Public Property ErrorMsg() As String
        Get
            Return _errormsg
        End Get
        Set(ByVal Value As String)
            _errormsg = Value
            SetDirty = True
        End Set
    End Property
    ''' <summary>
    ''' The code is cleared first, so IsCustomError treats the result as a message raised by the
    ''' application rather than by the gateway.
    ''' </summary>
    Public Sub SetCustomError(ByVal err As String)
        ErrorCode = ""
        ErrorMsg = err
    End Sub
    ''' <summary>
    ''' A custom error is a non-blank message with a blank code. Any code present makes this False.
    ''' </summary>
    Public ReadOnly Property IsCustomError() As Boolean
        Get
            If IsBlank(ErrorCode) = False Then Return False
            Return IsBlank(ErrorMsg) = False

        End Get
    End Property
    Public Property ErrorCode() As String
        Get
            Return _errorcode
        End Get
        Set(ByVal Value As String)
            _errorcode = Trim(Value)
            SetDirty = True
        End Set
    End Property

    Public Property StatusCode() As String
        Get
            Return _StatusCode
        End Get
        Set(ByVal Value As String)
            _StatusCode = Trim(Value)
            SetDirty = True
        End Set
    End Property
    Public Property StatusMsg() As String
        Get
            Return _Statusmsg
        End Get
        Set(ByVal Value As String)
            _Statusmsg = Value
            SetDirty = True
        End Set
    End Property

End Class


''' <summary>
''' Reads and writes SPECIALTY rows. Each call either uses the caller's database handler or borrows
''' one from the pool and hands it back afterwards.
''' </summary>
Public Class SpecialtyDB
    Private Const TABLE_NAME As String = "SPECIALTY"

    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As Specialty

        Dim HdlrFromPool As HWSCommon.IDBHandler = Nothing
        Dim item As Specialty = Nothing
        ' A handler is borrowed only when none is supplied. HdlrFromPool stays Nothing when the
        ' caller supplied one, so only a borrowed handler is passed back on either path.
        If hdlr Is Nothing Then
            HdlrFromPool = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = HdlrFromPool
        End If
        Try

            Dim reader As IDataReader = hdlr.executeQry(sql)
            ' Only the first row is mapped. Nothing is returned when the query yields no rows.
            If reader.Read Then
                item = New Specialty
                SetData(item, reader)
            End If
            reader.Close()

            ' The second argument differs between the success path (False) and the failure path
            ' (True) before the exception is rethrown.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(HdlrFromPool, False)
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(HdlrFromPool, True)
            Throw
        End Try

        Return item
    End Function

    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As HList(Of Specialty)
        Dim HdlrFromPool As HWSCommon.IDBHandler = Nothing
        Dim array As New HList(Of Specialty)
        Dim item As Specialty = Nothing
        If hdlr Is Nothing Then
            HdlrFromPool = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = HdlrFromPool
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            ' Every row becomes a new Specialty in reader order. An empty result gives an empty
            ' list rather than Nothing.
            While reader.Read
                item = New Specialty
                SetData(item, reader)
                array.Add(item)
            End While
            reader.Close()

            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(HdlrFromPool, False)
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(HdlrFromPool, True)
            Throw
        End Try

        Return array
    End Function

    Public Shared Function GetByID(ByVal ID As Integer) As Specialty
        ' The SQL is built from an Integer, so only digits and a sign can enter the text.
        Dim sql As String = "select * from SPECIALTY where SP_ID = " & ID
        Return GetSingle(sql)
    End Function

    ''' <summary>
    ''' Chooses insert or update from the item's row state and passes the values as Firebird
    ''' parameters.
    ''' </summary>
    Public Shared Sub Save(ByVal item As Specialty, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)
        Dim HdlrFromPool As HWSCommon.IDBHandler = Nothing
        Dim cmd As IDbCommand
        Dim sql As String
        Dim reader As IDataReader
        ' Deleted and read-only items are skipped before any handler is borrowed.
        If item.RowState = ObjectState.Deleted Then
            Exit Sub
        ElseIf item.RowState = ObjectState.ReadOnly Then
            Exit Sub
        End If
        If hdlr Is Nothing Then
            HdlrFromPool = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = HdlrFromPool
        End If

        Try
            cmd = hdlr.getCommand()
            If item.RowState = ObjectState.Inserted Then
                ' Uses a selectable Firebird procedure so that the new key comes back as a result
                ' row.
                sql = "select * from SPECIALTY_INS (@SP_SPECIALTY_NAME,@SP_SPECIALTY_CODE,@SP_SPECIALTY_CODE_TYPE)"
            Else
                ' An update runs an executable procedure that returns no rows.
                sql = "execute procedure SPECIALTY_UPD (@SP_ID,@SP_SPECIALTY_NAME,@SP_SPECIALTY_CODE,@SP_SPECIALTY_CODE_TYPE)"
            End If
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SP_ID", (FBDBFunction.IntNullToDBParam(item.ID))))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SP_SPECIALTY_NAME", (FBDBFunction.StringToDBParam(item.SpecialtyName, True))))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SP_SPECIALTY_CODE", (FBDBFunction.StringToDBParam(item.SpecialtyCode, True))))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SP_SPECIALTY_CODE_TYPE", (FBDBFunction.StringToDBParam(item.SpecialtyCodeType, True))))
            cmd.CommandText = sql

            ' Only Inserted and Modified states reach the database. Any other state builds the
            ' command but runs nothing.
            If item.RowState = ObjectState.Inserted Then
                reader = hdlr.executeQry(cmd)
                If reader.Read Then
                    ' The first column of the returned row is taken as the new SP_ID.
                    item.ID = CInt(reader(0))
                    item.AcceptChanges()
                    reader.Close()
                Else
                    reader.Close()
                    ' An insert that returns no row is treated as a failure. The reader is closed
                    ' before the throw, and the catch below then passes the handler back with
                    ' True.
                    Throw New Exception("Insert ID Not retrieved")
                End If
            ElseIf item.RowState = ObjectState.Modified Then
                hdlr.executeCmd(cmd)
            End If

            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(HdlrFromPool, False)
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(HdlrFromPool, True)
            Throw
        End Try
    End Sub

    ' Specialty
    Public Shared Sub SetData(ByVal item As Specialty, ByVal reader As IDataReader)
        ' The column reads sit between BeginEdit and EndEdit. AcceptChanges is called after all
        ' four are set, so it applies to the complete loaded row.
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "SP_ID")
        item.SpecialtyName = FBDBFunction.DBtoString(reader.Item("SP_SPECIALTY_NAME"))
        item.SpecialtyCode = FBDBFunction.DBtoString(reader.Item("SP_SPECIALTY_CODE"))
        item.SpecialtyCodeType = FBDBFunction.DBtoString(reader.Item("SP_SPECIALTY_CODE_TYPE"))

        item.AcceptChanges()
        item.EndEdit()
    End Sub


    ' Specialty
    Public Shared Function GetAllSpecialty() As HList(Of Specialty)
        ' Returns only rows whose code type is the literal 'SNOMED-SPEC', sorted by name.
        Return GetCollection("select * from SPECIALTY WHERE SP_SPECIALTY_CODE_TYPE = 'SNOMED-SPEC' ORDER BY SP_SPECIALTY_NAME")
    End Function

    ' Specialty
    Public Shared Function GetAllServiceTypes() As HList(Of Specialty)
        ' Uses the same table and sort as GetAllSpecialty but filters on the literal 'SNOMED-SERV'
        ' code type.
        Return GetCollection("select * from SPECIALTY WHERE SP_SPECIALTY_CODE_TYPE = 'SNOMED-SERV' ORDER BY SP_SPECIALTY_NAME")
    End Function

End Class
