' Declares billing hooks on a Voucher, an IDBHandler and a Claim; none of the bodies contain
' statements, so each Boolean function returns False and each Sub does nothing.
Imports HWSCommon
Public Class BillingController

    Public Function IsEditable(ByVal bill As Voucher) As Boolean

    End Function

    Public Function RequireReverse(ByVal bill As Voucher) As Boolean

    End Function


    Public Function CreatingBill(ByVal bill As Voucher, ByVal hdlr As IDBHandler) As Boolean
    End Function

    Public Function UpdatingBill(ByVal bill As Voucher, ByVal hdlr As IDBHandler) As Boolean
    End Function

    Public Sub ClaimReportFetched(ByVal clm As Claim)
    End Sub

    Public Sub SetReferralDetail(ByVal v As Voucher)
    End Sub

End Class
