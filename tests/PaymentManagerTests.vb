Imports GPC.Application.Common
Imports Xunit

' PaymentManager: spreading a payment over a patient's bills and their lines, and turning a claim
' payment report's allotment into the allocation rows of a Payment. All in memory.
Public Class PaymentManagerTests

    Private Shared Function Line(ByVal id As Integer, ByVal total As Decimal, Optional ByVal paid As Decimal = 0) As VoucherService
        Dim s As New VoucherService
        s.ID = id
        s.ServiceID = 100 + id
        s.ChargeAmount = total
        s.ItemPaidAmount = paid
        Return s
    End Function

    ''' <summary>
    ''' Lines are added in argument order. The payment spreading fills lines in this order, so the
    ''' order of the arguments decides which line is paid first.
    ''' </summary>
    Private Shared Function Bill(ByVal id As Integer, ByVal ParamArray lines() As VoucherService) As Voucher
        Dim v As New Voucher
        v.ID = id
        For Each s As VoucherService In lines
            v.ServicesList.Add(s)
        Next
        Return v
    End Function

    <Fact>
    Public Sub PayingPatientBillsFillsTheLinesInOrderUpToWhatEachOwes()
        ' a1 owes 50, a2 owes 30 - 10 = 20 and b1 owes 40, so the two bills owe 110 together.
        Dim a1 = Line(1, 50D), a2 = Line(2, 30D, 10D)
        Dim b1 = Line(3, 40D)
        Dim bills As New HList(Of Voucher)
        bills.Add(Bill(1, a1, a2))
        bills.Add(Bill(2, b1))
        Dim pb As New PatientBills
        pb.Bills = bills

        ' Setting PayAmount spreads 85 over the lines in order: a1 takes its 50 (35 left), a2
        ' takes the 20 it owes (15 left), and b1 gets the last 15. That gives bill totals of 70
        ' and 15.
        pb.PayAmount = 85D

        Assert.Equal(50D, a1.AgencyPayAmount)
        Assert.Equal(20D, a2.AgencyPayAmount)
        Assert.Equal(15D, b1.AgencyPayAmount)
        Assert.Equal(70D, bills(0).PayAmount)
        Assert.Equal(15D, bills(1).PayAmount)
        Assert.Equal(85D, pb.PayAmount)

        ' Applying the payment moves it into the lines' paid amounts.
        pb.pay()
        ' pay() adds each AgencyPayAmount to ItemPaidAmount. a1 reaches its full 50 and counts as
        ' paid. a2 goes from 10 to 30. b1 has 15 of 40, so it stays unpaid.
        Assert.Equal(50D, a1.ItemPaidAmount)
        Assert.True(a1.ItemPaid)
        Assert.Equal(30D, a2.ItemPaidAmount)
        Assert.Equal(15D, b1.ItemPaidAmount)
        Assert.False(b1.ItemPaid)
        ' Due is what is still owed after paying: 110 - 85 = 25.
        Assert.Equal(25D, pb.Due)
    End Sub

    <Fact>
    Public Sub APaymentAboveWhatIsDueIsCappedAndALowerOneLeavesLaterLinesUnpaid()
        ' Both lines owe 20, so 40 is the most the bill can take.
        Dim a1 = Line(1, 20D), a2 = Line(2, 20D)
        Dim bills As New HList(Of Voucher)
        bills.Add(Bill(1, a1, a2))
        Dim pb As New PatientBills
        pb.Bills = bills

        ' 100 is more than the 40 owed, so PayAmount reads back as 40 and each line takes its full
        ' 20.
        pb.PayAmount = 100D
        Assert.Equal(40D, pb.PayAmount)
        Assert.Equal(20D, a2.AgencyPayAmount)

        ' Paying less again replaces the earlier spread rather than adding to it.
        pb.PayAmount = 5D
        ' The new 5 again starts at the first line, so a1 gets all of it and nothing reaches a2.
        Assert.Equal(5D, a1.AgencyPayAmount)
        Assert.Equal(0D, a2.AgencyPayAmount)
    End Sub

    <Fact>
    Public Sub AClaimPaymentIsAllocatedToTheLinesItWasAllottedUpToTheBillsShare()
        ' The line allotments add up to 50, but the bill's own allotment is only 40. The bill's
        ' figure is the cap.
        Dim s1 = Line(11, 30D), s2 = Line(12, 20D)
        s1.ToPayMedicareReport = 30D
        s2.ToPayMedicareReport = 20D
        Dim v = Bill(7, s1, s2)
        v.ToPayMedicareReport = 40D
        Dim pmt As New Payment
        pmt.BillID = 7

        ' SetPayment walks the lines in order and pays each its allotment until the bill's 40 runs
        ' out: s1 gets its full 30 and s2 gets the 10 left. Each allocation row carries the line's
        ' ID, its ServiceID (100 + 11 = 111) and the bill ID.
        Call New PaymentManager().SetPayment(v, pmt)

        Assert.Equal(2, pmt.ItemPays.Count)
        Assert.Equal(30D, pmt.ItemPays(0).Amount)
        Assert.Equal(11, pmt.ItemPays(0).BillLineID)
        Assert.Equal(111, pmt.ItemPays(0).ServiceID)
        Assert.Equal(10D, pmt.ItemPays(1).Amount)
        Assert.Equal(7, pmt.ItemPays(1).BillID)
        ' The bill gets a single allocation row for its whole 40, and the payment total equals it.
        Assert.Equal(1, pmt.BillPays.Count)
        Assert.Equal(40D, pmt.BillPays(0).Amount)
        Assert.Equal(40D, pmt.PaymentAmount)
    End Sub

    <Fact>
    Public Sub WithoutLineAllotmentsTheBillsAmountGoesToWhatTheLinesOwe()
        ' No line has an allotment here. s1 owes 30 and s2 owes 40 - 15 = 25.
        Dim s1 = Line(21, 30D), s2 = Line(22, 40D, 15D)
        Dim v = Bill(8, s1, s2)
        v.ToPayMedicareReport = 50D
        Dim pmt As New Payment

        ' The bill's 50 goes to what the lines owe, in order: s1 takes 30 and s2 takes the 20
        ' left, which is under the 25 it owes.
        Call New PaymentManager().SetPayment(v, pmt)

        Assert.Equal(2, pmt.ItemPays.Count)
        Assert.Equal(30D, pmt.ItemPays(0).Amount)
        Assert.Equal(20D, pmt.ItemPays(1).Amount)
        Assert.Equal(50D, pmt.PaymentAmount)
    End Sub

    <Fact>
    Public Sub CancellingAnEditOfALinePutsItsPaymentBackAsItWas()
        ' A line as loaded (the loader ends its edit) under an amended payment: 20.00 of the 30.00
        ' paid came from this payment.
        Dim s = Line(31, 30D, 20D)
        ' The values set between this EndEdit and the next BeginEdit are the state that BeginEdit
        ' snapshots.
        s.EndEdit()
        s.AgencyOldPayAmount = 20D
        s.AgencyPayAmount = 20D
        s.BeginEdit()
        s.AgencyOldPayAmount = 0D
        ' CancelEdit puts back the snapshot from BeginEdit, so the 0 written during the edit is
        ' undone and both pay amounts read 20 again.
        s.CancelEdit()
        Assert.Equal(20D, s.AgencyOldPayAmount)
        Assert.Equal(20D, s.AgencyPayAmount)
        ' A charge of 30 with 20 paid leaves a balance of 10.
        Assert.Equal(10D, s.Balance)
    End Sub
End Class
