' Stands in for the HTTP API of the SMS gateway that SMSGatewayClickatell calls
' (<base>/http/auth, ping, getbalance, sendmsg, querymsg, getmsgcharge, token_pay), a server that
' can't be had here. It keeps one account (API id, user, password, credit balance), opens sessions,
' accepts messages to one or more numbers, gives each an id, charges the balance per message part,
' answers status and charge queries for the ids it gave, and applies vouchers (tokens) it was
' given. Replies are in the gateway's text form ("OK: ...", "ID: ...", "ERR: code, text").
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace SmsGateways

    Public Class SmsHttpGateway
        Inherits LoopbackServer

        ''' <summary>One accepted message.</summary>
        Public Class SentMessage
            Public ID As String
            Public [To] As String
            Public From As String
            Public Text As String
            Public Charge As Decimal
            Public Status As String
        End Class

        Public ReadOnly ApiID As String
        Public ReadOnly User As String
        Public ReadOnly Password As String
        Public Balance As Decimal
        ''' <summary>What one message part costs.</summary>
        Public CreditPerPart As Decimal = 0.8D
        ''' <summary>Vouchers that can be applied once each: token and the credit it adds.</summary>
        Public ReadOnly Vouchers As New Dictionary(Of String, Decimal)
        Public ReadOnly Messages As New Dictionary(Of String, SentMessage)
        Private ReadOnly sessions As New HashSet(Of String)
        Private nextId As Integer

        Public Sub New(ByVal apiId As String, ByVal user As String, ByVal password As String, ByVal balance As Decimal)
            Me.ApiID = apiId
            Me.User = user
            Me.Password = password
            Me.Balance = balance
        End Sub

        ''' <summary>The address SMSGatewayClickatell.ApiUrl takes.</summary>
        Public ReadOnly Property ApiUrl As String
            Get
                Return BaseUrl & "http/"
            End Get
        End Property

        Private Function NewId() As String
            nextId += 1
            ' Hex digits only, as the gateway's ids.
            Return Guid.NewGuid().ToString("N").Substring(0, 24) & nextId.ToString("x8")
        End Function

        Private Shared Function Num(ByVal d As Decimal) As String
            Return d.ToString("0.##", CultureInfo.InvariantCulture)
        End Function

        Protected Overrides Function Answer(ByVal path As String, ByVal q As Specialized.NameValueCollection, ByVal body As String, ByRef contentType As String) As String
            Dim op As String = path.Substring(path.LastIndexOf("/"c) + 1)
            If op = "auth" Then
                If q("api_id") <> ApiID OrElse q("user") <> User OrElse q("password") <> Password Then Return "ERR: 001, Authentication failed"
                Dim session As String = NewId()
                sessions.Add(session)
                Return "OK: " & session
            End If
            If String.IsNullOrEmpty(q("session_id")) Then Return "ERR: 005, Missing session ID"
            If Not sessions.Contains(q("session_id")) Then Return "ERR: 003, Session ID expired"
            Select Case op
                Case "ping"
                    Return "OK:"
                Case "getbalance"
                    Return "Credit: " & Num(Balance)
                Case "sendmsg"
                    Return Send(q)
                Case "querymsg", "getmsgcharge"
                    Dim m As SentMessage = Nothing
                    If Not Messages.TryGetValue(If(q("apimsgid"), ""), m) Then Return "ERR: 103, Unknown API message ID"
                    If op = "querymsg" Then Return "ID: " & m.ID & " Status: " & m.Status
                    Return "apiMsgId: " & m.ID & " charge: " & Num(m.Charge) & " status: " & m.Status
                Case "token_pay"
                    Dim value As Decimal
                    Dim token As String = If(q("token"), "")
                    If Not Vouchers.TryGetValue(token, value) Then Return "ERR: 101, Invalid or missing parameters"
                    Vouchers.Remove(token)
                    Balance += value
                    Return "OK: " & Num(Balance)
            End Select
            Return "ERR: 101, Invalid or missing parameters"
        End Function

        ''' <summary>
        ''' One message to each number in "to" (comma-separated). A single number gets "ID: id" or
        ''' "ERR: ..."; several get one line each, ending in " To: number".
        ''' </summary>
        Private Function Send(ByVal q As Specialized.NameValueCollection) As String
            Dim text As String = If(q("text"), "")
            Dim numbers As String() = If(q("to"), "").Split(","c)
            Dim parts As Integer = If(text.Length <= 160, 1, If(text.Length <= 306, 2, If(text.Length <= 459, 3, 99)))
            Dim concat As Integer = 1
            If Not String.IsNullOrEmpty(q("concat")) Then concat = CInt(q("concat"))
            Dim lines As New List(Of String)
            For Each number As String In numbers
                Dim line As String
                If text.Trim() = "" Then
                    line = "ERR: 107, Empty message"
                ElseIf Not Regex.IsMatch(number, "^614\d{8}$") Then
                    line = "ERR: 105, Invalid destination address"
                ElseIf parts > concat Then
                    line = "ERR: 113, Maximum message parts exceeded"
                ElseIf Balance < parts * CreditPerPart Then
                    line = "ERR: 301, No credit left"
                Else
                    Dim m As New SentMessage With {.ID = NewId(), .To = number, .From = q("from"), .Text = text, .Charge = parts * CreditPerPart, .Status = "003"}
                    Balance -= m.Charge
                    Messages.Add(m.ID, m)
                    line = "ID: " & m.ID
                End If
                If numbers.Length > 1 Then line &= " To: " & number
                lines.Add(line)
            Next
            Return String.Join(vbLf, lines)
        End Function
    End Class

End Namespace
