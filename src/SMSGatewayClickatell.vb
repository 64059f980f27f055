' Sends SMS messages and account queries through an HTTP gateway API, using the one shared object
' returned by getInstance. Every operation passes through HandleCommunication, which first opens a
' session with the configured credentials. It then builds a query-string request for the chosen
' operation and downloads the plain-text reply while holding a lock. HandleResult upper-cases the
' reply's keywords and parses out a session ID, credit, message ID, status or error code, writing
' them into Config or the SMS objects. Error state lives in three linked fields: setting a code
' involves the formatter, while setting a free-text message clears the code and detail.
#If TRACE Then
Imports System.Diagnostics

#End If
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports HWSCommon.ErrorHandler
Imports HWSCommon.MdlCommon


Public Class SMSGatewayClickatell
    Inherits SMSGateway

    'commonly used constants in the result string
    Dim K_ID As String = "ID"
    ''' <summary>
    ''' HandleResult upper-cases each of these keywords in a reply before matching on them, so a
    ''' reply such as "Ok: 40" is tested as "OK: 40".
    ''' </summary>
    Dim K_OK As String = "OK"
    Dim K_ERR As String = "ERR"
    Dim K_CREDIT As String = "CREDIT"
    Dim K_TO As String = "TO"
    Dim K_APIMSGID As String = "APIMSGID"
    Dim K_CHARGE As String = "CHARGE"
    Dim K_STATUS As String = "STATUS"
    ''' <summary>
    ''' The single shared gateway; the constructor is private, so getInstance is the only way to
    ''' obtain it.
    ''' </summary>
    Private Shared _me As SMSGatewayClickatell
    Private _sessionid As String
    Private _sleeptime As Long
    Private _stdsleeptime As Long
    ''' <summary>
    ''' Used only as the monitor lock in HandleCommunication, so requests on this gateway run one at
    ''' a time. RefreshConfig replaces it with a new object.
    ''' </summary>
    Private con As Control
    Private _errCode As String
    Private _errmsg As String
    Private _errdet As String
    Dim _obj As SMSConfigClickatell
    ''' <summary>
    ''' The gateway's HTTP API address (a setting: runs point it at a gateway on this machine).
    ''' </summary>
    Public Shared Property ApiUrl As String = "https://api.clickatell.com/http/"

    Protected Overrides Property ErrCode() As String
        Get
            Return _errCode
        End Get
        Set(ByVal Value As String)
            ' The code is trimmed before use, so " 304" and "304" are treated alike.
            _errCode = Trim(Value)
            ' Hands the trimmed code and both message fields to the formatter's GetErrorMsg, so
            ' the code is never stored without that lookup.
            LocalFormmater.GetErrorMsg(_errCode, _errmsg, _errdet)
        End Set
    End Property

    Protected Overrides Property ErrMsg() As String
        Get
            Return _errmsg
        End Get
        Set(ByVal Value As String)
            _errmsg = Value
            ' Clearing the code and detail keeps a free-text message from being paired with a code
            ' left over from an earlier call.
            _errCode = ""
            _errdet = ""
        End Set
    End Property

    Protected Overrides Property ErrDet() As String
        Get
            Return _errdet
        End Get
        Set(ByVal Value As String)
            _errdet = Value
        End Set
    End Property

    Private Property SessionID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property

    Public Overrides Property MyConfig() As SMSConfig
        Get
            ' Exposes the typed Config through the base type, so callers of the base class and of
            ' this class share the same settings object.
            Return Config
        End Get
        Set(ByVal Value As SMSConfig)
            Config = Value
        End Set
    End Property

    Public Property Config() As SMSConfigClickatell
        Get
            Return _obj
        End Get
        Set(ByVal Value As SMSConfigClickatell)
            _obj = Value
            ' A new configuration may carry new credentials, so the session is dropped and must be
            ' opened again.
            SessionID = Nothing
        End Set
    End Property

    Private ReadOnly Property LocalFormmater() As SMSFormatterClickatell
        Get
            Return CType(SMSFormatter, SMSFormatterClickatell)
        End Get
    End Property

    Protected Overrides ReadOnly Property SMSFormatter() As ISMSFormatter
        Get
            ' The formatter is created on first access and reused after that; LocalFormmater
            ' depends on it always being an SMSFormatterClickatell.
            If (_fmtter Is Nothing) Then
                _fmtter = New SMSFormatterClickatell()
            End If
            Return _fmtter
        End Get
    End Property

    Public Shared Function getInstance() As SMSGatewayClickatell
        ' Created on the first call; later calls return the same object, along with its Config and
        ' lock.
        If _me Is Nothing Then _me = New SMSGatewayClickatell
        getInstance = _me
    End Function
    
    Public Overrides Function RefreshConfig(ByRef errmsg As String) As Boolean
        Try
            MyBase.RefreshConfig(errmsg)
            ' A missing or new configuration is replaced with a fresh SMSConfigClickatell, so the
            ' rest of the class can read Config without checking for Nothing.
            If Config Is Nothing OrElse Config.IsNew Then
                Config = New SMSConfigClickatell
            End If
            con = New Control
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "SMSGatewayClickatell:RefreshConfig: " + ex.Message)
            ' Returns False only when an exception is raised here; the message is written to the
            ' trace rather than to errmsg.
            Return False
        End Try
        Return True
    End Function

    Private Sub New()
        ' ErrMsg is a property passed ByRef, so VB writes the value back through its setter when
        ' the call returns, which also clears the code and detail.
        RefreshConfig(ErrMsg)
    End Sub

    Private Function BeginSession() As Boolean
        Try
            ' If an exception escapes, the function returns the Boolean default, False.
            BeginSession = HandleCommunication(SMSoperation.StartSession)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "SMSGatewayClickatell:BeginSession: " + ex.Message)
        End Try
    End Function

    Public Overrides Function SendSMS(ByVal col As SMSs, ByRef errMsg As String) As Boolean
        SendSMS = True
        For Each so As SMS In col
            ' And does not short-circuit, so every message is attempted even after one fails. The
            ' result is True only if all of them succeed, and True for an empty collection.
            SendSMS = SendSMS(so, errMsg) And SendSMS

        Next
    End Function

    ''' <summary>
    ''' Already-sent messages are skipped and count as success. Invalid ones get a custom error and
    ''' are neither sent nor saved. With isupdate the return value reflects both the send and the save.
    ''' </summary>
    Public Overrides Function SendSMS(ByVal obj As SMS, ByRef errMsg As String, Optional ByVal isupdate As Boolean = True) As Boolean
        If Not obj.IsSent Then
            If Not LocalFormmater.IsValid(Config, obj, errMsg) Then
                obj.SetCustomError(errMsg)
                Return False
            End If
            Dim _err As Boolean = True
            ' The initial True is always overwritten by the send result.
            _err = HandleCommunication(SMSoperation.SendMsg, obj)
            errMsg = Me.ErrMsg

            Try
                ' SaveSMS is evaluated before _err, so the message is saved even when the send
                ' failed. If the save throws, the result is left as the send result.
                If isupdate Then _err = SMSDBLayer.SaveSMS(obj, Nothing) And _err
            Catch ex As Exception
                Trace.WriteLine("error " & ex.Message)
            End Try
            SendSMS = _err
            Exit Function
        End If
        Return True
    End Function

    Public Function GetCreditCharge(ByVal msg As String) As Integer
        Try
            ' The concat level enum is converted to its integer value. Any failure, such as a
            ' missing Config, yields 0.
            Return CInt(LocalFormmater.GetConcatLevel(Config, msg))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Protected Overrides Function HandleCommunication(ByVal e As SMSoperation, Optional ByVal args1 As Object = Nothing) As Boolean
        ' The session is cleared on every entry, so each outer call opens a new session before its
        ' own request.
        SessionID = Nothing
        ErrCode = ""
        If Not intrans Then
            ' Skipped when this call is itself StartSession. The intrans flag also keeps the
            ' nested StartSession call from trying to open another session of its own.
            If IsBlank(SessionID) AndAlso Not e = SMSoperation.StartSession Then
                Try
                    intrans = True
                    ' The nested call takes and releases the lock by itself. On success
                    ' HandleResult has already stored the new SessionID that the request below
                    ' uses.
                    If Not HandleCommunication(SMSoperation.StartSession) Then
                        ' The reason set by the failed StartSession is appended after a fixed
                        ' prefix.
                        ErrMsg = "Session could not be established." + ErrMsg
                        Return False
                    End If
                Catch ex As Exception
                Finally
                    intrans = False
                End Try
            End If
        End If

        Dim localHttpsUrl As String
        Dim senddata() As Byte
        Dim httpStatus As String
        Dim LocalStream As MemoryStream
        Dim localRequest As WebClient
        Const LocalHttpHeader As String = _
            "Mozilla/4.0 (compatible; MSIE 6.0; " & _
            "Windows NT 5.2; .NET CLR1.0.3705;)"

        Try
            ' Serialises requests across threads; the matching Exit is in Finally, so the lock is
            ' released on both success and failure.
            System.Threading.Monitor.Enter(Me.con)
            localRequest = New WebClient

            ' NoCacheNoStore keeps replies fresh; a balance or status read from a cache would be
            ' stale.
            localRequest.CachePolicy = New System.Net.Cache.RequestCachePolicy( _
                 System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
            'To emulate a Web browser
            localRequest.Headers.Add("user-agent", LocalHttpHeader)

            Select Case e
                Case SMSoperation.StartSession
                    localHttpsUrl = ApiUrl & "auth"
                    localRequest.QueryString.Add("api_id", Config.API)
                    localRequest.QueryString.Add("user", Config.Username)
                    localRequest.QueryString.Add("password", Config.Pwd)

                Case SMSoperation.KeepAliveSession
                    localHttpsUrl = ApiUrl & "ping"
                    localRequest.QueryString.Add("session_id", SessionID)

                Case SMSoperation.CreditBalance
                        localHttpsUrl = ApiUrl & "getbalance"
                        localRequest.QueryString.Add("session_id", SessionID)
                        ' The tick count makes each balance URL unique, which defeats caches that
                        ' ignore the request policy.
                        localRequest.QueryString.Add("nocache", Now.Ticks)
                        'caching problem
                Case SMSoperation.SendMsg
                    Dim obj As SMS = CType(args1, SMS)
                    localHttpsUrl = ApiUrl & "sendmsg"
                    localRequest.QueryString.Add("session_id", SessionID)
                    ' A sender number is sent only for 2-way configurations, together with the
                    ' "mo" flag below.
                    If MyConfig.Is2Way Then
                        localRequest.QueryString.Add("from", MyConfig.CLI)
                    End If
                    localRequest.QueryString.Add("to", SMSFormatter.GetMobile(obj))
                    localRequest.QueryString.Add("text", obj.Msg)
                    If MyConfig.Is2Way Then
                        localRequest.QueryString.Add("mo", BooleanToNumber(True))
                    End If
                    ' The concat parameter is added only above Low, and carries the enum's integer
                    ' value.
                    Dim msgConcatLevel As SMSConfigClickatell.SMSMsgConcatLevel = LocalFormmater.GetConcatLevel(Config, obj.Msg)
                    If msgConcatLevel > SMSConfigClickatell.SMSMsgConcatLevel.Low Then
                        'only if configured allow more than 1 concat msg.
                        localRequest.QueryString.Add("concat", CInt(msgConcatLevel).ToString())
                    End If
                    If obj.IsAutoSMS Then
                        localRequest.QueryString.Add("validity", "60")
                    End If
                Case SMSoperation.SendGroupMsgs
                    Dim ht As Hashtable = CType(args1, Hashtable)
                    Dim obj As SMS
                    Dim isFirstIteration As Boolean
                    Dim si As SMS
                    Dim mobiles As String
                    Dim mobile As String
                    ' The first value in the table becomes obj, whose text is used to pick the
                    ' concat level. Values whose formatted mobile is blank are marked with a
                    ' custom error and left out of the recipient list.
                    For Each si In ht.Values
                        If Not isFirstIteration Then
                            isFirstIteration = True
                            obj = CType(si, SMS)
                        End If
                        mobile = SMSFormatter.GetMobile(si)
                        If IsBlank(mobile) Then
                            si.SetCustomError("Not a valid number")
                        Else
                            mobiles += mobile
                            mobiles += ","
                        End If
                    Next
                    ' For example, mobiles "111" and "222" build "111,222," and end up as
                    ' "111,222".
                    mobiles = mobiles.TrimEnd(","c)

                    localHttpsUrl = ApiUrl & "sendmsg"
                    localRequest.QueryString.Add("session_id", SessionID)
                    localRequest.QueryString.Add("from", MyConfig.CLI)
                    localRequest.QueryString.Add("to", mobiles)
                    ' The text comes from si, which after the loop holds the last value read from
                    ' the table.
                    localRequest.QueryString.Add("text", si.Msg)
                    If MyConfig.Is2Way Then
                        localRequest.QueryString.Add("mo", BooleanToNumber(True))
                    End If
                    ' Unlike the single send, this is gated on the configured MsgConcatLevel
                    ' rather than on the level computed for the text.
                    If Config.MsgConcatLevel > SMSConfigClickatell.SMSMsgConcatLevel.Low Then
                        'only if configured allow more than 1 concat msg.
                        localRequest.QueryString.Add("concat", LocalFormmater.GetConcatLevel(Config, obj.Msg))

                    End If

                Case SMSoperation.MessageCharge
                    Dim obj As SMS = CType(args1, SMS)
                    localHttpsUrl = ApiUrl & "getmsgcharge"
                    localRequest.QueryString.Add("session_id", SessionID)
                    localRequest.QueryString.Add("apimsgid", obj.GatewayMsgID)

                Case SMSoperation.VoucherApply
                    Dim obj As SMSPayment = CType(args1, SMSPayment)
                    localHttpsUrl = ApiUrl & "token_pay"
                    localRequest.QueryString.Add("session_id", SessionID)
                    localRequest.QueryString.Add("token", obj.Smpvoucherno)

                Case SMSoperation.MessageStatus
                    Dim obj As SMS = CType(args1, SMS)
                    localHttpsUrl = ApiUrl & "querymsg"
                    localRequest.QueryString.Add("session_id", SessionID)
                    localRequest.QueryString.Add("apimsgid", obj.GatewayMsgID)
            End Select

            ' The gateway answers every operation with plain text, read here as raw bytes and
            ' decoded with the WebClient's encoding.
            senddata = localRequest.DownloadData(localHttpsUrl)

            LocalStream = New IO.MemoryStream(senddata)

            'convert binary data into a string
            Dim localEncoding As Encoding = localRequest.Encoding

            httpStatus = localEncoding.GetString(senddata)

            ' The parsed outcome becomes the return value; transport exceptions instead go to the
            ' Catch block, which stores the message and returns False.
            Return HandleResult(e, httpStatus, args1)

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        Finally
            ' The stream and client are released whether or not the request succeeded.
            If Not LocalStream Is Nothing Then LocalStream.Close()
            If Not localRequest Is Nothing Then localRequest.Dispose()
            ' Wakes any thread waiting on the lock object before releasing it.
            System.Threading.Monitor.PulseAll(Me.con)
            System.Threading.Monitor.Exit(Me.con)
        End Try
    End Function

    Function ReplaceWithoutCase(ByVal contents As String, ByVal newpattern As String) As String
        ' There is a word boundary only after the pattern, and the match ignores case. For
        ' example, with pattern "CREDIT", "credit: 14.5" becomes "CREDIT: 14.5".
        Dim rt As String = Text.RegularExpressions.Regex.Replace(contents, newpattern + "\b", newpattern, Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Multiline)
        Return rt
    End Function

    Protected Overrides Function HandleResult(ByVal e As SMSoperation, ByVal result As String, ByVal args1 As Object) As Boolean
        ' The error code is reset before each reply is parsed, so only an error in this reply is
        ' reported.
        ErrCode = ""
        result = ReplaceWithoutCase(result, K_ID)
        result = ReplaceWithoutCase(result, K_OK)
        result = ReplaceWithoutCase(result, K_ERR)
        result = ReplaceWithoutCase(result, K_CREDIT)
        result = ReplaceWithoutCase(result, K_TO)
        result = ReplaceWithoutCase(result, K_APIMSGID)
        result = ReplaceWithoutCase(result, K_CHARGE)
        result = ReplaceWithoutCase(result, K_STATUS)
        ' Every later StartsWith test relies on the upper-case keywords and on the trimming done
        ' here.
        result = Trim(result)
        Dim errcd As String
        Dim isOK As Boolean
        Select Case e
            Case SMSoperation.StartSession
                'clickatell response - OK: d123456789abcdefghi123456789abcde -> ID: 
                'or ERR: 304, Wrong session ID ->ERR: 
                If Not IsBlank(result) Then
                    If result.StartsWith(K_OK) Then
                        'started session
                        SessionID = Trim(result.Substring(result.IndexOf(":") + 1))
                        isOK = True
                    ElseIf result.StartsWith(K_ERR) Then
                        errcd = Trim(result.Substring(result.IndexOf(":") + 1))
                        ' For example, "ERR: 304, Wrong session ID" yields "304" after the trim,
                        ' leaving only the text before the comma.
                        errcd = errcd.Substring(0, errcd.IndexOf(","))
                        ErrCode = errcd
                    End If
                Else
                    ' isOK stays False, so an empty reply counts as a failure.
                    ErrDet = "Session creation was unsuccessful"
                    'this should be handled upstream.
                End If

            Case SMSoperation.KeepAliveSession
                'clickatell response - OK: d123456789abcdefghi123456789abcde -> ID: 
                'or ERR: 304, Wrong session ID ->ERR: 
                If Not IsBlank(result) Then
                    If result.StartsWith(K_OK) Then
                        'keep alive success
                        isOK = True
                    ElseIf result.StartsWith(K_ERR) Then
                        errcd = Trim(result.Substring(result.IndexOf(":") + 1))
                        errcd = errcd.Substring(0, errcd.IndexOf(","))
                        ErrCode = errcd
                        ' A rejected ping drops the session, so the next call authenticates again.
                        SessionID = Nothing
                    End If
                Else
                    SessionID = Nothing
                    ErrDet = "Ping to SMS Provider was unsuccessful"
                End If

            Case SMSoperation.CreditBalance
                'clickatell response Ok:14.5 -> credit: 
                'or ERR: 105, Invalid Destination Address ->ERR: 
                If Not IsBlank(result) Then
                    If result.StartsWith(K_CREDIT) Then
                        ' For example, "CREDIT: 14.5" stores a credit of 14.5 in Config.
                        Config.SetCredit(CDec(Trim(result.Substring(result.IndexOf(":") + 1))))
                        isOK = True
                    ElseIf result.StartsWith(K_ERR) Then
                        errcd = Trim(result.Substring(result.IndexOf(":") + 1))
                        errcd = errcd.Substring(0, errcd.IndexOf(","))
                        ErrCode = errcd
                        SessionID = Nothing
                    End If
                Else
                    SessionID = Nothing
                    ErrDet = "Credit balance query was unsuccessful"
                End If

            Case SMSoperation.SendMsg
                'clickatell response result: ID: d123456789abcdefghi123456789abcde -> SMS ID
                'or ERR: 341, Apples are not allowed -> ERR: 
                Dim obj As SMS = CType(args1, SMS)
                ' An empty reply fails the send and records a custom error on the message itself.
                If Not IsBlank(result) Then
                    If result.StartsWith(K_ID) Then
                        ' The message is marked sent with everything after the first colon, so
                        ' "ID: abc" passes " abc".
                        obj.SetMsgSent(result.Substring(result.IndexOf(":") + 1))
                        isOK = True
                    ElseIf result.StartsWith(K_ERR) Then
                        errcd = Trim(result.Substring(result.IndexOf(":") + 1))
                        errcd = errcd.Substring(0, errcd.IndexOf(","))
                        ErrCode = errcd
                        obj.ErrorCode = errcd
                        SessionID = Nothing
                    End If
                    ' The formatter fills the description on both success and error replies.
                    LocalFormmater.FillDescription(obj)
                Else
                    ErrMsg = "SMS sending was unsuccessful"
                    obj.SetCustomError(ErrMsg)
                End If
            Case SMSoperation.SendGroupMsgs
                'clickatell response result: ID: d123456789abcdefghi123456789abcde -> SMS ID
                'or ERR: 341, Apples are not allowed -> ERR:
                Dim ht As Hashtable
                ht = CType(args1, Hashtable)
                Dim obj As SMS
                If Not IsBlank(result) Then
                    ' The reply holds one line per recipient. For example, "ID: abc TO: 111"
                    ' splits on ':' into "ID", " abc TO" and " 111", giving the message ID "abc"
                    ' for mobile "111".
                    Dim ress As String() = result.Split(ControlChars.Lf)
                    Dim ress2 As String()
                    Dim rescd, mno As String
                    Dim errflg
                    For i As Integer = 0 To ress.Length - 1
                        ress2 = ress(i).Split(":"c)
                        rescd = ress2(1)
                        mno = Trim(ress2(2))
                        ' The reply gives the number as sent; ht is keyed by CorrectPhone.
                        For Each si As SMS In ht.Values
                            ' Replies are matched to messages by comparing the formatted mobile,
                            ' since the table is keyed by CorrectPhone.
                            If SMSFormatter.GetMobile(si) = mno Then obj = si
                        Next
                        If ress(i).StartsWith(K_ID) Then
                            obj.SetMsgSent(Trim(ress2(1).Replace(K_TO, "")))
                        Else
                            errcd = Trim(ress2(1).Replace(K_TO, ""))
                            ' For example, "ERR: 114, Cannot route message TO: 111" gives " 114,
                            ' Cannot route message TO", which yields "114".
                            errcd = errcd.Substring(0, errcd.IndexOf(","))
                            obj.ErrorCode = errcd
                            errflg = True
                        End If
                        LocalFormmater.FillDescription(obj)
                    Next
                    ' A single summary message is set; the per-recipient details stay on the SMS
                    ' objects.
                    If errflg Then ErrMsg = "Some of the SMS's could not be sent. More details available in the SMS's that are in error."
                Else
                    ErrMsg = "SMS sending was not successful"
                End If
            Case SMSoperation.MessageCharge
                'clickatell response result: 
                'or ERR: 301, No messageid specified ->ERR: 
                Dim obj As SMS = CType(args1, SMS)
                If Not IsBlank(result) Then
                    If result.StartsWith(K_APIMSGID) Then
                        ' For example, "APIMSGID: abc CHARGE: 1.5 STATUS: 004" splits into four
                        ' parts, giving msgid "abc", charge "1.5" and status "004" once the
                        ' keyword suffixes are removed.
                        Dim _msginfo() As String = result.Split(CChar(":"))
                        Dim msgid As String = Trim(_msginfo(1))
                        Dim charge As String = Trim(_msginfo(2))
                        Dim status As String = Trim(_msginfo(3))
                        msgid = Trim(msgid.Replace(" " + K_CHARGE, ""))
                        charge = Trim(charge.Replace(" " + K_STATUS, ""))
                        ' The charge is applied only when the reply is about this message.
                        If obj.GatewayMsgID = msgid Then
                            obj.CreditCharged = CType(charge, Decimal)
                            obj.DeliveredOn = Now
                            obj.StatusCode = status
                        End If
                        isOK = True
                    ElseIf result.StartsWith(K_ERR) Then
                        errcd = Trim(result.Substring(result.IndexOf(":") + 1))
                        errcd = errcd.Substring(0, errcd.IndexOf(","))
                        obj.ErrorCode = errcd
                        SessionID = Nothing
                    End If
                    LocalFormmater.FillDescription(obj)
                Else
                    SessionID = Nothing
                    ErrDet = "Credit balance query was unsuccessful"
                End If

            Case SMSoperation.MessageStatus
                result = Trim(result)
                Dim obj As SMS = CType(args1, SMS)
                If Not IsBlank(result) Then
                    If result.StartsWith(K_ID) Then
                        ' For example, "ID: abc STATUS: 004" gives msgid "abc" and status "004".
                        Dim _msginfo() As String = result.Split(CChar(":"))
                        Dim msgid As String = Trim(_msginfo(1))
                        Dim status As String = Trim(_msginfo(2))
                        msgid = msgid.Replace(" " + K_STATUS, "")
                        ' Status and delivery time are applied only when the reply's message ID
                        ' matches this message.
                        If obj.GatewayMsgID = Trim(msgid) Then
                            obj.StatusCode = status
                            obj.DeliveredOn = Now
                        End If
                        isOK = True
                    ElseIf result.StartsWith(K_ERR) Then
                        errcd = Trim(result.Substring(result.IndexOf(":") + 1))
                        errcd = errcd.Substring(0, errcd.IndexOf(","))
                        ErrCode = errcd
                        obj.ErrorCode = errcd
                        SessionID = Nothing
                    End If
                    LocalFormmater.FillDescription(obj)
                Else
                    SessionID = Nothing
                    ErrDet = "SMS Status query was unsuccessful"
                End If

            Case SMSoperation.VoucherApply
                'clickatell response Ok:40-> Voucher applied
                'or ERR: 105, Invalid Destination Address ->ERR: 
                If Not IsBlank(result) Then
                    If result.StartsWith(K_OK) Then
                        ' For example, "OK: 40" stores a credit of 40.
                        Config.SetCredit(CType(Trim(result.Substring(result.IndexOf(":") + 1)), Decimal))
                        isOK = True
                    ElseIf result.StartsWith(K_ERR) Then
                        errcd = Trim(result.Substring(result.IndexOf(":") + 1))
                        errcd = errcd.Substring(0, errcd.IndexOf(","))
                        ErrCode = errcd
                        SessionID = Nothing
                    End If
                Else
                    SessionID = Nothing
                    ErrDet = "Voucher entry was unsuccessful"
                End If
        End Select
        ' Stays False unless a success branch above set it.
        Return isOK
    End Function

    Public Overrides Function SendGroupSMS(ByVal col As SMSs, ByRef errMsg As String) As Boolean
        Dim ht As New Collections.Specialized.HybridDictionary
        Dim ht1 As New Hashtable
        Dim iter As IEnumerator
        Dim idx As Integer
        Dim fnd As Boolean
        Dim ret As Boolean = True
        ' Batches are keyed 0, 1, 2 and so on, starting with an empty table. The index loop below
        ' depends on these keys staying contiguous.
        ht.Add(0, ht1)
        ht1 = New Hashtable
        Dim tmpht As Hashtable
        For Each obj As SMS In col
            fnd = False
            If Not obj.IsSent Then
                For idx = 0 To ht.Count - 1
                    tmpht = CType(ht(idx), Hashtable)
                    ' Each batch holds at most 100 messages; for example, 250 unsent messages with
                    ' distinct phones form batches of 100, 100 and 50.
                    If tmpht.Count < 100 Then
                        Try
                            ' Add throws on a phone already in this batch, so a duplicate number
                            ' falls through to a later batch instead of overwriting the first
                            ' message.
                            tmpht.Add(obj.CorrectPhone, obj)
                            fnd = True
                            Exit For
                        Catch ex As Exception

                        End Try
                    End If
                Next
                If Not fnd Then
                    ' When the loop ends without Exit For, idx equals ht.Count, so the new batch
                    ' takes the next free key.
                    ht.Add(idx, New Hashtable)
                    ht(idx).Add(obj.CorrectPhone, obj)
                End If
            End If
        Next
        iter = ht.GetEnumerator
        While iter.MoveNext
            ht1 = CType(CType(iter.Current, DictionaryEntry).Value, Hashtable)
            ' Empty batches are skipped. Results are combined with a non-short-circuit And, so
            ' every batch is sent.
            If ht1.Keys.Count > 0 Then ret = HandleCommunication(SMSoperation.SendGroupMsgs, ht1) And ret
        End While
        ' The whole collection is saved once, after all batches have been sent.
        SaveSMS(col)
        Return ret
    End Function

    Public Function VoucherApply(ByVal py As SMSPayment, ByRef errmsg As String) As Boolean
        Dim ret As Boolean = True
        Dim pys As New SMSPayments

        ' Runs only when the purchased flag converts to zero; otherwise the function falls through
        ' and returns False, leaving errmsg unchanged.
        If Not Convert.ToInt64(py.Hassmpcrpurchased) Then

            ' The balance is read before and after applying the voucher, so the payment records
            ' both the old and the new credit. Any failed step returns at once.
            ret = HandleCommunication(SMSoperation.CreditBalance)
            errmsg = Me.ErrMsg
            If ret Then
                py.Smpoldcredit = Config.Credit
                ret = HandleCommunication(SMSoperation.VoucherApply, py)
                errmsg = Me.ErrMsg
            Else
                Return ret
            End If

            If ret Then
                ret = HandleCommunication(SMSoperation.CreditBalance)
                errmsg = Me.ErrMsg
            Else
                Return ret
            End If
            If ret Then
                py.Smpnewcredit = Config.Credit
                pys.Add(py)

                ' Succeeds only if both the payment and the config are saved; 1 and 0 convert to
                ' True and False.
                If SMSPaymentDBLayer.Save(pys) AndAlso SMSDBLayer.SaveConfig(Config) Then _
                    ret = 1 Else ret = 0
                Return ret
            Else
                Return ret
            End If
        End If
    End Function

    Public Overrides Function GetError(ByVal i As Integer) As String
        ' Not available for this gateway; callers always get NotSupportedException.
        Throw New NotSupportedException
    End Function

    Public Overrides Function ChangePassword(ByVal username As String, ByVal newpwd As String, ByVal oldpwd As String, ByRef errmsg As String) As Boolean
        ' Password changes are not available for this gateway; callers always get
        ' NotSupportedException.
        Throw New NotSupportedException
    End Function

    Public Overrides Function GetReplies() As SMSs
        ' Replies are never fetched for this gateway; callers always get NotSupportedException.
        Throw New NotSupportedException("2-way communication has not been developed in Clickatell, as that will incure a monthly charge per reply number")
    End Function

End Class
