Imports System.Collections.Generic
Imports System.Linq
Imports GPC.Application.Common
Imports Xunit

' Bills, payments and banking on a fresh database: VoucherDBLayer, PaymentDBLayer and
' BankingDBLayer as the billing screens call them, against the procedures and triggers of
' db/schema/300_billing.sql and 500_banking.sql.
<Collection("Database")>
Public Class BillingTests

    Private Shared nextAppt As Integer = 900000

    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    Private Shared Function Line(ByVal code As String, ByVal charge As Decimal) As VoucherService
        Dim s As New VoucherService
        s.ServiceID = 1
        s.ItemNum = code
        s.ItemDesc = "Consult " & code
        s.ChargeAmount = charge
        Return s
    End Function

    ''' <summary>A new private bill for a new appointment, with the given line charges.</summary>
    Friend Shared Function NewBill(ByVal ParamArray charges() As Decimal) As Voucher
        Dim v As New Voucher
        nextAppt += 1
        v.AppointmentID = nextAppt
        v.PatientID = nextAppt
        v.ToID = nextAppt
        v.IndFamilyAgency = "I"
        v.PatientFamilyName = "Billtest"
        v.DateOfService = Date.Today
        Dim total As Decimal = 0
        For i As Integer = 0 To charges.Length - 1
            v.ServicesList.Add(Line("10" & i, charges(i)))
            total += charges(i)
        Next
        v.BillSubTotal = total
        v.BillTotal = total
        Return v
    End Function

    <Fact>
    Public Sub RaisingABillForAVisitStoresItWithItsLinesAndAnEditRewritesThem()
        Dim v = NewBill(50D, 30D)
        VoucherDBLayer.Save(v, False)

        Dim back = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(v.InvoiceNo, back.InvoiceNo)
        Assert.Equal(Date.Today, back.BillDate.Value)
        Assert.Equal(80D, back.BillTotal)
        Assert.Equal(2, back.Services.Count)
        Assert.Equal("101", back.ServicesList(1).ItemNum)
        Assert.Equal(30D, back.ServicesList(1).ChargeAmount)
        Assert.Equal(v.ID, VoucherDBLayer.GetByAppointmentID(v.AppointmentID.Value).Single().ID)

        ' An edit of the loaded bill takes a line out and changes the total.
        back.ServicesList.RemoveAt(0)
        back.BillTotal = 30D
        VoucherDBLayer.Save(back, False)
        Dim again = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(30D, again.BillTotal)
        Assert.Equal(1, again.Services.Count)
        Assert.Equal("101", again.ServicesList(0).ItemNum)
    End Sub

    <Fact>
    Public Sub ASecondBillForTheSameVisitIsRefusedUnlessTheCheckIsSkipped()
        Dim v = NewBill(20D)
        VoucherDBLayer.Save(v, False)
        Dim dup = NewBill(20D)
        dup.AppointmentID = v.AppointmentID
        Dim ex = Assert.Throws(Of Exception)(Sub() VoucherDBLayer.Save(dup, False))
        Assert.Contains("Another bill", ex.Message)
        VoucherDBLayer.Save(dup, True)
        Assert.Equal(2, VoucherDBLayer.GetByAppointmentID(v.AppointmentID.Value).Count)
    End Sub
    ''' <summary>Pays amount in cash over the bill's lines as the payment screen does: the
    ''' patient's bills spread it (PaymentManager), each line's share becomes an allocation.</summary>
    Friend Shared Function PayCash(ByVal v As Voucher, ByVal amount As Decimal) As Payment
        Dim pb As New PatientBills
        Dim bills As New HList(Of Voucher)
        bills.Add(v)
        pb.Bills = bills
        pb.PayAmount = amount
        Dim pmt As New Payment
        pmt.BillID = v.ID.Value
        pmt.InvoiceNo = v.InvoiceNo.ToString
        pmt.CashAmount = amount
        For Each s As VoucherService In v.ServicesList
            If s.AgencyPayAmount > 0 Then
                Dim ip As New BillItemPay
                ip.BillID = v.ID.Value
                ip.BillLineID = s.ID.Value
                ip.ServiceID = s.ServiceID.Value
                ip.Amount = s.AgencyPayAmount
                pmt.ItemPays.Add(ip)
            End If
        Next
        PaymentDBLayer.Save(pmt)
        PaymentDBLayer.DummyUpdateToTriggerBanking(pmt.PaymentID)
        Return pmt
    End Function

    Private Shared Function BankingLines(ByVal pmt As Payment) As List(Of BankingDetail)
        Dim ret As New List(Of BankingDetail)
        For Each bk As Banking In BankingDBLayer.GetOpenBanking()
            For Each d As BankingDetail In bk.BankingDetails
                If d.PaymentID = pmt.PaymentID Then ret.Add(d)
            Next
        Next
        Return ret
    End Function

    <Fact>
    Public Sub APaymentIsSpreadOverTheLinesMarksThemPaidAndIsBanked()
        Dim v = NewBill(50D, 30D)
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 60D)

        Dim back = PaymentDBLayer.getPaymentById(pmt.PaymentID)
        Assert.Equal(60D, back.PaymentAmount)
        Assert.Equal(60D, back.CashAmount)
        Assert.Equal(2, back.ItemPays.Count)
        Assert.False(String.IsNullOrEmpty(back.ReceiptNo))
        Assert.Equal(pmt.PaymentID, PaymentDBLayer.getPaymentsByBillID(v.ID.Value)(0).PaymentID)

        Dim bill = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(60D, bill.PaidAmount)
        Assert.Equal("P", bill.Paid)
        Assert.True(bill.ServicesList(0).ItemPaid)
        Assert.Equal(10D, bill.ServicesList(1).ItemPaidAmount)

        Dim lines = BankingLines(pmt)
        Assert.Equal(1, lines.Count)
        Assert.Equal(60D, lines(0).Amt)
        Assert.Equal("CASH", lines(0).AmtTypeDisplay)
    End Sub
    Private Shared Function Scalar(ByVal sql As String) As Object
        Dim h As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            Dim r As System.Data.IDataReader = h.executeQry(sql)
            r.Read()
            Return r(0)
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(h)
        End Try
    End Function

    <Fact>
    Public Sub ABankingRunClosesReconcilesAndReopensAndAReconciledPaymentCannotChange()
        ' A doctor of our own banks to a bank code of our own, so the run holds only this payment.
        nextAppt += 1
        Dim code As String = "BK" & nextAppt
        Dim staffId As Integer = CInt(Scalar("insert into STAFF (STAFF_CODE, STAFF_BANK_CODE) values ('S" & nextAppt & "', '" & code & "') returning STAFF_ID"))
        Dim v = NewBill(40D)
        v.DoctorID = staffId
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 40D)

        Dim run As Banking = BankingDBLayer.GetOpenBanking().Cast(Of Banking).Single(Function(b) b.BankCode = code)
        Dim bks As New Bankings
        bks.Add(run)
        BankingDBLayer.ProcessBanking(bks, "ST1")
        Dim closed As Banking = BankingDBLayer.GetBankingByID(CStr(run.ID))(0)
        Assert.False(closed.IsOpen)
        Assert.True(run.BkgCloseNo > 0)
        Assert.Equal(run.BkgCloseNo, closed.BkgCloseNo)
        Assert.Equal(40D, closed.DBCash)
        Assert.Equal("ST1", closed.CloseByStaffCode)

        BankingDetailDBLayer.ReconcileBankingAll(bks)
        Assert.True(BankingDetailDBLayer.GetBankingDetail(closed)(0).IsReconciled)
        Assert.False(PaymentDBLayer.canUpdate(pmt))
        Dim loaded = PaymentDBLayer.getPaymentById(pmt.PaymentID)
        Dim ex = Assert.Throws(Of Exception)(Sub() PaymentDBLayer.Save(loaded))
        Assert.Contains("reconciled in banking", ex.Message)

        BankingDetailDBLayer.DeReconcileBankingAll(bks)
        Assert.True(PaymentDBLayer.canUpdate(pmt))
        BankingDBLayer.ReverseBanking(bks)
        Assert.True(BankingDBLayer.GetBankingByID(CStr(run.ID))(0).IsOpen)
    End Sub

    <Fact>
    Public Sub AnAmendedPaymentRestatesTheBillAndItsBankingAndADeletedOneUndoesThem()
        Dim v = NewBill(50D)
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 50D)
        Assert.Equal("F", VoucherDBLayer.GetByID(v.ID.Value).Paid)

        Dim loaded = PaymentDBLayer.getPaymentById(pmt.PaymentID)
        loaded.CashAmount = 20D
        loaded.ItemPays(0).Amount = 20D
        loaded.setAmount(20D)
        PaymentDBLayer.Save(loaded)
        PaymentDBLayer.DummyUpdateToTriggerBanking(loaded.PaymentID)
        Dim bill = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(20D, bill.PaidAmount)
        Assert.Equal("P", bill.Paid)
        Assert.Equal(20D, BankingLines(pmt).Single().Amt)

        PaymentDBLayer.delete(loaded)
        Assert.Null(PaymentDBLayer.getPaymentById(pmt.PaymentID))
        Assert.Equal("N", VoucherDBLayer.GetByID(v.ID.Value).Paid)
        Assert.Empty(BankingLines(pmt))
    End Sub

    <Fact>
    Public Sub ABillIsMarkedPrintedCancelledByANegatingCopyOrWrittenOff()
        Dim v = NewBill(30D)
        VoucherDBLayer.Save(v, False)
        VoucherDBLayer.MarkPrinted(v.ID.Value)
        Assert.True(VoucherDBLayer.GetByID(v.ID.Value).Printed)
        Assert.Equal(v.ID, VoucherDBLayer.getByBillInvoiceNo(CStr(v.InvoiceNo)).ID)

        v.EditReason = "wrong patient"
        Assert.True(VoucherDBLayer.CancelBill(v))
        Dim orig = VoucherDBLayer.GetByID(v.ID.Value)
        Dim neg = VoucherDBLayer.GetByID(orig.Cancelbillid.Value)
        Assert.Equal(-30D, neg.BillTotal)
        Assert.Equal(-30D, neg.ServicesList(0).ChargeAmount)
        Assert.Equal(v.ID, neg.Originalbillid)
        ' Once cancelled, the visit can be billed again.
        Dim again = NewBill(30D)
        again.AppointmentID = v.AppointmentID
        VoucherDBLayer.Save(again, False)

        Dim w = NewBill(25D)
        VoucherDBLayer.Save(w, False)
        PayCash(VoucherDBLayer.GetByID(w.ID.Value), 5D)
        VoucherDBLayer.setAsWriteOff(w)
        Assert.Equal("W", VoucherDBLayer.GetByID(w.ID.Value).Paid)
        Assert.Equal(20D, PaymentDBLayer.getWriteoffAmount(w.ID.Value))
    End Sub
End Class
