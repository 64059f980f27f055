Imports GPC.Application.Common

''' <summary>
''' Spreads a payment over bills and their lines. Pay fills the pending pay amount
''' (AgencyPayAmount) of each line, in order, up to what the line still owes plus what this
''' payment had already put on it (AgencyOldPayAmount), until the amount is used up; every later
''' line gets 0. SetPayment turns the amounts a claim's payment report allots to a bill's lines into
''' the allocation rows (BillItemPay, BillPay) of a Payment.
''' </summary>
Public Class PaymentManager

    ''' <summary>
    ''' Spreads amount over the lines of one bill (ABill.AgencyItems).
    ''' </summary>
    Public Sub Pay(ByVal bill As ABill, ByVal amount As Decimal)
        PayLines(bill.AgencyItems, Decimal.Round(amount, 2))
    End Sub

    ''' <summary>
    ''' Spreads amount over the bills of a patient in their list order, each bill over its lines.
    ''' </summary>
    Public Sub Pay(ByVal bills As PatientBills, ByVal amount As Decimal)
        Dim remaining As Decimal = Decimal.Round(amount, 2)
        Dim v As Voucher
        For Each v In bills.Bills
            remaining = PayLines(v.ServicesList, remaining)
        Next
    End Sub

    ''' <summary>
    ''' Gives each line min(remaining, Due + AgencyOldPayAmount) and returns what is left.
    ''' </summary>
    Private Function PayLines(ByVal lines As IEnumerable(Of VoucherService), ByVal remaining As Decimal) As Decimal
        Dim s As VoucherService
        For Each s In lines
            Dim limit As Decimal = s.Due + s.AgencyOldPayAmount
            Dim amt As Decimal = remaining
            If amt > limit Then amt = limit
            If amt < 0 Then amt = 0
            s.setAgencyPayAmount(Decimal.Round(amt, 2))
            remaining -= Decimal.Round(amt, 2)
        Next
        Return remaining
    End Function

    ''' <summary>
    ''' Allocates the claim payment of one bill to its lines. The amount to pay is the bill's
    ''' ToPayMedicareReport, or when that is 0 the sum of its lines' ToPayMedicareReport. Each line
    ''' takes its own ToPayMedicareReport (or, when no line carries one, what it still owes), as far
    ''' as the amount goes. One BillItemPay is added per line that takes something, and one BillPay
    ''' for the bill; the payment's amount then follows its allocations.
    ''' </summary>
    Public Sub SetPayment(ByVal v As Voucher, ByVal pmt As Payment)
        Dim s As VoucherService
        Dim linesTotal As Decimal = 0
        For Each s In v.ServicesList
            If s.ToPayMedicareReport > 0 Then linesTotal += s.ToPayMedicareReport
        Next
        Dim target As Decimal = v.ToPayMedicareReport
        If target <= 0 Then target = linesTotal
        target = Decimal.Round(target, 2)

        Dim remaining As Decimal = target
        For Each s In v.ServicesList
            If remaining <= 0 Then Exit For
            Dim want As Decimal
            If linesTotal > 0 Then
                want = s.ToPayMedicareReport
            Else
                want = s.Due
            End If
            Dim amt As Decimal = want
            If amt > remaining Then amt = remaining
            amt = Decimal.Round(amt, 2)
            If amt > 0 Then
                Dim ip As New BillItemPay
                ip.BillID = v.ID.GetValueOrDefault
                ip.BillLineID = s.ID.GetValueOrDefault
                ip.ServiceID = s.ServiceID.GetValueOrDefault
                ip.Amount = amt
                ip.PaymentID = pmt.PaymentID
                ip.PaymentSequence = pmt.PaymentSequence
                pmt.ItemPays.Add(ip)
                remaining -= amt
            End If
        Next

        Dim bp As New BillPay(v)
        bp.Amount = target - remaining
        bp.PaymentID = pmt.PaymentID
        bp.PaymentSequence = pmt.PaymentSequence
        pmt.BillPays.Add(bp)
        pmt.setHasItems()
    End Sub
End Class
