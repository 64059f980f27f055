' Checks and formats outgoing messages for one gateway. Mobile numbers get "61" in place of their
' leading character. Message length is mapped to a concatenation level at 160, 306 or 459
' characters and compared with the level the config allows. Numeric error and status codes are
' translated into readable text. IsValid combines the mobile and length checks. FillDescription
' writes the translated code texts back onto an SMS.
Imports HWSCommon

Public Class SMSFormatterClickatell : Implements ISMSFormatter
    ''' <summary>
    ''' Round-tripping the message through this ASCII encoder means the length is counted on the
    ''' encoded text, not the raw string.
    ''' </summary>
    Dim textenc As New System.Text.ASCIIEncoding
    ''' <summary>
    ''' errmsg is cleared, then each failing check overwrites it, so when both fail the length
    ''' message wins. The result comes from IsBlank on errmsg after both checks.
    ''' </summary>
    Public Function IsValid(ByVal conf As SMSConfig, ByVal obj As SMS, _
     ByRef errmsg As String) As Boolean

        errmsg = ""

        ' Any successful GetMobile result is at least "61", so this test is met only when the
        ' catch returned "", for example when CorrectPhone is Nothing or empty.
        If GetMobile(obj).Length <= 0 Then errmsg = "Mobile number not valid"

        If Not IsMsgLenValid(conf, obj) Then _
          errmsg = "Message length is beyond allowed levels. Reduce message size and try again."

        Return IsBlank(errmsg)

    End Function
    ''' <summary>
    ''' Drops the first character whatever it is, so "0412345678" becomes "61412345678". Failure
    ''' returns "" rather than Nothing, which IsValid relies on when it reads Length.
    ''' </summary>
    Protected Function GetMobile(ByVal obj As SMS) As String
        Try
            Return "61" & obj.CorrectPhone.Substring(1)
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' The interface member is private and delegates to the protected GetMobile, so interface
    ''' callers and this class's own checks get the same formatting.
    ''' </summary>
    Private Function GetMobile1(ByVal obj As SMS) As String Implements ISMSFormatter.GetMobile
        Return GetMobile(obj)
    End Function

    ''' <summary>
    ''' Msg is ignored: the result is simply the configured level. The assignment converts conf at
    ''' run time, so a config of another type fails with InvalidCastException.
    ''' </summary>
    Public Function GetConcatLevel(ByVal conf As SMSConfig, ByVal Msg As String) As _
     SMSConfigClickatell.SMSMsgConcatLevel
        Dim config As SMSConfigClickatell = conf
        Return config.MsgConcatLevel
    End Function
    ''' <summary>
    ''' Maps the message length to the smallest level that holds it, then accepts it only if that
    ''' level does not exceed the configured one. For example, 200 characters gives Medium, which
    ''' passes under a Medium or High setting but fails under Low. Over 459 characters returns False
    ''' whatever the setting. The comparison treats the enum's underlying values as an order.
    ''' </summary>
    Public Function IsMsgLenValid(ByVal conf As SMSConfig, ByVal sm As SMS) As Boolean
        Dim config As SMSConfigClickatell = conf
        Dim ascii As Byte()
        Dim writable As Char()
        ascii = textenc.GetBytes(sm.Msg)
        writable = textenc.GetChars(ascii)
        Dim concat As SMSConfigClickatell.SMSMsgConcatLevel
        Select Case writable.Length
            Case Is <= 160
                concat = SMSConfigClickatell.SMSMsgConcatLevel.Low
            Case Is <= 306
                concat = SMSConfigClickatell.SMSMsgConcatLevel.Medium
            Case Is <= 459
                concat = SMSConfigClickatell.SMSMsgConcatLevel.High
            Case Else
                Return False
        End Select
        Return concat <= config.MsgConcatLevel

    End Function
    ''' <summary>
    ''' Error and status are translated independently. A blank code leaves that SMS text untouched.
    ''' Passing the properties ByRef makes VB copy the translated text back into them.
    ''' </summary>
    Public Sub FillDescription(ByVal sm As SMS)

        Dim detail As String
        If Not IsBlank(sm.ErrorCode) Then GetErrorMsg(sm.ErrorCode, _
          sm.ErrorMsg, detail)
        If Not IsBlank(sm.StatusCode) Then GetStatusMsg(sm.StatusCode, _
          sm.StatusMsg, detail)
    End Sub

    ''' <summary>
    ''' Clears both outputs first, so an unlisted code leaves msg and detail empty. Only codes 007,
    ''' 113, 114 and 121 set detail.
    ''' </summary>
    Sub GetErrorMsg(ByVal code As String, ByRef msg As String, ByRef detail As String)
        detail = ""
        msg = ""
        Select Case UCase(code)
            Case "001"
                msg = "Authentication failed"
            Case "002"
                msg = "Unknown username or password"
            Case "003"
                msg = "Session ID expired"
            Case "004"
                msg = "Account(frozen)"
            Case "005"
                msg = "Missing session ID"
            Case "007"
                msg = "IP Lockdown violation"
                detail = "You have locked down the API instance to a specific IP address and then sent from an " _
                        & "IP address different to the one you set. "
            Case "101"
                msg = "Invalid or missing parameters"
            Case "102"
                msg = "Invalid user data header"
            Case "103"
                msg = "Unknown API message ID"
            Case "104"
                msg = "Unknown client message ID"
            Case "105"
                msg = "Invalid destination address"
            Case "106"
                msg = "Invalid source address"
            Case "107"
                msg = "Empty(Message)"
            Case "108"
                msg = "Invalid or missing API ID"
            Case "109"
                msg = "Missing message ID This can be either a client message ID or API message ID. " _
                        & "For example when using the del_msg command."
            Case "110"
                msg = "Error with email message"
            Case "111"
                msg = "Invalid(protocol)"
            Case "112"
                msg = "Invalid message type"
            Case "113"
                msg = "Maximum message parts exceeded"
                detail = "The text message component of the message is greater than " _
                     & "the permitted 160 characters (70 Unicode characters). Select concat " _
                     & "equal to 1,2,3-N to overcome this by splitting the message across " _
                     & "multiple messages."
            Case "114"
                msg = "Cannot route message"
                detail = "This implies that the gateway is not currently routing messages to this " _
                        & "network prefix. Please support@smsvendor.example with the mobile number in question."
            Case "115"
                msg = "Message(expired)"
            Case "116"
                msg = "Invalid Unicode data"
            Case "120"
                msg = "Invalid delivery time"
            Case "121"
                msg = "Destination mobile number blocked"
                detail = "This number is not allowed to receive messages " _
                       & "from us and has been put on our block list."
            Case "122"
                msg = "Destination mobile opted out"
            Case "201"
                msg = "Invalid batch ID"
            Case "202"
                msg = "No batch template"
            Case "301"
                msg = "No credit left"
            Case "302"
                msg = "Max allowed credit"
        End Select
    End Sub
    ''' <summary>
    ''' Same clearing rule as GetErrorMsg. Every listed status code sets both msg and detail.
    ''' </summary>
    Private Sub GetStatusMsg(ByVal code As String, ByRef msg As String, ByRef detail As String)
        detail = ""
        msg = ""
        Select Case UCase(code)
            Case "001"
                msg = "Message unknown"
                detail = "The message ID is incorrect or reporting is delayed."
            Case "002"
                msg = "Message queued"
                detail = "The message could not be delivered and has been queued for attempted redelivery."
            Case "003"
                msg = "Delivered to gateway"
                detail = "Delivered to the upstream gateway or network (delivered to the recipient)."
            Case "004"
                msg = "Received by recipient"
                detail = "Confirmation of receipt on the handset of the recipient."
            Case "005"
                msg = "Error with message"
                detail = "There was an error with the message, probably aused by the content of the message itself."
            Case "006"
                msg = "User cancelled message delivery"
                detail = "The message was terminated by an internal mechanism."
            Case "007"
                msg = "Error delivering message"
                detail = "An error occurred delivering the message to the handset."
            Case "008"
                msg = "OK"
                detail = "Message received by gateway."
            Case "009"
                msg = "Routing error"
                detail = "The routing gateway or network has had an error routing the message."
            Case "010"
                msg = "Message expired"
                detail = "Message has expired before we were able to " _
                      & "deliver it to the upstream gateway. No charge applies."
            Case "011"
                msg = "Message queued for later delivery"
                detail = "Message has been queued at the gateway for delivery at a later time (delayed delivery)."
            Case "012"
                msg = "Out of credit"
                detail = "The message cannot be delivered due to a lack of funds in your account. Please re-purchase credits."
        End Select
    End Sub

End Class
