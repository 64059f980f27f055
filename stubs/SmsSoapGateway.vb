' Stands in for the SOAP service of the SMS gateway that SMSGatewayBondW calls through
' com.belleren.soap.SmsGatewayService (SendSmsFrom, CreditsAvailable, SetUserPassword,
' ErrorMessage, GetSmsReplies, and AdminAddSmsReply, by which the gateway files a reply that a
' mobile phone sent to a campaign), a server that can't be had here. It keeps user accounts
' (password and credits), accepts messages, charging one credit per message part, and keeps the
' replies of each campaign until they are fetched. It answers in SOAP RPC/encoded form, as the
' proxy expects. A call that fails answers with the service's error code (see ErrorMessage).
Imports System.Security
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace SmsGateways

    Public Class SmsSoapGateway
        Inherits LoopbackServer

        Public Class Account
            Public Password As String
            Public Credits As Long
        End Class

        ''' <summary>One accepted message.</summary>
        Public Class SentMessage
            Public [To] As String
            Public Campaign As String
            Public Text As String
            Public User As String
        End Class

        Public ReadOnly Accounts As New Dictionary(Of String, Account)
        Public ReadOnly Messages As New List(Of SentMessage)
        Private ReadOnly replies As New Dictionary(Of String, List(Of String))
        Private ReadOnly adminName, adminPassword As String

        Private Shared ReadOnly Errors As New Dictionary(Of Integer, String) From {
            {1, "Unknown username or password"},
            {2, "Invalid destination number"},
            {3, "Not enough credits"},
            {4, "Empty message"},
            {5, "Message too long"}}

        Public Sub New(ByVal adminName As String, ByVal adminPassword As String)
            Me.adminName = adminName
            Me.adminPassword = adminPassword
        End Sub

        ''' <summary>The address the proxy's Url (SMSGatewayBondW.ServiceUrl) takes.</summary>
        Public ReadOnly Property ServiceUrl As String
            Get
                Return BaseUrl & "soap/services/SmsGateway"
            End Get
        End Property

        Public Sub AddAccount(ByVal user As String, ByVal password As String, ByVal credits As Long)
            Accounts(user) = New Account With {.Password = password, .Credits = credits}
        End Sub

        Private Function Login(ByVal user As String, ByVal password As String) As Account
            Dim a As Account = Nothing
            If user IsNot Nothing AndAlso Accounts.TryGetValue(user, a) AndAlso a.Password = password Then Return a
            Return Nothing
        End Function

        Protected Overrides Function Answer(ByVal path As String, ByVal query As Specialized.NameValueCollection, ByVal body As String, ByRef contentType As String) As String
            contentType = "text/xml; charset=utf-8"
            Dim doc As New XmlDocument()
            doc.LoadXml(body)
            Dim bodyEl As XmlNode = doc.DocumentElement.Item("Body", "http://schemas.xmlsoap.org/soap/envelope/")
            Dim call_ As XmlElement = CType(bodyEl.FirstChild, XmlElement)
            Dim p As New Dictionary(Of String, String)
            For Each n As XmlNode In call_.ChildNodes
                If TypeOf n Is XmlElement Then p(n.LocalName) = n.InnerText
            Next
            Dim op As String = call_.LocalName
            Select Case op
                Case "SendSmsFrom"
                    Return Reply(op, "SendSmsFromReturn", "xsd:int", CStr(Send(p("to"), p("from"), p("message"), p("username"), p("password"))))
                Case "CreditsAvailable"
                    Dim a As Account = Login(p("usernameString"), p("userPassword"))
                    Return Reply(op, "CreditsAvailableReturn", "xsd:long", CStr(If(a Is Nothing, -1L, a.Credits)))
                Case "SetUserPassword"
                    Dim a As Account = Login(p("username"), p("password"))
                    If a IsNot Nothing Then a.Password = p("newPassword")
                    Return Reply(op, "SetUserPasswordReturn", "xsd:int", If(a Is Nothing, "1", "0"))
                Case "ErrorMessage"
                    Dim text As String = Nothing
                    If Not Errors.TryGetValue(CInt(p("errorCode")), text) Then text = "Unknown error"
                    Return Reply(op, "ErrorMessageReturn", "xsd:string", SecurityElement.Escape(text))
                Case "GetSmsReplies"
                    Dim items As New List(Of String)
                    If Login(p("username"), p("password")) IsNot Nothing AndAlso replies.ContainsKey(p("campaignId")) Then
                        items = replies(p("campaignId"))
                        replies.Remove(p("campaignId"))
                    End If
                    Dim xml As New Text.StringBuilder()
                    For Each r As String In items
                        xml.Append("<item xsi:type=""xsd:string"">" & SecurityElement.Escape(r) & "</item>")
                    Next
                    Return Envelope("<ns1:" & op & "Response xmlns:ns1=""http://soap.belleren.com/soap/services/SmsGateway"">" &
                        "<GetSmsRepliesReturn xsi:type=""soapenc:Array"" soapenc:arrayType=""xsd:string[" & items.Count & "]"">" &
                        xml.ToString() & "</GetSmsRepliesReturn></ns1:" & op & "Response>")
                Case "AdminAddSmsReply"
                    If p("adminName") <> adminName OrElse p("adminPassword") <> adminPassword Then
                        Return Reply(op, "AdminAddSmsReplyReturn", "xsd:string", "1")
                    End If
                    If Not replies.ContainsKey(p("from")) Then replies(p("from")) = New List(Of String)
                    replies(p("from")).Add(p("message"))
                    Return Reply(op, "AdminAddSmsReplyReturn", "xsd:string", "0")
            End Select
            Return Envelope("<soapenv:Fault><faultcode>soapenv:Client</faultcode><faultstring>No operation " & SecurityElement.Escape(op) & "</faultstring></soapenv:Fault>")
        End Function

        ''' <summary>0 when the message is accepted, else the error code.</summary>
        Private Function Send(ByVal [to] As String, ByVal campaign As String, ByVal message As String, ByVal user As String, ByVal password As String) As Integer
            Dim a As Account = Login(user, password)
            If a Is Nothing Then Return 1
            If [to] Is Nothing OrElse Not Regex.IsMatch([to], "^\+614\d{8}$") Then Return 2
            If message Is Nothing OrElse message.Trim() = "" Then Return 4
            If message.Length > 459 Then Return 5
            Dim parts As Integer = If(message.Length <= 160, 1, If(message.Length <= 306, 2, 3))
            If a.Credits < parts Then Return 3
            a.Credits -= parts
            Messages.Add(New SentMessage With {.To = [to], .Campaign = campaign, .Text = message, .User = user})
            Return 0
        End Function

        Private Shared Function Reply(ByVal op As String, ByVal returnName As String, ByVal type As String, ByVal value As String) As String
            Return Envelope("<ns1:" & op & "Response xmlns:ns1=""http://soap.belleren.com/soap/services/SmsGateway"">" &
                "<" & returnName & " xsi:type=""" & type & """>" & value & "</" & returnName & "></ns1:" & op & "Response>")
        End Function

        Private Shared Function Envelope(ByVal inner As String) As String
            Return "<?xml version=""1.0"" encoding=""utf-8""?>" &
                "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" " &
                "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:soapenc=""http://schemas.xmlsoap.org/soap/encoding/"">" &
                "<soapenv:Body soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">" & inner & "</soapenv:Body></soapenv:Envelope>"
        End Function
    End Class

End Namespace
