' Stands in for the national claiming service: the online server to which the claim engine
' (GPC.HIC.Core.ClaimManager.SendClaim) transmits a bulk-bill or veterans' claim and which answers
' with a transaction ID when it accepts the claim, or with an error code and message when it
' refuses it. That server can't be had here. This stand-in checks the claim the way the service
' does on receipt (claim number, location, service type, provider, voucher count, voucher numbers
' and amounts) and answers from what it was sent.

Namespace ClaimingService

    ''' <summary>
    ''' One voucher of a claim as it is sent: its number in the claim and its amount.
    ''' </summary>
    Public Class ClaimRequestVoucher
        Public VoucherNum As String
        Public Amount As Decimal

        Public Sub New(ByVal voucherNum As String, ByVal amount As Decimal)
            Me.VoucherNum = voucherNum
            Me.Amount = amount
        End Sub
    End Class

    ''' <summary>
    ''' A claim as it is sent to the service. ClaimKind is "BB" (bulk bill) or "DVA".
    ''' </summary>
    Public Class ClaimRequest
        Public LocationID As String
        Public Sender As String
        Public PmsClaimId As String
        Public ClaimKind As String
        Public ServiceTypeCde As String
        Public ServicingProviderNum As String
        Public PayeeProviderNum As String
        Public Vouchers As New List(Of ClaimRequestVoucher)
    End Class

    ''' <summary>
    ''' The service's answer: Accepted with a TransactionId, or a ResultCode above 0 and a Message
    ''' saying what was refused.
    ''' </summary>
    Public Class ClaimResponse
        Public Accepted As Boolean
        Public TransactionId As String
        Public ResultCode As Integer
        Public Message As String
    End Class

    Public NotInheritable Class ClaimingService

        ''' <summary>
        ''' The most vouchers one claim may hold.
        ''' </summary>
        Public Const MaxVouchers As Integer = 80

        Private Shared _lastTransaction As Integer
        Private Shared ReadOnly _lock As New Object

        Private Sub New()
        End Sub

        Public Shared Function Send(ByVal request As ClaimRequest) As ClaimResponse
            Dim err As String = Check(request)
            Dim r As New ClaimResponse
            If err IsNot Nothing Then
                r.Accepted = False
                r.ResultCode = CInt(Left(err, 4))
                r.Message = Mid(err, 6)
                Return r
            End If
            Dim n As Integer
            SyncLock _lock
                _lastTransaction += 1
                n = _lastTransaction
            End SyncLock
            r.Accepted = True
            r.TransactionId = request.PmsClaimId.Trim() & "-" & n.ToString("000000")
            r.ResultCode = 0
            r.Message = "Claim " & request.PmsClaimId.Trim() & " accepted: " & request.Vouchers.Count & _
                " voucher(s), total " & Total(request).ToString("0.00")
            Return r
        End Function

        ''' <summary>
        ''' The claim as the service receives it, one line for the claim and one a voucher:
        ''' location|sender|claim number|kind|service type|servicing|payee, then number|amount.
        ''' </summary>
        Public Shared Function Content(ByVal request As ClaimRequest) As String
            Dim sb As New System.Text.StringBuilder
            sb.Append(request.LocationID).Append("|").Append(request.Sender).Append("|").Append(request.PmsClaimId).Append("|")
            sb.Append(request.ClaimKind).Append("|").Append(request.ServiceTypeCde).Append("|")
            sb.Append(request.ServicingProviderNum).Append("|").Append(request.PayeeProviderNum)
            For Each v As ClaimRequestVoucher In request.Vouchers
                sb.Append(vbCrLf).Append(v.VoucherNum).Append("|").Append(v.Amount.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
            Next
            Return sb.ToString()
        End Function

        Private Shared Function Total(ByVal request As ClaimRequest) As Decimal
            Dim t As Decimal = 0
            For Each v As ClaimRequestVoucher In request.Vouchers
                t += v.Amount
            Next
            Return t
        End Function

        ''' <summary>
        ''' Nothing when the claim can be accepted, else "cccc message".
        ''' </summary>
        Private Shared Function Check(ByVal request As ClaimRequest) As String
            If request Is Nothing OrElse Trim(request.PmsClaimId) = "" Then Return "9001 Claim number missing"
            If Trim(request.LocationID) = "" Then Return "9009 Location ID missing"
            If request.ClaimKind <> "BB" AndAlso request.ClaimKind <> "DVA" Then Return "9002 Unknown claim kind"
            Select Case UCase(Trim(request.ServiceTypeCde))
                Case "O", "S", "P"
                Case Else
                    Return "9003 Invalid service type code"
            End Select
            If Trim(request.ServicingProviderNum) = "" AndAlso Trim(request.PayeeProviderNum) = "" Then Return "9004 Provider number missing"
            If request.Vouchers.Count = 0 Then Return "9005 Claim has no vouchers"
            If request.Vouchers.Count > MaxVouchers Then Return "9006 Claim has more than " & MaxVouchers & " vouchers"
            Dim seen As New List(Of String)
            For Each v As ClaimRequestVoucher In request.Vouchers
                If Trim(v.VoucherNum) = "" OrElse seen.Contains(Trim(v.VoucherNum)) Then Return "9007 Voucher number missing or repeated"
                seen.Add(Trim(v.VoucherNum))
                If v.Amount <= 0 Then Return "9008 Voucher " & Trim(v.VoucherNum) & " has no amount"
            Next
            Return Nothing
        End Function

    End Class

End Namespace
