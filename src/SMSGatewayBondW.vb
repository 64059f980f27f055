' Implements the gateway through a generated SOAP service proxy, as a single shared instance that
' loads its own config type when constructed. The operations shown call the proxy directly rather
' than through HandleCommunication. Single sends lock the SMS, decrement a local credit count and
' refresh the credit from the service every tenth successful send. Replies come back as new SMS
' objects, and numeric result codes are turned into text by the service. Collection, group, status
' and charge operations throw NotSupportedException.
Imports System.Threading

Public Class SMSGatewayBondW : Inherits SMSGateway
    ''' <summary>
    ''' Backing store for Config, also read directly by GetCredit.
    ''' </summary>
    Private obj As SMSConfig
    Dim _handle As New com.belleren.soap.SmsGatewayService
    ''' <summary>
    ''' The SOAP service's address (a setting: runs point it at a gateway on this machine).
    ''' </summary>
    Public Shared Property ServiceUrl As String = "http://soap.belleren.com/soap/services/SmsGateway"

    ''' <summary>
    ''' The URL is set on every access, so a change to ServiceUrl applies to the next call.
    ''' </summary>
    Private ReadOnly Property handle() As com.belleren.soap.SmsGatewayService
        Get
            _handle.Url = ServiceUrl
            Return _handle
        End Get
    End Property

    ''' <summary>
    ''' Empty accessors: Get yields Nothing and Set discards the value, so any errmsg the base
    ''' copies from these is Nothing.
    ''' </summary>
    Protected Overrides Property ErrCode() As String
        Get
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Protected Overrides Property ErrDet() As String
        Get
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Protected Overrides Property ErrMsg() As String
        Get
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Protected Overrides Function HandleCommunication(ByVal e As SMSoperation, Optional ByVal args1 As Object = Nothing) As Boolean
    End Function

    Protected Overrides Function HandleResult(ByVal e As SMSoperation, ByVal result As String, ByVal args1 As Object) As Boolean
    End Function

    ''' <summary>
    ''' Creates the +61 formatter on first use and keeps it in the base's cache field.
    ''' </summary>
    Protected Overrides ReadOnly Property SMSFormatter() As ISMSFormatter
        Get
            If _fmtter Is Nothing Then _fmtter = New SMSFormatterBond
            Return _fmtter
        End Get
    End Property

    ''' <summary>
    ''' Assigning an SMSConfig to the SMSConfigBondW property converts it at run time, so a config
    ''' of another type fails with InvalidCastException.
    ''' </summary>
    Public Overrides Property MyConfig() As SMSConfig
        Get
            Return Me.Config
        End Get
        Set(ByVal value As SMSConfig)
            Me.Config = value
        End Set
    End Property


    Public Property Config() As SMSConfigBondW
        Get
            Return obj
        End Get
        Set(ByVal value As SMSConfigBondW)
            obj = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the stored settings as this gateway's config, as the Clickatell sibling does; always
    ''' returns True.
    ''' </summary>
    Public Overrides Function RefreshConfig(ByRef errmsg As String) As Boolean
        Config = SMSDBLayer.GetConfig(New SMSConfigBondW)
        Return True
    End Function


#Region "Singleton"
    Private Shared _me As SMSGatewayBondW
    ''' <summary>
    ''' Created on the first call, and the constructor is private, so this is the only way to obtain
    ''' the gateway. The first call also loads the config.
    ''' </summary>
    Public Overloads Shared Function getInstance() As SMSGatewayBondW
        If _me Is Nothing Then _me = New SMSGatewayBondW
        Return _me
    End Function
    Private Sub New()
        MyBase.New()
        ' errmsg is passed as Nothing; RefreshConfig here never reads it.
        RefreshConfig(Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' Successful sends since the last credit refresh from the service.
    ''' </summary>
    Private sendcounter As Integer
    ''' <summary>
    ''' Locks on the SMS itself, so concurrent sends of the same message wait for each other;
    ''' Finally always pulses and releases it. Unlike the base, a message already marked sent is not
    ''' skipped, and isupdate is not consulted. The message is saved only on success. Any exception
    ''' returns False without setting errMsg.
    ''' </summary>
    Public Overrides Function SendSMS(ByVal obj As SMS, ByRef errMsg As String, Optional ByVal isupdate As Boolean = True) As Boolean
        Try
            Monitor.Enter(obj)
            If obj.CorrectPhone Is Nothing Then
                errMsg = "Phone format not correct"
                Return False
            End If
            If obj.Msg Is Nothing OrElse Trim(obj.Msg).Length = 0 Then
                errMsg = "Message is empty."
                Return False
            End If

            Dim result As Integer
            Dim send As Boolean
            result = handle.SendSmsFrom(SMSFormatter.GetMobile(obj), _
                        Config.CampaignID, obj.Msg, Config.Username, Config.Pwd)
            ' The service returns 0 for acceptance; any other code is turned into text by another
            ' service call through GetError.
            send = (result = 0)

            If send Then
                obj.SentDT = Now()
                obj.IsSeen = True
                ' Credit is tracked locally between service queries.
                Config.Credit -= 1
                SaveSMS(obj)
                sendcounter += 1
                ' On the tenth success the service's credit replaces the locally decremented
                ' figure and the count starts again.
                If sendcounter = 10 Then
                    GetCredit(errMsg)
                    sendcounter = 0
                End If
            Else
                errMsg = GetError(result)
            End If
            Return send
        Catch ex As Exception
            Return False
        Finally
            Monitor.PulseAll(obj)
            Monitor.Exit(obj)
        End Try
    End Function

    ''' <summary>
    ''' Reads the credit with the stored username and password, then saves the config, ignoring the
    ''' save result. Any exception returns False and leaves errmsg unchanged.
    ''' </summary>
    Public Overrides Function GetCredit(ByRef errmsg As String) As Boolean
        Try
            obj.Credit = handle.CreditsAvailable(obj.Username, obj.Pwd)
            SMSDBLayer.SaveConfig(obj)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function ChangePassword(ByVal username As String, ByVal newpwd As String, ByVal oldpwd As String, ByRef errmsg As String) As Boolean
        ' The service returns 0 for success. errmsg is not set, and service exceptions propagate
        ' to the caller.
        Return (handle.SetUserPassword(username, newpwd, oldpwd) = 0)
    End Function

    Public Overrides Function GetError(ByVal i As Integer) As String
        Return handle.ErrorMessage(i)
    End Function

    ''' <summary>
    ''' Each returned string becomes a new SMS whose SentDT is the fetch time. A Nothing array gives
    ''' an empty collection. An exception is written to debug output and whatever was collected so
    ''' far is returned.
    ''' </summary>
    Public Overrides Function GetReplies() As SMSs
        GetReplies = New SMSs
        Dim sm As SMS
        Dim campId As String = Config.CampaignID
        Try
            Dim msg As String() = handle.GetSmsReplies(Config.CampaignID, _
                             Config.Username, Config.Pwd)
            If Not msg Is Nothing Then
                For Each item As String In msg
                    sm = New SMS
                    With sm
                        .Msg = item
                        .SentDT = Now()
                    End With
                    GetReplies.Add(sm)
                Next
            End If
        Catch ex As Exception
            Debug.Write(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' The base SendUnsent calls this overload, so it throws here. The base GetStatusAll catches
    ''' the throw from GetMsgCharges and returns False with the exception's message.
    ''' </summary>
    Public Overrides Function SendSMS(ByVal col As SMSs, ByRef errMsg As String) As Boolean
        Throw New NotSupportedException
    End Function

    Public Overrides Function SendGroupSMS(ByVal col As SMSs, ByRef errMsg As String) As Boolean
        Throw New NotSupportedException
    End Function

    Public Overrides Function GetMsgCharges(ByVal sm As SMS, ByRef errmsg As String, Optional ByVal isupdate As Boolean = True) As Boolean
        Throw New NotSupportedException
    End Function

    Public Overrides Function GetMsgCharges(ByVal col As SMSs, ByRef errmsg As String) As Boolean
        Throw New NotSupportedException
    End Function

    Public Overrides Function GetMsgStatus(ByVal sm As SMS, ByRef errmsg As String, Optional ByVal isupdate As Boolean = True) As Boolean
        Throw New NotSupportedException
    End Function

    Public Overrides Function GetMsgStatus(ByVal col As SMSs, ByRef errmsg As String) As Boolean
        Throw New NotSupportedException
    End Function

End Class
