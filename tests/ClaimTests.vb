Imports System.Linq
Imports Xunit
Imports AllDataObjects
Imports GPC.HIC.Interfaces
Imports GPC.HIC.Core

''' <summary>
''' The claiming jobs against the test database: bills batched into claims and unbatched, a claim
''' transmitted to the claiming-service stand-in, its payment report processed, patient claims,
''' health-fund point-of-sale claims and immunisation encounters as claim lines.
''' </summary>
<Collection("Database")>
Public Class ClaimTests

    ''' <summary>
    ''' Same fixture tie as BillingTests; the constructor keeps nothing.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>A bill of the given payer flag ("B" bulk bill, "D" DVA) awaiting its batch.</summary>
    Private Shared Function ClaimBill(ByVal kind As String, ByVal ParamArray charges() As Decimal) As Voucher
        ' Bills come from BillingTests.NewBill, so they share its appointment counter. Each bill
        ' gets service type "O", a servicing provider and AwaitingBatch status, and is saved with
        ' the same-visit check on.
        Dim v As Voucher = BillingTests.NewBill(charges)
        v.IndFamilyAgency = kind
        v.ServiceTypeCde = "O"
        v.ServicingProviderNum = "2426591X"
        v.VoucherStatus = VoucherStatus.AwaitingBatch
        VoucherDBLayer.Save(v, False)
        Return v
    End Function

    ''' <summary>The bills awaiting a batch, as the program lists them, of these IDs only.</summary>
    Private Shared Function AwaitingBatch(ByVal ParamArray bills() As Voucher) As ArrayList
        ' Filters the awaiting list to these bills, so that vouchers left by other tests are never
        ' batched into this test's claims.
        Dim ids = bills.Select(Function(b) b.ID).ToList()
        Return New ArrayList(VoucherDBLayer.GetAllAwaitingBatch().Cast(Of Voucher).Where(Function(v) ids.Contains(v.ID)).ToList())
    End Function

    <Fact>
    Public Sub BillsAreBatchedIntoClaimsOfTheirKindAndUnbatched()
        Dim bb = ClaimBill("B", 38.75D), dva = ClaimBill("D", 52.5D)
        Dim factory As New ClaimDBLayer

        ' With a third argument of 80, a bulk-bill and a veterans' bill still give two claims, one
        ' of each kind, BBC first. Passing Nothing runs the save outside any caller transaction.
        Dim claims = Claim.CreateClaim(AwaitingBatch(bb, dva), False, 80)
        For Each c As Claim In claims
            factory.SaveBatchClaim(c, Nothing)
        Next

        Assert.Equal(New EClaimTypes() {EClaimTypes.BBCClaim, EClaimTypes.DVAClaim}, claims.Select(Function(c) c.ClaimType).ToArray())
        Dim dvaClaim As Claim = ClaimDBLayer.GetByID(claims(1).ID.Value)
        Assert.Equal(EClaimTypes.DVAClaim, dvaClaim.ClaimType)
        Assert.Equal(52.5D, dvaClaim.ClaimChargeAmount)
        Assert.IsType(Of DVAVoucher)(dvaClaim.Vouchers(0))
        Dim bill As Voucher = VoucherDBLayer.GetByID(bb.ID.Value)
        Assert.Equal(claims(0).ID, bill.ClaimID)
        Assert.Equal(claims(0).PmsClaimId, bill.PmsClaimID)
        ' The claim's PMS ID is one capital letter, four digits and "@". Batching also gives the
        ' bill the claim's IDs, CanBeTransmitted status and voucher number "01".
        Assert.Matches("^[A-Z]\d{4}@$", bill.PmsClaimID)
        Assert.Equal(VoucherStatus.CanBeTransmitted, bill.VoucherStatus)
        Assert.Equal("01", bill.MedicareVoucherNum)
        Assert.Contains(ClaimDBLayer.GetAllBatched().Cast(Of Claim), Function(x) x.ID = claims(0).ID)

        ' Unbatching puts the bill back to Created, without a claim, and deletes the claim.
        factory.UnbatchClaimAndDelete(dvaClaim, Nothing)
        Assert.Null(ClaimDBLayer.GetByID(dvaClaim.ID.Value))
        bill = VoucherDBLayer.GetByID(dva.ID.Value)
        Assert.Null(bill.ClaimID)
        Assert.Equal(VoucherStatus.Created, bill.VoucherStatus)
        ClaimDBLayer.DeleteVoucher(bill, Nothing)
        Assert.Null(VoucherDBLayer.GetByID(dva.ID.Value))

        ' A single bill taken out of its claim.
        factory.SaveUnBatchVoucher(claims(0).Vouchers(0), Nothing)
        bill = VoucherDBLayer.GetByID(bb.ID.Value)
        Assert.Null(bill.ClaimID)
        Assert.Equal("", bill.PmsClaimID)
        Assert.Equal(VoucherStatus.Created, bill.VoucherStatus)
    End Sub

    <Fact>
    Public Sub ABatchRolledBackInTheFactorysTransactionLeavesTheBillAwaiting()
        Dim bill = ClaimBill("D", 30D)
        Dim factory As New ClaimDBLayer
        Dim c As Claim = Claim.CreateClaim(AwaitingBatch(bill), False, 80)(0)
        ' The batch is saved inside the factory's own transaction. After the rollback no claim row
        ' exists and the bill is still awaiting, although c.ID was set in memory.
        Dim tx As Object = factory.StartTransaction()
        factory.SaveBatchClaim(c, tx)
        factory.Rollback(tx)
        Assert.Null(ClaimDBLayer.GetByID(c.ID.Value))
        Assert.Equal(VoucherStatus.AwaitingBatch, VoucherDBLayer.GetByID(bill.ID.Value).VoucherStatus)

        ' A fresh claim is built from the awaiting list rather than reusing the rolled-back one
        ' with its stale ID. Committing links the bill to it.
        c = Claim.CreateClaim(AwaitingBatch(bill), False, 80)(0)
        tx = factory.StartTransaction()
        factory.SaveBatchClaim(c, tx)
        factory.Commit(tx)
        Assert.Equal(c.ID, VoucherDBLayer.GetByID(bill.ID.Value).ClaimID)
    End Sub

    <Fact>
    Public Sub ClaimsAreTransmittedFromThePracticeOfTheirDoctor()
        ' Fixed practice and staff IDs: practice 9161 has a minor ID and PKI email, 9162 has
        ' neither. The bills' doctors are assigned to match.
        ExecuteSql("insert into PRACTICE (PRACTICE_ID, PRACTICE_MINOR_ID, PRACTICE_PKI_EMAIL) values (9161, 'MNR161', 'pki@practice.example')")
        ExecuteSql("insert into PRACTICE (PRACTICE_ID) values (9162)")
        ExecuteSql("insert into STAFF (STAFF_ID, STAFF_PRACTICE_ID) values (916100, 9161)")
        ExecuteSql("insert into STAFF (STAFF_ID, STAFF_PRACTICE_ID) values (916200, 9162)")
        Dim bb = ClaimBill("B", 38.75D), dva = ClaimBill("D", 52.5D), other = ClaimBill("B", 20D)
        For Each b As Voucher In {bb, dva, other}
            b.DoctorID = If(b Is other, 916200, 916100)
            ' True skips the same-visit check, since these bills are already stored and only their
            ' doctor changes.
            VoucherDBLayer.Save(b, True)
        Next
        Dim factory As New ClaimDBLayer
        ' With a third argument of 1, the two bulk-bill bills do not share a claim. claims(0)
        ' holds bb, claims(1) the veterans' bill and claims(2) the other doctor's bill.
        Dim claims = Claim.CreateClaim(AwaitingBatch(bb, dva, other), False, 1)
        For Each c As Claim In claims
            factory.SaveBatchClaim(c, Nothing)
        Next
        Dim locations As New GPCLocationProvider

        ' An acknowledged send marks the claim Transmitted with today's date, marks its bill
        ' Transmitted and lists the claim among the outstanding claims.
        Assert.Equal(ESendClaimResult.Acknowledged, ClaimManager.SendClaim(claims(0), factory, locations))
        Dim sent As Claim = ClaimDBLayer.GetByID(claims(0).ID.Value)
        Assert.Equal(EClaimStatus.Transmitted, sent.ClaimStatus)
        Assert.Equal(Date.Today, sent.DateOfTransmission.Value)
        Assert.Equal(VoucherStatus.Transmitted, VoucherDBLayer.GetByID(bb.ID.Value).VoucherStatus)
        Assert.Contains(ClaimDBLayer.GetAllOutstandingClaims().Cast(Of Claim), Function(x) x.ID = sent.ID)
        Dim pms As String = sent.PmsClaimId
        ' Three log rows are expected for one send. The "Transmitted" row's message is the claim's
        ' transaction ID.
        Assert.Equal(3, CInt(ExecuteScalar("select count(*) from CLAIM_TRANSMISSION_LOG where CTL_PMS_CLAIM_ID = '" & pms & "'")))
        Assert.Equal(claims(0).TransactionId, ExecuteScalar("select CTL_MESSAGE from CLAIM_TRANSMISSION_LOG where CTL_RESULT = 'Transmitted' and CTL_PMS_CLAIM_ID = '" & pms & "'"))

        ' A veterans' claim is sent with its content stored first, from the doctor's location.
        Assert.Equal(ESendClaimResult.Acknowledged, ClaimManager.SendClaim(claims(1), factory, locations))
        ' The stored content starts with the practice's minor ID, its PKI email, the claim's PMS
        ' ID and "DVA", joined by "|".
        Assert.StartsWith("MNR161|pki@practice.example|" & claims(1).PmsClaimId & "|DVA|", ClaimDBLayer.GetByID(claims(1).ID.Value).StoredContent)
        Assert.Equal(VoucherStatus.Transmitted, VoucherDBLayer.GetByID(dva.ID.Value).VoucherStatus)

        ' A doctor whose practice has no location ID: the service refuses the claim.
        Assert.Equal(ESendClaimResult.Rejected, ClaimManager.SendClaim(claims(2), factory, locations))
        Assert.Equal(EClaimStatus.UnacceptableError, ClaimDBLayer.GetByID(claims(2).ID.Value).ClaimStatus)
    End Sub

    <Fact>
    Public Sub PaymentReportPaysTheBillsOfItsClaimAndExplainsTheLines()
        Dim bill = ClaimBill("B", 50D, 30D)
        Dim factory As New ClaimDBLayer
        Dim c As Claim = Claim.CreateClaim(AwaitingBatch(bill), False, 80)(0)
        factory.SaveBatchClaim(c, Nothing)
        ' The explanation code is stored so that the claim's text can show its description beside
        ' the line.
        ExecuteSql("insert into HEXPLANATION_CODE (HEXPL_CODE, HEXPL_DESC) values ('Z7', 'Fee exceeds schedule fee')")

        ' The report as the engine fetches it: the claim settled, a benefit for each line.
        c = ClaimDBLayer.GetByID(c.ID.Value)
        ' The benefits add up to the 75 paid: 45 on the 50 line, with code Z7, and 30 on the 30
        ' line.
        c.ClaimStatus = EClaimStatus.Settled
        c.ClaimBenefitPaid = 75D
        c.PaymentRunDate = Date.Today
        c.PaymentRunNum = "R0042"
        c.PaymentFetched = True
        Dim lines = CType(c.Vouchers(0), Voucher).ServicesList
        lines(0).ReportFetched = True : lines(0).ServiceBenefitAmount = 45D : lines(0).ServiceExplanationCode = "Z7"
        lines(1).ReportFetched = True : lines(1).ServiceBenefitAmount = 30D

        factory.SaveFetchedClaim(c, Nothing)

        Dim back As Voucher = VoucherDBLayer.GetByID(bill.ID.Value)
        ' After the fetched claim is saved, the bill is "H" and the claim's payments to it add up
        ' to 75.
        Assert.Equal("H", back.Paid)
        Assert.Equal(75D, PaymentDBLayer.getPaymentsByBillID(bill.ID.Value).Cast(Of Payment).Sum(Function(p) p.PaymentAmount))
        Dim reread As Claim = ClaimDBLayer.GetByID(c.ID.Value)
        Assert.Equal(75D, reread.ClaimBenefitPaid)
        Assert.Contains("Payment Run Num: R0042", reread.GetText())
        ' "100" is the item code NewBill gave the first line ("10" followed by index 0), followed
        ' by the code and its stored description.
        Assert.Contains("100: Z7 Fee exceeds schedule fee", reread.GetText())
        Assert.Equal(c.ID, ClaimDBLayer.GetByPaymentRunDateHeaderOnly("R0042", Date.Today, "2426591X").Cast(Of Claim).Single().ID)
        ' DataTable.Select filters the report rows in memory, here to this claim's row.
        Dim paid As DataRow = ClaimDBLayer.GetClaimsByPaymentDate(Date.Today, Date.Today).Select("CLAIM_ID = " & c.ID.Value).Single()
        Assert.Equal("R0042", paid("CLAIM_PAYMENT_RUN_NUM"))
        Assert.Equal(c.ID, ClaimDBLayer.Search(EClaimTypes.BBCClaim, EClaimTypes.DVAClaim, Nothing, "", "Billtest", c.PmsClaimId).Cast(Of Claim).Single().ID)

        ' Accepting the exception accepts the claim and its bill.
        ClaimDBLayer.AcceptException(reread, Nothing)
        Assert.Equal(EClaimStatus.Accepted, New ClaimDBLayer().GetClaimByID(c.ID.Value, Nothing).ClaimStatus)
        Assert.Equal(VoucherStatus.Accepted, VoucherDBLayer.GetByID(bill.ID.Value).VoucherStatus)
    End Sub

    <Fact>
    Public Sub ImmunisationEncountersAreBatchedAsClaimLinesAndUnbatched()
        Dim enc As New ACIREncounter
        enc.PatientFamilyName = "Acirtest"
        enc.DateOfImmunisation = New Date(2026, 3, 2)
        enc.VoucherStatus = VoucherStatus.Created
        Dim ep1 As New ACIREpisode, ep2 As New ACIREpisode
        ep1.VaccineCode = "INFRIX" : ep1.VaccineDose = 1
        ep2.VaccineCode = "PREVNR" : ep2.VaccineDose = 2 : ep2.VaccineBatch = "B77"
        enc.Episodes.Add(ep1)
        enc.Episodes.Add(ep2)
        Dim factory As New ClaimDBLayer
        ' GetACIRClaimID gives a PMS ID of one capital letter, six digits and "+". That is a
        ' different form from bulk-bill claims.
        Dim claim As Claim = factory.CreateACIRClaim()
        claim.ClaimType = EClaimTypes.BBACIRClaim
        claim.ClaimStatus = EClaimStatus.CanBeTransmitted
        claim.PmsClaimId = factory.GetACIRClaimID(Nothing)
        claim.ACIREncounters.Add(enc)

        factory.SaveBatchClaim(claim, Nothing)

        Assert.Matches("^[A-Z]\d{6}\+$", claim.PmsClaimId)
        Dim back As Claim = factory.GetACIRClaimByID(claim.ID.Value, Nothing)
        Assert.Equal(claim.PmsClaimId, back.PmsClaimId)
        Dim e As ACIREncounter = back.ACIREncounters(0)
        Assert.Equal(VoucherStatus.CanBeTransmitted, e.VoucherStatus)
        Assert.Equal(New String() {"INFRIX", "PREVNR"}, e.Episodes.Cast(Of ACIREpisode).Select(Function(x) x.VaccineCode).ToArray())
        ' Batching marks the encounter CanBeTransmitted and stores both episodes in order. The
        ' claim counts one encounter.
        Assert.Equal(1, ClaimDBLayer.GetACIREncounterCount(claim.ID.Value))

        ' A second save of the encounter writes its episodes again: the one dropped is gone.
        e.Episodes.RemoveAt(0)
        e.PatientFamilyName = "Acirtest-Two"
        ACIREncounterDBLayer.Save(e)
        Dim reread As ACIREncounter = ACIREncounterDBLayer.GetByID(e.ID.Value)
        Assert.Equal("ACIRTEST-TWO", reread.PatientFamilyName)
        Dim lines As New GPC.Application.Common.HList(Of ACIREncounter)
        ACIREncounterDBLayer.FillByClaimIDRecur(claim.ID.Value, lines)
        Assert.Equal("B77", CType(lines(0).Episodes(0), ACIREpisode).VaccineBatch)
        Assert.Equal(1, lines(0).Episodes.Count)

        ' Unbatching frees the encounter and deletes the claim.
        back = ClaimDBLayer.GetByID(claim.ID.Value)
        ' Unbatching clears the encounter's claim ID, returns it to Created and deletes the claim.
        factory.UnbatchClaimAndDelete(back, Nothing)
        Assert.Null(ClaimDBLayer.GetByID(claim.ID.Value))
        reread = ACIREncounterDBLayer.GetByID(e.ID.Value)
        Assert.Null(reread.AcirClaimID)
        Assert.Equal(VoucherStatus.Created, reread.VoucherStatus)
    End Sub

    <Fact>
    Public Sub ABenefitAboveTheChargeIsPaidThroughAnAdjustmentBill()
        ' Makes sure service 5 exists, inserting it only when absent. RDB$DATABASE is Firebird's
        ' one-row table, used here as the source row.
        ExecuteSql("insert into SERVICE_DETAIL (SERVICE_ID, SERVICE_CODE, SERVICE_H_BILL_DESC) select 5, 'HICADJ', 'HIC ADJ' from RDB$DATABASE where not exists (select 1 from SERVICE_DETAIL where SERVICE_ID = 5)")
        Dim bill = ClaimBill("B", 50D)
        Dim factory As New ClaimDBLayer
        Dim c As Claim = Claim.CreateClaim(AwaitingBatch(bill), False, 80)(0)
        factory.SaveBatchClaim(c, Nothing)
        c = ClaimDBLayer.GetByID(c.ID.Value)
        c.ClaimStatus = EClaimStatus.Paid
        c.ClaimBenefitPaid = 55D
        c.PaymentRunDate = Date.Today
        c.PaymentFetched = True
        Dim line As VoucherService = CType(c.Vouchers(0), Voucher).ServicesList(0)
        line.ReportFetched = True
        ' A benefit of 55 on a 50 charge: the bill is paid 50 and marked Paid, and an adjustment
        ' bill of the claim carries the remaining 5. That adjustment bill points back to the
        ' original and is paid 5.
        line.ServiceBenefitAmount = 55D

        factory.SaveFetchedClaim(c, Nothing)

        ' The line is paid its charge; the 5.00 over it goes to an adjustment bill of the claim.
        Dim adj As Voucher = ClaimDBLayer.GetByID(c.ID.Value).Vouchers.Cast(Of Voucher).Single(Function(v) v.IsAdj)
        Assert.Equal(5D, adj.BillTotal)
        Assert.Equal(bill.ID, adj.Originalbillid)
        Assert.Equal(5D, PaymentDBLayer.getPaymentsByBillID(adj.ID.Value).Cast(Of Payment).Sum(Function(p) p.PaymentAmount))
        Assert.Equal(50D, PaymentDBLayer.getPaymentsByBillID(bill.ID.Value).Cast(Of Payment).Sum(Function(p) p.PaymentAmount))
        Assert.Equal(VoucherStatus.Paid, VoucherDBLayer.GetByID(bill.ID.Value).VoucherStatus)
    End Sub

    ''' <summary>An immunisation claim saved with one encounter of one vaccine for each vaccine given.</summary>
    Private Shared Function AcirClaim(ByVal ParamArray vaccines() As String) As Claim
        ' Each vaccine gets its own encounter with one episode, so "MMR", "VARIX" makes two
        ' encounters in one claim.
        Dim factory As New ClaimDBLayer
        Dim c As Claim = factory.CreateACIRClaim()
        c.ClaimType = EClaimTypes.BBACIRClaim
        c.ClaimStatus = EClaimStatus.CanBeTransmitted
        For Each vaccine As String In vaccines
            Dim enc As New ACIREncounter
            enc.VoucherStatus = VoucherStatus.Created
            Dim ep As New ACIREpisode
            ep.VaccineCode = vaccine
            enc.Episodes.Add(ep)
            c.ACIREncounters.Add(enc)
        Next
        factory.SaveBatchClaim(c, Nothing)
        Return c
    End Function

    <Fact>
    Public Sub DeletingAClaimDeletesItsOwnLinesOnly()
        Dim gone = AcirClaim("MMR"), kept = AcirClaim("VARIX")

        ' Deleting one claim removes its encounter, while another claim's encounter and episode
        ' remain.
        ClaimDBLayer.DeleteClaim(gone, Nothing)

        Assert.Null(ClaimDBLayer.GetByID(gone.ID.Value))
        Assert.Null(ACIREncounterDBLayer.GetByID(CType(gone.ACIREncounters(0), ACIREncounter).ID.Value))
        Dim e As ACIREncounter = ClaimDBLayer.GetByID(kept.ID.Value).ACIREncounters(0)
        Assert.Equal("VARIX", CType(e.Episodes(0), ACIREpisode).VaccineCode)
    End Sub

    ''' <summary>Makes an edit of an encounter and cancels it, as a form does.</summary>
    Private Shared Sub CancelledEdit(ByVal e As ACIREncounter)
        ' IEditableObject style: CancelEdit restores the values held at BeginEdit. The assertions
        ' that follow require that a status set by marking the claim is not undone by it.
        e.BeginEdit()
        e.PatientFamilyName = "Typo"
        e.CancelEdit()
    End Sub

    <Fact>
    Public Sub AnImmunisationClaimMarkedForTransmissionKeepsItsEncountersAsStored()
        Dim factory As New ClaimDBLayer
        Dim sent As Claim = factory.GetACIRClaimByID(AcirClaim("MMR", "VARIX").ID.Value, Nothing)
        Dim kept As ACIREncounter = sent.ACIREncounters(0), gone As ACIREncounter = sent.ACIREncounters(1)

        ' Another machine deletes the second encounter: marking the claim fails and is rolled back,
        ' the first encounter reads as stored again, and the claim can be unbatched.
        ExecuteSql("delete from ACIR_ENCOUNTER where ACIR_EN_ID = " & gone.ID.Value)
        Assert.ThrowsAny(Of Exception)(Sub() factory.SetTransmitting(sent, Nothing))
        Assert.Equal(VoucherStatus.CanBeTransmitted, kept.VoucherStatus)
        Assert.ThrowsAny(Of Exception)(Sub() factory.SetTransmitted(sent, Nothing))
        Assert.Equal(EClaimStatus.CanBeTransmitted, sent.ClaimStatus)
        Assert.Equal(VoucherStatus.CanBeTransmitted, ACIREncounterDBLayer.GetByID(kept.ID.Value).VoucherStatus)
        Assert.Equal(VoucherStatus.CanBeTransmitted, kept.VoucherStatus)
        ' The missing encounter is taken out of the list, so unbatching touches only the stored
        ' one, which returns to Created.
        sent.ACIREncounters.Remove(gone)
        factory.UnbatchClaimAndDelete(sent, Nothing)
        Assert.Equal(VoucherStatus.Created, ACIREncounterDBLayer.GetByID(kept.ID.Value).VoucherStatus)

        ' Each marking holds through a later edit that is cancelled; one that fails leaves the
        ' encounter as stored.
        sent = factory.GetACIRClaimByID(AcirClaim("HBVAX", "INFRIX").ID.Value, Nothing)
        kept = sent.ACIREncounters(0)
        ' Transmitting and then failed returns the encounter to CanBeTransmitted, and a cancelled
        ' edit keeps that status.
        factory.SetTransmitting(sent, Nothing)
        factory.SetTransmittingFailed(sent, Nothing)
        CancelledEdit(kept)
        Assert.Equal(VoucherStatus.CanBeTransmitted, kept.VoucherStatus)
        factory.SetTransmitting(sent, Nothing)
        ' When the second row is gone, the failed marking throws. The first encounter stays
        ' Transmitting in the table and in memory.
        ExecuteSql("delete from ACIR_ENCOUNTER where ACIR_EN_ID = " & CType(sent.ACIREncounters(1), ACIREncounter).ID.Value)
        Assert.ThrowsAny(Of Exception)(Sub() factory.SetTransmittingFailed(sent, Nothing))
        Assert.Equal(VoucherStatus.Transmitting, ACIREncounterDBLayer.GetByID(kept.ID.Value).VoucherStatus)
        Assert.Equal(VoucherStatus.Transmitting, kept.VoucherStatus)

        sent = factory.GetACIRClaimByID(AcirClaim("PREVNR").ID.Value, Nothing)
        ' A Transmitted mark also survives a cancelled edit, in memory and in the table.
        factory.SetTransmitted(sent, Nothing)
        kept = sent.ACIREncounters(0)
        CancelledEdit(kept)
        Assert.Equal(VoucherStatus.Transmitted, kept.VoucherStatus)
        Assert.Equal(VoucherStatus.Transmitted, ACIREncounterDBLayer.GetByID(kept.ID.Value).VoucherStatus)
    End Sub

    <Fact>
    Public Sub AFetchedImmunisationClaimWithABenefitPaidIsSaved()
        ' Its lines are encounters, so it has no bills to pay the benefit to.
        Dim c As Claim = ClaimDBLayer.GetByID(AcirClaim("HBVAX").ID.Value)
        c.ClaimStatus = EClaimStatus.Paid
        c.ClaimBenefitPaid = 12.5D
        c.PaymentRunDate = Date.Today

        ' Call invokes the method on a new factory that is not kept. The benefit is stored and the
        ' encounter is unchanged.
        Call New ClaimDBLayer().SaveFetchedClaim(c, Nothing)

        Dim back As Claim = ClaimDBLayer.GetByID(c.ID.Value)
        Assert.Equal(12.5D, back.ClaimBenefitPaid)
        Assert.Equal("HBVAX", CType(CType(back.ACIREncounters(0), ACIREncounter).Episodes(0), ACIREpisode).VaccineCode)
    End Sub

    <Fact>
    Public Sub HealthFundClaimIsRecordedWithItsDetailsAndPayments()
        Dim hc As New HicapClaim
        hc.RRN = "RRN0001942"
        hc.TerminalNumber = "T100"
        hc.HealthFund = "Fund A"
        hc.TransactionDate = New Date(2026, 12, 1)
        hc.TotalClaim = 120D
        hc.TotalBenefit = 80.5D
        hc.ResponseCode = "00"
        Dim d As New HicapClaimDetail
        d.ItemNum = "500"
        d.PatientID = "01"
        d.ClaimAmount = 120D
        d.BenefitAmount = 80.5D
        hc.ClaimDetails.Add(d)
        Dim bill As Voucher = BillingTests.NewBill(120D)
        VoucherDBLayer.Save(bill, False)
        ' The bill is reloaded so that its lines carry IDs, and ToPayMedicareReport gives the fund
        ' benefit to be paid on it.
        bill = VoucherDBLayer.GetByID(bill.ID.Value)
        bill.ToPayMedicareReport = 80.5D
        hc.Vouchers.Add(bill)

        ' Saving a successful fund claim stores it and its detail line, with the fund name
        ' upper-cased. It pays 80.5 against the bill, and that payment row holds the fund claim's
        ' ID.
        HicapClaimDBLayer.SaveHicapClaimSucess(hc)

        Dim back As HicapClaim = HicapClaimDBLayer.GetByID(hc.ID.Value)
        Assert.Equal("RRN0001942", back.RRN)
        Assert.Equal("FUND A", back.HealthFund)
        Assert.Equal(80.5D, back.TotalBenefit)
        Dim line As HicapClaimDetail = HicapClaimDetailDBLayer.GetByID(d.ID.Value)
        Assert.Equal(hc.ID, line.ClaimID)
        Assert.Equal(80.5D, line.BenefitAmount)
        ' The fund's benefit is paid against the bill, as a payment of the claim.
        Assert.Equal(80.5D, PaymentDBLayer.getPaymentsByBillID(bill.ID.Value)(0).PaymentAmount)
        Assert.Equal(hc.ID.Value, ExecuteScalar("select HICAP_CLAIM_ID from PAYMENT where BILL_ID = " & bill.ID.Value))

        ' A plain Save updates the reloaded claim's response code.
        back.ResponseCode = "08"
        HicapClaimDBLayer.Save(back)
        Assert.Equal("08", HicapClaimDBLayer.GetByID(hc.ID.Value).ResponseCode)
    End Sub

    <Fact>
    Public Sub PatientClaimIsStoredWithItsBillAndLinesWhenTransmitted()
        Dim bill As Voucher = BillingTests.NewBill(60D)
        VoucherDBLayer.Save(bill, False)
        Dim pc As New PatientClaim
        pc.ClaimType = EClaimTypes.GeneralHospital
        pc.ClaimStatus = EClaimStatus.CanBeTransmitted
        pc.PatientFamilyName = "Pctest"
        Dim pv As New PatientVoucher
        ' The patient voucher takes the stored bill's ID, so the claim is linked to that bill.
        pv.ID = bill.ID
        Dim line As New PatientVoucherService
        line.ItemNum = "23"
        line.ChargeAmount = 60D
        pv.ServicesList.Add(line)
        pc.VouchersList.Add(pv)

        ' As the claim engine does it: in a transaction of the factory's.
        Dim factory As New SSDDB
        Dim tx As Object = factory.StartTransaction()
        ' Marking the claim transmitted is expected to store it with its lines and link the bill,
        ' inside a transaction of the SSDDB factory that is then committed.
        factory.SetTransmitted(pc, tx)
        factory.Commit(tx)

        ' The status is stored as the integer value of the enum.
        Assert.Equal(CInt(EClaimStatus.Transmitted), ExecuteScalar("select PC_CLAIM_STATUS from PATIENT_CLAIM where PC_ID = " & pc.ID.Value))
        Assert.Equal(pc.ID, VoucherDBLayer.GetByID(bill.ID.Value).PatientClaimID)
        Assert.Equal(60D, ExecuteScalar("select PCS_CHARGE_AMOUNT from PATIENT_CLAIM_SERVICE where PCS_VOUCHER_ID = " & bill.ID.Value))
    End Sub

    <Fact>
    Public Sub PatientCheckFindsAWrongMedicareCheckDigitAndVeteranFileNumber()
        Dim p As New PatientDetails
        p.medicare = "2123456701"
        p.DVANo = "NX123456"
        ' An empty string means no problems were found for a bulk-bill check. The second set of
        ' numbers triggers both the Medicare number message and the veteran file number error in
        ' the DVA check.
        Assert.Equal("", New HICPatientCheck(p).checkPatient(CheckType.BB))
        p.medicare = "2123456711"
        p.DVANo = "ZX123456"
        Dim msg As String = New HICPatientCheck(p).checkPatient(CheckType.DVA)
        Assert.Contains("Medicare number is not valid", msg)
        Assert.Contains(HICPatientCheck.ERR_DVA_VTFILENO_STATECDE, msg)
    End Sub

End Class
