Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces
Imports Xunit

' Bills, payments and banking on a fresh database: VoucherDBLayer, PaymentDBLayer and
' BankingDBLayer as the billing screens call them, against the procedures and triggers of
' db/schema/300_billing.sql and 500_banking.sql.
<Collection("Database")>
Public Class BillingTests

    ''' <summary>
    ''' Counter shared by every test that bills, including ClaimTests through NewBill. Each call
    ''' adds one before use, so appointment, patient and payer IDs and the codes built from it
    ''' differ within a run. The "Database" collection keeps these tests from running in parallel
    ''' with each other, so the unguarded increment does not race.
    ''' </summary>
    Private Shared nextAppt As Integer = 900000

    ''' <summary>
    ''' xUnit passes the "Database" collection's fixture in. The constructor keeps nothing from it,
    ''' so its only effect is to tie each test to that fixture.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>
    ''' Builds one line of service 1, with the description made from the item code. The line has no
    ''' ID until the bill is saved and read back.
    ''' </summary>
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
        ' With charges 50 and 30 the bill gets lines "100" at 50 and "101" at 30, and both
        ' subtotal and total are 80. With no charges it has no lines and a total of 0. The bill is
        ' an "I" bill with no ID, invoice number or bill date, so saving it must supply those.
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

    ''' <summary>
    ''' Save's second argument False keeps the check for another bill on the same appointment.
    ''' </summary>
    <Fact>
    Public Sub RaisingABillForAVisitStoresItWithItsLinesAndAnEditRewritesThem()
        Dim v = NewBill(50D, 30D)
        v.Hold = True
        VoucherDBLayer.Save(v, False)

        ' Save is expected to write the new ID and invoice number back into v, because the lookup
        ' and the first assertion use them.
        Dim back = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(v.InvoiceNo, back.InvoiceNo)
        Assert.True(back.Hold)
        Assert.Equal("N", back.Paid)
        ' NewBill sets no bill date, so this checks that the save fills it with today's date.
        Assert.Equal(Date.Today, back.BillDate.Value)
        Assert.Equal(80D, back.BillTotal)
        Assert.Equal(2, back.Services.Count)
        ' Index 1 holding "101" shows the lines come back in the order they were added.
        Assert.Equal("101", back.ServicesList(1).ItemNum)
        Assert.Equal(30D, back.ServicesList(1).ChargeAmount)
        Assert.Equal(v.ID, VoucherDBLayer.GetByAppointmentID(v.AppointmentID.Value).Single().ID)

        ' An edit of the loaded bill takes a line out and changes the total.
        back.ServicesList.RemoveAt(0)
        ' The total is set by hand to the remaining line's 30, and the stored total is checked
        ' against that.
        back.BillTotal = 30D
        VoucherDBLayer.Save(back, False)
        Dim again = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(30D, again.BillTotal)
        Assert.Equal(1, again.Services.Count)
        Assert.Equal("101", again.ServicesList(0).ItemNum)
    End Sub

    ''' <summary>
    ''' The first bill keeps the appointment check on. The duplicate is refused with a plain
    ''' Exception whose message holds "Another bill". Passing True skips the check, and both bills
    ''' then exist for one appointment.
    ''' </summary>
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
        ' The test expects PayCash to allocate 50 and 10 when 60 is paid over lines of 50 and 30.
        ' So assigning the bill list and PayAmount to pb is what fills each line's
        ' AgencyPayAmount, which the loop then reads.
        Dim pb As New PatientBills
        Dim bills As New HList(Of Voucher)
        bills.Add(v)
        pb.Bills = bills
        pb.PayAmount = amount
        Dim pmt As New Payment
        pmt.BillID = v.ID.Value
        pmt.InvoiceNo = v.InvoiceNo.ToString
        pmt.CashAmount = amount
        ' Only lines with a positive share become allocations. s.ID.Value needs lines that have
        ' been stored, so callers pass a bill reloaded with GetByID, not the unsaved one.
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
        ' The tests read the payment's banking line only after this second call has run.
        ' Amendments call it again after their own save.
        PaymentDBLayer.DummyUpdateToTriggerBanking(pmt.PaymentID)
        Return pmt
    End Function

    ''' <summary>
    ''' Scans open runs only. A line that sits in a closed run is not returned, which the banking
    ''' tests use to see where a line has gone.
    ''' </summary>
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
        ' Paying 60 of an 80 bill: the first line is fully paid (50), the second gets 10, and the
        ' bill is "P", partly paid.
        Dim v = NewBill(50D, 30D)
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 60D)

        Dim back = PaymentDBLayer.getPaymentById(pmt.PaymentID)
        Assert.Equal(60D, back.PaymentAmount)
        Assert.Equal(60D, back.CashAmount)
        Assert.Equal(2, back.ItemPays.Count)
        ' No receipt number was given, so saving the payment is expected to generate one.
        Assert.False(String.IsNullOrEmpty(back.ReceiptNo))
        Assert.Equal(pmt.PaymentID, PaymentDBLayer.getPaymentsByBillID(v.ID.Value)(0).PaymentID)

        Dim bill = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(60D, bill.PaidAmount)
        Assert.Equal("P", bill.Paid)
        Assert.True(bill.ServicesList(0).ItemPaid)
        Assert.Equal(10D, bill.ServicesList(1).ItemPaidAmount)

        ' The whole 60 cash payment makes one banking line, not one per allocation.
        Dim lines = BankingLines(pmt)
        Assert.Equal(1, lines.Count)
        Assert.Equal(60D, lines(0).Amt)
        Assert.Equal("CASH", lines(0).AmtTypeDisplay)
    End Sub

    <Fact>
    Public Sub ABankingRunClosesReconcilesAndReopensAndAReconciledPaymentCannotChange()
        ' A doctor of our own banks to a bank code of our own, so the run holds only this payment.
        nextAppt += 1
        ' A fresh bank code means the open run matched below holds only this test's payment.
        ' Single would throw if there were no such run or more than one.
        Dim code As String = "BK" & nextAppt
        ' The insert returns the new STAFF_ID, which becomes the bill's doctor so that the payment
        ' is banked under that staff member's bank code.
        Dim staffId As Integer = CInt(ExecuteScalar("insert into STAFF (STAFF_CODE, STAFF_BANK_CODE) values ('S" & nextAppt & "', '" & code & "') returning STAFF_ID"))
        Dim v = NewBill(40D)
        v.DoctorID = staffId
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 40D)

        Dim run As Banking = BankingDBLayer.GetOpenBanking().Cast(Of Banking).Single(Function(b) b.BankCode = code)
        Dim bks As New Bankings
        bks.Add(run)
        ' ProcessBanking closes the runs it is given and records "ST1" as the closer. It also
        ' writes the close number back into the in-memory run, which is why run.BkgCloseNo is
        ' checked before reloading.
        BankingDBLayer.ProcessBanking(bks, "ST1")
        Dim closed As Banking = BankingDBLayer.GetBankingByID(CStr(run.ID))(0)
        Assert.False(closed.IsOpen)
        Assert.True(run.BkgCloseNo > 0)
        Assert.Equal(run.BkgCloseNo, closed.BkgCloseNo)
        Assert.Equal(40D, closed.DBCash)
        Assert.Equal("ST1", closed.CloseByStaffCode)

        BankingDetailDBLayer.ReconcileBankingAll(bks)
        Assert.True(BankingDetailDBLayer.GetBankingDetail(closed)(0).IsReconciled)
        ' Once its banking line is reconciled, a payment cannot be updated. Saving it throws an
        ' exception naming the reconciliation.
        Assert.False(PaymentDBLayer.canUpdate(pmt))
        Dim loaded = PaymentDBLayer.getPaymentById(pmt.PaymentID)
        Dim ex = Assert.Throws(Of Exception)(Sub() PaymentDBLayer.Save(loaded))
        Assert.Contains("reconciled in banking", ex.Message)

        ' A line un-ticked on the reconciliation screen is saved on its own.
        Dim onScreen As Bankings = BankingDBLayer.GetBankingByID(CStr(run.ID))
        ' Clearing the flag on one reloaded line and saving only the details makes the payment
        ' updatable again. Reconcile-all followed by de-reconcile-all ends in the same state.
        onScreen(0).BankingDetails(0).IsReconciled = False
        BankingDetailDBLayer.Save(onScreen)
        Assert.True(PaymentDBLayer.canUpdate(pmt))
        BankingDetailDBLayer.ReconcileBankingAll(bks)
        BankingDetailDBLayer.DeReconcileBankingAll(bks)
        Assert.True(PaymentDBLayer.canUpdate(pmt))
        ' A line taken out of the closed run goes back to an open run of its bank code; reopening
        ' the closed run takes it back in.
        BankingDBLayer.ReverseBankingDetail(BankingDetailDBLayer.GetBankingDetail(closed))
        Assert.Empty(BankingDetailDBLayer.GetBankingDetail(closed))
        Assert.NotEqual(run.ID, BankingLines(pmt).Single().BankingID)
        BankingDBLayer.ReverseBanking(bks)
        Assert.True(BankingDBLayer.GetBankingByID(CStr(run.ID))(0).IsOpen)
        Assert.Equal(run.ID, BankingLines(pmt).Single().BankingID)
    End Sub

    <Fact>
    Public Sub AnAmendedPaymentRestatesTheBillAndItsBankingAndADeletedOneUndoesThem()
        ' A 50 payment on a 50 bill makes it "F", fully paid, before the amendment.
        Dim v = NewBill(50D)
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 50D)
        Assert.Equal("F", VoucherDBLayer.GetByID(v.ID.Value).Paid)

        Dim loaded = PaymentDBLayer.getPaymentById(pmt.PaymentID)
        ' Cash, the single allocation and the payment amount are all lowered to 20 together. The
        ' bill's paid amount and the banking line then follow the 20, and the bill drops back to
        ' "P".
        loaded.CashAmount = 20D
        loaded.ItemPays(0).Amount = 20D
        loaded.setAmount(20D)
        PaymentDBLayer.Save(loaded)
        PaymentDBLayer.DummyUpdateToTriggerBanking(loaded.PaymentID)
        Dim bill = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(20D, bill.PaidAmount)
        Assert.Equal("P", bill.Paid)
        Assert.Equal(20D, BankingLines(pmt).Single().Amt)

        ' The banking line alone can be taken out on the caller's handler.
        Dim h As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
        BankingDBLayer.DeleteRecord(h, loaded)
        HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(h)
        Assert.Empty(BankingLines(pmt))

        ' Deleting the payment leaves no payment to load, returns the bill to "N" and leaves no
        ' banking line.
        PaymentDBLayer.delete(loaded)
        Assert.Null(PaymentDBLayer.getPaymentById(pmt.PaymentID))
        Assert.Equal("N", VoucherDBLayer.GetByID(v.ID.Value).Paid)
        Assert.Empty(BankingLines(pmt))
    End Sub

    <Fact>
    Public Sub ABillIsMarkedPrintedCancelledByANegatingCopyOrWrittenOff()
        Dim v = NewBill(30D)
        VoucherDBLayer.Save(v, False)
        ' After MarkPrinted the bill reads as printed. Looking it up by its invoice number as a
        ' string finds the same bill.
        VoucherDBLayer.MarkPrinted(v.ID.Value)
        Assert.True(VoucherDBLayer.GetByID(v.ID.Value).Printed)
        Assert.Equal(v.ID, VoucherDBLayer.getByBillInvoiceNo(CStr(v.InvoiceNo)).ID)

        v.EditReason = "wrong patient"
        ' CancelBill returns True and creates a negating copy: total and line charge become -30.
        ' The two bills point at each other through Cancelbillid and Originalbillid.
        Assert.True(VoucherDBLayer.CancelBill(v))
        Dim orig = VoucherDBLayer.GetByID(v.ID.Value)
        Dim neg = VoucherDBLayer.GetByID(orig.Cancelbillid.Value)
        Assert.Equal(-30D, neg.BillTotal)
        Assert.Equal(-30D, neg.ServicesList(0).ChargeAmount)
        Assert.Equal(v.ID, neg.Originalbillid)
        ' Once cancelled, the visit can be billed again.
        Dim again = NewBill(30D)
        again.AppointmentID = v.AppointmentID
        ' This save keeps the appointment check on. It succeeds only because a cancelled bill does
        ' not block a new one for the same visit.
        VoucherDBLayer.Save(again, False)

        Dim w = NewBill(25D)
        VoucherDBLayer.Save(w, False)
        ' After 5 of 25 is paid, the write-off marks the bill "W" and records the remaining 20 as
        ' its write-off amount.
        PayCash(VoucherDBLayer.GetByID(w.ID.Value), 5D)
        VoucherDBLayer.setAsWriteOff(w)
        Assert.Equal("W", VoucherDBLayer.GetByID(w.ID.Value).Paid)
        Assert.Equal(20D, PaymentDBLayer.getWriteoffAmount(w.ID.Value))
        ' Written off, it owes nothing in the outstanding reports.
        Assert.Equal(0D, CDec(VoucherDBLayer.getPatientOutsSumm(w.ToID.Value).Rows(0)("DUE")))
    End Sub

    ''' <summary>The payment's time, taken and amended, is the 24-hour clock's. The process's clock
    ''' is put at 14:xx (on the same UTC date) so that a 12-hour time would show.</summary>
    <Fact>
    Public Sub APaymentsTimeIsStoredOnThe24HourClock()
        Dim v = NewBill(40D)
        VoucherDBLayer.Save(v, False)
        ' The process's TZ is kept so the Finally block can put it back.
        Dim tz As String = Environment.GetEnvironmentVariable("TZ")
        ' Etc/GMT zones invert the sign, so "Etc/GMT+6" is UTC-6. When UTC hour is 20, k is -6, TZ
        ' becomes "Etc/GMT+6" and the local hour is 14. When UTC hour is 3, k is 11, TZ becomes
        ' "Etc/GMT-11" (UTC+11) and the local hour is again 14.
        Dim k As Integer = 14 - Date.UtcNow.Hour
        Environment.SetEnvironmentVariable("TZ", If(k < 0, "Etc/GMT+" & -k, "Etc/GMT-" & k))
        ' .NET caches the local zone, so the cache is cleared for Now to use the new TZ, and
        ' cleared again after TZ is restored.
        TimeZoneInfo.ClearCachedData()
        Try
            Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 40D)
            Dim sql As String = "select PAYMENT_TIME from PAYMENT where PAYMENT_ID = " & pmt.PaymentID
            ' The stored time must be 0 to 10 seconds before the local time of day. A 12-hour time
            ' would read 02:xx, twelve hours off.
            Assert.InRange((Now.TimeOfDay - CType(ExecuteScalar(sql), TimeSpan)).TotalSeconds, 0, 10)
            ' Re-saving the payment as loaded must keep the time within the same window.
            PaymentDBLayer.Save(PaymentDBLayer.getPaymentById(pmt.PaymentID))
            Assert.InRange((Now.TimeOfDay - CType(ExecuteScalar(sql), TimeSpan)).TotalSeconds, 0, 10)
        Finally
            Environment.SetEnvironmentVariable("TZ", tz)
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub
    <Fact>
    Public Sub TheReportsAgeAndSumTheBillsAndPaymentsOfADoctorAndAReceiptIsFoundAndPrinted()
        nextAppt += 1
        ' A staff member with no bank code and its own code, so the doctor filters and rows below
        ' see only this bill.
        Dim code As String = "R" & nextAppt
        Dim staffId As Integer = CInt(ExecuteScalar("insert into STAFF (STAFF_CODE) values ('" & code & "') returning STAFF_ID"))
        Dim v = NewBill(50D, 30D)
        v.DoctorID = staffId
        ' A unique payer surname lets the accounts-receivable row be picked out by its Desc
        ' column.
        v.ToLname = "AGEING" & nextAppt
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 60D)
        Dim doctors As New Collection
        doctors.Add(code)

        ' Grouped by billing doctor over today only. The 80 bill with 60 paid gives TOTAL 80, PAID
        ' 60 and DUE 20.
        Dim bills As DataTable = VoucherDBLayer.getBillReportSummary(doctors, Date.Today, Date.Today, "BILLDOCTOR", False, False)
        Dim row As DataRow = bills.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("STAFFCODE")) = code)
        Assert.Equal(80D, CDec(row("TOTAL")))
        Assert.Equal(60D, CDec(row("PAID")))
        Assert.Equal(20D, CDec(row("DUE")))

        Dim pays As DataTable = PaymentDBLayer.getPaymentReportSummary(doctors, Date.Today, Date.Today)
        Assert.Equal(60.0, CDbl(pays.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("DOCTOR")) = code)("CASH")))

        Dim ar As DataTable = VoucherDBLayer.getARPatients()
        Dim aged As DataRow = ar.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("Desc")) = "AGEING" & nextAppt)
        ' A bill dated today falls in the Current bucket. These aged columns are read as Single,
        ' the payment report's cash as Double.
        Assert.Equal(20.0F, CSng(aged("Current")))
        Assert.Equal(20.0F, CSng(aged("Total")))

        Dim patient As DataTable = VoucherDBLayer.getPatientOutsSumm(v.ToID.Value)
        Assert.Equal(code, CStr(patient.Rows(0)("DOCTOR")))
        Assert.Equal(20D, CDec(patient.Rows(0)("DUE")))
        Assert.Equal(20.0F, CSng(VoucherDBLayer.getARAnalysis(staffId).Rows(0)("Total")))

        Dim byReceipt As Payment = PaymentDBLayer.getPaymentByReceiptNo(pmt.ReceiptNo)
        Assert.Equal(pmt.PaymentID, byReceipt.PaymentID)
        Assert.Equal(2, byReceipt.ItemPays.Count)
        ' The search takes an array of field/value conditions and returns a VB Collection. That
        ' collection is 1-based, so found(1) is the first match.
        Dim found As Collection = PaymentDBLayer.search(New PaymentDBLayer.PaymentSearchCondition() {New PaymentDBLayer.PaymentSearchCondition(PaymentDBLayer.PaymentSearchFields.ReceiptNo, pmt.ReceiptNo)})
        Assert.Equal(pmt.PaymentID, CType(found(1), Payment).PaymentID)
        ' getPayView hands back an open reader together with its pooled handler. The caller closes
        ' the reader and returns the handler, which the Finally block does even when an assertion
        ' fails.
        Dim view As ReaderHdlr = PaymentDBLayer.getPayView(pmt.PaymentID)
        Try
            Assert.True(view.Reader.Read())
            Assert.Equal(pmt.ReceiptNo, CStr(view.Reader("RECEIPT")))
            Assert.Equal(60D, CDec(view.Reader("TOTAL")))
        Finally
            view.Reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(view.Hdlr)
        End Try
    End Sub
    <Fact>
    Public Sub ABankAccountIsAddedItsCodeIsUniqueAndOneAStaffBanksToCannotBeDeleted()
        nextAppt += 1
        Dim code As String = "AC" & nextAppt
        Dim bc As New BankCode
        bc.Code = code
        bc.BankName = "Town Bank"
        bc.BankBSB = "062000"
        Dim codes As New BankCodes
        codes.Add(bc)
        ' After saving, the code is no longer new, and its bank name is read back upper-cased.
        BankCodeDBLayer.Save(codes)
        Assert.False(bc.IsNew)
        Dim back As BankCode = BankCodeDBLayer.GetBankCodes(True, True).Cast(Of BankCode).Single(Function(b) b.Code = code)
        Assert.Equal("TOWN BANK", back.BankName)

        Dim dup As New BankCode
        dup.Code = code
        Dim dups As New BankCodes
        dups.Add(dup)
        ' A second code with the same text is refused with exactly this message.
        Dim ex = Assert.Throws(Of Exception)(Sub() BankCodeDBLayer.Save(dups))
        Assert.Equal("Bank Code: " & code & " already exists.", ex.Message)

        ' Once a staff member banks to the code, marking it deleted and saving throws instead of
        ' deleting it.
        ExecuteScalar("insert into STAFF (STAFF_CODE, STAFF_BANK_CODE) values ('B" & nextAppt & "', '" & code & "') returning STAFF_ID")
        back.IsDel = True
        Dim mine As New BankCodes
        mine.Add(back)
        ex = Assert.Throws(Of Exception)(Sub() BankCodeDBLayer.Save(mine))
        Assert.Contains("currently in use by a staff", ex.Message)
    End Sub

    <Fact>
    Public Sub ABillTemplateIsSavedWithItsLayoutAndChangedAgain()
        Dim t As New LLTemplate
        ' A random suffix keeps the template name unique on a database that is not reset. The name
        ' is read back upper-cased.
        t.TemplateName = "Plain " & Guid.NewGuid().ToString("N").Substring(0, 6)
        t.StaffID = 3
        t.Data = "<layout>bill</layout>"
        LLTemplateDBLayer.saveBillTemplate(t)
        Assert.False(t.IsNew)

        Dim back = LLTemplateDBLayer.getBillTemplateById(t.ID)
        Assert.Equal("<layout>bill</layout>", back.Data)
        Assert.Equal(UCase(t.TemplateName), back.TemplateName)
        ' Marking the template default and changing its layout both hold after a second save. The
        ' default flag shows in the full template list.
        back.IsDefault = True
        back.Data = "<layout>v2</layout>"
        LLTemplateDBLayer.saveBillTemplate(back)
        Assert.Equal("<layout>v2</layout>", LLTemplateDBLayer.getBillTemplateById(t.ID).Data)
        Assert.True(LLTemplateDBLayer.getBillTemplates().Cast(Of LLTemplate).Single(Function(x) x.ID = t.ID).IsDefault)
    End Sub

    <Fact>
    Public Sub ABillTemplateKeepsItsLayoutWithAccentsAndWhenRenamedFromTheNamesList()
        Dim t As New LLTemplate
        t.TemplateName = "Accents " & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' é and ° are built with ChrW so the layout round-trips text outside ASCII.
        t.Data = "<layout>Ren" & ChrW(233) & "e 37" & ChrW(176) & "C</layout>"
        LLTemplateDBLayer.saveBillTemplate(t)
        Assert.Equal(t.Data, LLTemplateDBLayer.getBillTemplateById(t.ID).Data)

        ' The entry comes from the names list, yet saving it under a new name must leave the
        ' stored layout unchanged.
        Dim listed = LLTemplateDBLayer.getBillTemplatesNames().Cast(Of LLTemplate).Single(Function(x) x.ID = t.ID)
        listed.TemplateName = "Renamed " & t.ID
        LLTemplateDBLayer.saveBillTemplate(listed)
        Dim back = LLTemplateDBLayer.getBillTemplateById(t.ID)
        Assert.Equal("RENAMED " & t.ID, back.TemplateName)
        Assert.Equal(t.Data, back.Data)
    End Sub
    <Fact>
    Public Sub APatientsBillsAreFoundAndOnlyWhatIsOwedCountsAsOutstandingForThemAndTheirFamily()
        Dim owed = NewBill(50D, 30D)
        ' NewBill has just set this counter value as owed's appointment ID, so reusing it as the
        ' family ID keeps the family unique.
        Dim family As Integer = nextAppt
        ' A real PATIENT row carrying the family ID replaces NewBill's patient ID, so that the
        ' family lookup can reach the bill.
        owed.PatientID = CInt(ExecuteScalar("insert into PATIENT (FAMILY_ID) values (" & family & ") returning PATIENT_ID"))
        VoucherDBLayer.Save(owed, False)
        Dim paid = NewBill(20D)
        paid.PatientID = owed.PatientID
        VoucherDBLayer.Save(paid, False)
        ' The second bill is paid in full, so only the 80 bill counts as outstanding for both the
        ' patient and the family, and it comes with its two lines.
        PayCash(VoucherDBLayer.GetByID(paid.ID.Value), 20D)

        Assert.Equal(2, VoucherDBLayer.getBillsByPatientID(owed.PatientID.Value).Count)
        Dim os = VoucherDBLayer.getOSbyPatientID(owed.PatientID.Value)
        Assert.Equal(owed.ID, os.Single().ID)
        Assert.Equal(2, os(0).Services.Count)
        Assert.Equal(owed.ID, VoucherDBLayer.getOSVouchersbyFamilyID(family).Single().ID)
        Dim conds As New List(Of cond)
        ' A condition is column, operator and value. Matching on the invoice number finds only the
        ' paid bill.
        conds.Add(New cond("BILL_INVOICE_NO", "=", paid.InvoiceNo))
        Assert.Equal(paid.ID, VoucherDBLayer.Search(conds).Single().ID)

        ' A bulk-bill voucher waiting for its claim batch is listed with its lines.
        Dim bb = NewBill(38.75D)
        bb.IndFamilyAgency = "B"
        bb.VoucherStatus = VoucherStatus.AwaitingBatch
        VoucherDBLayer.Save(bb, False)
        Dim waiting = VoucherDBLayer.GetAllAwaitingBatch().Cast(Of Voucher).Single(Function(x) x.ID = bb.ID)
        Assert.Equal(38.75D, waiting.ServicesList(0).ChargeAmount)
        ' Batched into a claim, the voucher is saved again (BILL_UPD) and leaves the waiting list.
        waiting.VoucherStatus = VoucherStatus.CanBeTransmitted
        ' True skips the same-visit check on this re-save of the loaded voucher. Once it can be
        ' transmitted, the voucher no longer appears in the awaiting list.
        VoucherDBLayer.Save(waiting, True)
        Assert.Equal(CInt(VoucherStatus.CanBeTransmitted), VoucherDBLayer.GetByID(bb.ID.Value).VoucherStatus)
        Assert.DoesNotContain(VoucherDBLayer.GetAllAwaitingBatch().Cast(Of Voucher), Function(x) x.ID = bb.ID)
        ' An adjustment bill (a claim's benefit above the charge) is never batched into a claim.
        For Each kind As String In {"B", "D"}
            Dim adj = NewBill(5D)
            adj.IndFamilyAgency = kind
            adj.IsAdj = True
            adj.VoucherStatus = VoucherStatus.AwaitingBatch
            VoucherDBLayer.Save(adj, False)
            Assert.DoesNotContain(VoucherDBLayer.GetAllAwaitingBatch().Cast(Of Voucher), Function(x) x.ID = adj.ID)
        Next

        ' An unpaid veterans' voucher from before the cutoff is among the outstanding claim vouchers.
        Dim dva = NewBill(45D)
        dva.IndFamilyAgency = "D"
        VoucherDBLayer.Save(dva, False)
        ' The bill date is moved back directly in the table with a parameterised update, so that
        ' this voucher falls before the cutoff.
        ExecuteSql("update BILL set BILL_DATE = @p0 where BILL_ID = @p1", New Date(2005, 12, 1), dva.ID.Value)
        Assert.Equal(45D, VoucherDBLayer.getOSVouchersHIC().Single(Function(x) x.ID = dva.ID).BillTotal)
    End Sub
    <Fact>
    Public Sub ASavedReportIsStoredWithItsScheduledTaskAndItsNameIsUnique()
        ' mv_staff is process-wide, so it is replaced for this test and restored in Finally for
        ' the tests that follow.
        Dim keep As StaffDetails = mv_staff
        Try
            mv_staff = New StaffDetails
            mv_staff.Key = "RPT"
            ' The name is made in upper case, so the expected duplicate message matches it as
            ' given.
            Dim name As String = "TAKINGS " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant()
            Dim rpt As New ReportDetail
            rpt.RptName = name
            rpt.StaffID = 5
            rpt.StaffCode = "RPT"
            rpt.Frequency = TaskRecurrence.TaskRecurrencePattern.Weekly
            rpt.StartDate = Date.Today.AddHours(9)
            rpt.AutoEmailids = "owner@practice.test"
            rpt.IsAutoEmail = True
            ' Saving a new report is expected to give it an ID and create a scheduled task, whose
            ' ID the report keeps and shows again as Tsk when reloaded.
            ReportDetailDBLayer.Save(rpt)
            Assert.True(rpt.ID > 0)
            Assert.True(rpt.TaskID > 0)

            Dim back As ReportDetail = ReportDetailDBLayer.GetAllSharedReportsByID(5).Cast(Of ReportDetail).Single(Function(x) x.ID = rpt.ID)
            Assert.Equal(name, back.RptName)
            Assert.Equal(TaskRecurrence.TaskRecurrencePattern.Weekly, back.Frequency)
            Assert.Equal(rpt.TaskID, back.Tsk.ID)

            ' The report keeps only the day it starts, so saving it again as loaded leaves its task due at 9:00.
            ReportDetailDBLayer.Save(back)
            Assert.Equal(Date.Today.AddHours(9), TaskDBLayer.GetByTaskID(rpt.TaskID).DueDtTm)

            Dim dup As New ReportDetail
            dup.RptName = name
            Dim ex = Assert.Throws(Of Exception)(Sub() ReportDetailDBLayer.Save(dup))
            Assert.Equal("REPORT NAME: " & name & " already exists.", ex.Message)

            ' A delete that removes no report row (the copy names another staff member than the row) says so and keeps the task.
            Dim other As ReportDetail = ReportDetailDBLayer.GetAllSharedReportsByID(5).Cast(Of ReportDetail).Single(Function(x) x.ID = rpt.ID)
            ' Row 5's report is loaded again and given staff 6. Delete returns False and the task
            ' is still there.
            other.StaffID = 6
            Assert.False(ReportDetailDBLayer.Delete(other))
            Assert.NotNull(TaskDBLayer.GetByTaskID(rpt.TaskID))

            ' Staff who are not administrators delete their own reports, and the report's task goes with it.
            Assert.True(ReportDetailDBLayer.Delete(back))
            Assert.DoesNotContain(ReportDetailDBLayer.GetAllSharedReportsByID(5).Cast(Of ReportDetail), Function(x) x.ID = rpt.ID)
            Assert.Null(TaskDBLayer.GetByTaskID(rpt.TaskID))
        Finally
            mv_staff = keep
        End Try
    End Sub
    <Fact>
    Public Sub ClosingAllOpenRunsGivesThemOneCloseNumberAndReopeningAllOpensThemAgain()
        Dim v = NewBill(15D)
        VoucherDBLayer.Save(v, False)
        Dim pmt = PayCash(VoucherDBLayer.GetByID(v.ID.Value), 15D)
        ' Records which run this payment's line landed in, so the test can check it returns there
        ' after reopening.
        Dim runId As Integer = BankingLines(pmt).Single().BankingID

        Dim open As Bankings = BankingDBLayer.GetOpenBanking()
        ' Every open run, including runs left by other tests, is closed under one close number.
        ' The number is written into each in-memory run, so open(0) and every reloaded run carry
        ' the same one.
        BankingDBLayer.ProcessBankingAll(open, "ST2")
        Assert.Empty(BankingDBLayer.GetOpenBanking())
        Dim closed As Banking = BankingDBLayer.GetBankingByID(CStr(runId))(0)
        Assert.Equal(open(0).BkgCloseNo, closed.BkgCloseNo)
        Assert.All(open.Cast(Of Banking), Sub(b) Assert.Equal(closed.BkgCloseNo, BankingDBLayer.GetBankingByID(CStr(b.ID))(0).BkgCloseNo))

        ' Reopening everything puts the payment's line back in its original run.
        BankingDBLayer.ReverseBankingAll(open)
        Assert.Equal(runId, BankingLines(pmt).Single().BankingID)
    End Sub
End Class
