''' <summary>
''' What every SMS gateway offers: sending, status and charge queries, credit, the outbox and
''' replies, and the stored configuration. SMSGateway implements it for all gateways; SMSFormatter
''' turns a message's number into the form a gateway expects.
''' </summary>
Public Interface ISMSGateway

    Property MyConfig() As SMSConfig

    Function ChangePassword(ByVal username As String, ByVal newpwd As String, ByVal oldpwd As String, ByRef errmsg As String) As Boolean

    Function GetMsgStatus(ByVal col As SMSs, ByRef errmsg As String) As Boolean
    Function GetMsgStatus(ByVal sm As SMS, ByRef errmsg As String, Optional ByVal isupdate As Boolean = True) As Boolean

    Function GetMsgCharges(ByVal col As SMSs, ByRef errmsg As String) As Boolean
    Function GetMsgCharges(ByVal sm As SMS, ByRef errmsg As String, Optional ByVal isupdate As Boolean = True) As Boolean

    Function RefreshConfig(ByRef errmsg As String) As Boolean
    Function GetCredit(ByRef errmsg As String) As Boolean
    Function SendUnsent(ByRef errmsg As String) As Boolean
    Function GetStatusAll(ByRef errmsg As String) As Boolean

    Function SendSMS(ByVal col As SMSs, ByRef errMsg As String) As Boolean
    Function SendSMS(ByVal obj As SMS, ByRef errMsg As String, Optional ByVal isupdate As Boolean = True) As Boolean
    Function SendGroupSMS(ByVal col As SMSs, ByRef errMsg As String) As Boolean

    Function Delete(ByVal col As SMSs, ByRef errmsg As String) As Boolean
    Function Delete(ByVal obj As SMS, ByRef errmsg As String, Optional ByVal isupdate As Boolean = True) As Boolean

    Function SaveSMS(ByVal obj As SMS) As Boolean
    Function SaveSMS(ByVal col As SMSs) As Boolean
    Function SaveConfig(ByVal obj As SMSConfig) As Boolean

    Function GetOutbox() As SMSs
    Function GetReplies() As SMSs
    Function GetError(ByVal i As Integer) As String

End Interface

''' <summary>
''' Formats the mobile number of a message the way one gateway expects it.
''' </summary>
Public Interface ISMSFormatter
    Function GetMobile(ByVal obj As SMS) As String
End Interface
