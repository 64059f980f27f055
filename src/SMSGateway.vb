' Holds the gateway-independent workflow for SMS operations. Each public operation checks the
' message's state and calls the subclass's HandleCommunication with an SMSoperation value. It then
' copies the subclass's ErrMsg into the caller's errmsg and persists through SMSDBLayer.
' Collection overloads call the single-item overload with isupdate False, then save the whole
' collection once. They combine results with a non-short-circuit And, so every item is attempted
' even after a failure. Subclasses supply the transport, error properties, formatter and config.
Option Explicit On
Imports HWSCommon
Imports System.Threading.Monitor


Public MustInherit Class SMSGateway : Implements ISMSGateway


    ''' <summary>
    ''' Tells HandleCommunication and HandleResult which request to make. The shown code uses
    ''' CreditBalance, SendMsg, MessageStatus and MessageCharge.
    ''' </summary>
    Protected Enum SMSoperation
        StartSession
        KeepAliveSession
        CreditBalance
        SendMsg
        SendGroupMsgs
        MessageStatus
        MessageCharge
        VoucherApply

    End Enum

    Private Shared _me As ISMSGateway
    Private obj As New Object
    ''' <summary>
    ''' Cache that subclasses fill lazily in their SMSFormatter property.
    ''' </summary>
    Protected _fmtter As ISMSFormatter
    Private _intrans As Boolean

    ''' <summary>
    ''' Returns success. args1 carries the SMS for per-message operations and is omitted for the
    ''' credit query.
    ''' </summary>
    Protected MustOverride Function HandleCommunication(ByVal e As SMSoperation, _
          Optional ByVal args1 As Object = Nothing) As Boolean

    Protected MustOverride Function HandleResult(ByVal e As SMSoperation, _
          ByVal result As String, ByVal args1 As Object) As Boolean

    Private _errCode, _errmsg, _errdet As String
    Protected MustOverride Property ErrCode() As String
    Protected MustOverride Property ErrMsg() As String
    Protected MustOverride Property ErrDet() As String

    Protected MustOverride ReadOnly Property SMSFormatter() As ISMSFormatter

    Public MustOverride Property MyConfig() As SMSConfig _
       Implements ISMSGateway.MyConfig

    Protected Property Intrans() As Boolean
        Get
            Return _intrans
        End Get
        Set(ByVal value As Boolean)
            _intrans = value
        End Set
    End Property

    Protected Sub New()
    End Sub 'New
    ''' <summary>
    ''' IIf yields the Object "1" or "0", which is converted to the Integer 1 or 0 on return.
    ''' </summary>
    Protected Function BooleanToNumber(ByVal isreply As Boolean) As Integer
        Return IIf(isreply, "1", "0")
    End Function

    Public MustOverride Function ChangePassword(ByVal username As String, _
       ByVal newpwd As String, ByVal oldpwd As String, ByRef errmsg As String) As Boolean _
       Implements ISMSGateway.ChangePassword

    ''' <summary>
    ''' Every SMS is queried because And evaluates both sides. With three messages where the second
    ''' fails, all three are still queried, the collection is saved once, and the result is False.
    ''' errmsg ends with the message from the last item actually queried.
    ''' </summary>
    Public Overridable Function GetMsgStatus(ByVal col As SMSs, _
       ByRef errmsg As String) As Boolean Implements ISMSGateway.GetMsgStatus
        Dim status As Boolean
        status = True
        For Each sm As SMS In col
            status = GetMsgStatus(sm, errmsg, False) And status
        Next
        Return SMSDBLayer.SaveSMS(col) And status
    End Function

    Public Overridable Function GetMsgStatus(ByVal sm As SMS, _
                   ByRef errmsg As String, Optional ByVal isupdate As Boolean = True) _
                   As Boolean Implements ISMSGateway.GetMsgStatus

        ' Unsent or already delivered messages need no query. They count as success and leave
        ' errmsg unchanged.
        If Not sm.IsSent OrElse sm.IsDelivered Then Return True

        Dim status As Boolean
        status = True
        status = HandleCommunication(SMSoperation.MessageStatus, sm)
        ' Read after the call, so a subclass must set ErrMsg inside HandleCommunication for
        ' callers to see it.
        errmsg = Me.ErrMsg
        If Not status Then Return status
        ' Only the single-item call saves at once; the collection overload passes False and saves
        ' in one batch.
        If isupdate Then status = SMSDBLayer.SaveSMS(sm, Nothing)
        Return status

    End Function
    ''' <summary>
    ''' Same pattern as the status query, using the charge operation.
    ''' </summary>
    Public Overridable Function GetMsgCharges(ByVal col As SMSs, _
     ByRef errmsg As String) As Boolean Implements ISMSGateway.GetMsgCharges
        Dim status As Boolean
        status = True
        For Each sm As SMS In col
            status = GetMsgCharges(sm, errmsg, False) And status
        Next
        Return SMSDBLayer.SaveSMS(col) And status
    End Function
    Public Overridable Function GetMsgCharges(ByVal sm As SMS, _
                   ByRef errmsg As String, Optional ByVal isupdate As Boolean = True) _
                   As Boolean Implements ISMSGateway.GetMsgCharges

        If Not sm.IsSent OrElse sm.IsDelivered Then Return True

        Dim status As Boolean
        status = True
        status = HandleCommunication(SMSoperation.MessageCharge, sm)
        errmsg = Me.ErrMsg
        If Not status Then Return status
        If isupdate Then status = SMSDBLayer.SaveSMS(sm, Nothing)
        Return status

    End Function
    ''' <summary>
    ''' Replaces MyConfig with the stored config. errmsg is not touched and the result is always
    ''' True.
    ''' </summary>
    Public Overridable Function RefreshConfig(ByRef errmsg As String) As Boolean Implements ISMSGateway.RefreshConfig
        MyConfig = SMSDBLayer.GetConfig
        Return True
    End Function
    Public Overridable Function RefreshConfigComplete(ByRef errmsg As String) As Boolean
        ' Through the gateway's own RefreshConfig, which loads the settings in its config type.
        RefreshConfig(errmsg)
        ' The refresh result is ignored; the outcome is the credit query's.
        Return GetCredit(errmsg)
    End Function
    ''' <summary>
    ''' The config is saved only when the credit query succeeded.
    ''' </summary>
    Public Overridable Function GetCredit(ByRef errmsg As String) As Boolean _
       Implements ISMSGateway.GetCredit

        Dim status As Boolean
        status = True
        status = HandleCommunication(SMSoperation.CreditBalance)
        errmsg = Me.ErrMsg
        If Not status Then Return status
        Return SMSDBLayer.SaveConfig(MyConfig)

    End Function


    ''' <summary>
    ''' No unsent messages, or Nothing from the store, counts as success without contacting the
    ''' gateway.
    ''' </summary>
    Public Overridable Function SendUnsent(ByRef errmsg As String) As Boolean _
       Implements ISMSGateway.SendUnsent
        Dim col As SMSs = SMSDBLayer.GetUnSent
        If col Is Nothing OrElse col.Count <= 0 Then Return True

        Return SendSMS(col, errmsg)
    End Function

    ''' <summary>
    ''' The undelivered messages are run through the charge query. Any exception puts its message
    ''' into errmsg, and the function then ends returning the default False.
    ''' </summary>
    Public Overridable Function GetStatusAll(ByRef errmsg As String) As Boolean _
       Implements ISMSGateway.GetStatusAll
        Try
            Dim col As SMSs = SMSDBLayer.GetUnDelivered(3)
            If Not col Is Nothing AndAlso col.Count > 0 Then
                Return GetMsgCharges(col, errmsg)
            Else
                Return True
            End If
        Catch ex As Exception
            errmsg = ex.Message
        End Try
    End Function


    Public Overridable Function SendSMS(ByVal col As SMSs, _
       ByRef errMsg As String) As Boolean Implements ISMSGateway.SendSMS

        Dim status As Boolean
        status = True

        For Each obj As SMS In col
            ' Automatic messages are skipped once an hour has passed since creation. Created at
            ' 09:00 and checked at 10:00, 10:00 <= 10:00, so it is skipped. Each send saves itself
            ' because isupdate keeps its default.
            If obj.IsAutoSMS AndAlso obj.Createdttm.AddHours(1) <= Now() Then Continue For
            status = SendSMS(obj, errMsg) And status
        Next
        Return status
    End Function

    Public Overridable Function SendSMS(ByVal obj As SMS, _
      ByRef errMsg As String, Optional ByVal isupdate As Boolean = True) As Boolean _
      Implements ISMSGateway.SendSMS
        ' A message already sent counts as success and is not resent.
        If obj.IsSent Then Return True
        Dim status As Boolean
        status = True
        Try
            status = HandleCommunication(SMSoperation.SendMsg, obj)
        Catch ex As Exception
            ' The exception is traced and rethrown, so the save and the errMsg copy below do not
            ' run.
            Trace.WriteLine("Error " + ex.Message)
            Throw
        End Try
        errMsg = Me.ErrMsg
        ' Saved even when sending failed, so state set during the attempt is persisted; the save
        ' result is combined with the send result.
        If isupdate Then status = SMSDBLayer.SaveSMS(obj, Nothing) And status
        Return status
    End Function

    Public Function Delete(ByVal col As SMSs, ByRef errmsg As String) _
       As Boolean Implements ISMSGateway.Delete
        Dim status As Boolean
        status = True
        For Each sm As SMS In col
            status = Delete(sm, errmsg, False) And status
        Next
        Return SMSDBLayer.SaveSMS(col) And status
    End Function
    ''' <summary>
    ''' Only sets the local IsDeleted flag. Sent messages cannot be deleted and, like already
    ''' deleted ones, count as success.
    ''' </summary>
    Public Function Delete(ByVal obj As SMS, ByRef errmsg As String, _
           Optional ByVal isupdate As Boolean = True) _
           As Boolean Implements ISMSGateway.Delete
        'delete local only
        If obj.IsSent OrElse obj.IsDeleted Then Return True
        Dim status As Boolean
        obj.IsDeleted = True
        status = True
        If isupdate Then status = SMSDBLayer.SaveSMS(obj, Nothing)
        Return status
    End Function

    Public Function SaveSMS(ByVal obj As SMS) As Boolean Implements ISMSGateway.SaveSMS
        Return SMSDBLayer.SaveSMS(obj, Nothing)
    End Function
    Public Function SaveSMS(ByVal col As SMSs) As Boolean Implements ISMSGateway.SaveSMS
        Return SMSDBLayer.SaveSMS(col)
    End Function
    Public Function SaveConfig(ByVal obj As SMSConfig) As Boolean Implements ISMSGateway.SaveConfig
        Return SMSDBLayer.SaveConfig(obj)
    End Function
    ''' <summary>
    ''' Same query SendUnsent uses.
    ''' </summary>
    Public Function GetOutbox() As SMSs Implements ISMSGateway.GetOutbox
        Return SMSDBLayer.GetUnSent
    End Function
    Public MustOverride Overloads Function SendGroupSMS(ByVal col As SMSs, _
       ByRef errMsg As String) As Boolean Implements ISMSGateway.SendGroupSMS

    Public MustOverride Function GetError(ByVal i As Integer) As String Implements ISMSGateway.GetError

    Public MustOverride Function GetReplies() As SMSs Implements ISMSGateway.GetReplies

End Class
