Imports System.Collections
Imports GPC.HIC.Interfaces
Imports GPC.HIC.Core
Imports Xunit

' The claim engine's batching (ClaimManager.CreateClaim) and the claim-code conversions
' (HICConverter). The engine is driven through its own interfaces: the vouchers, the claims the
' factory makes and the factory are small test classes here that hold what the engine sets and
' record which claims it asks the factory for. Sending is tested through ClaimDBLayer (ClaimTests).
Public Class GPCTests

#Region " Test classes "

    ''' <summary>
    ''' Holds the fields the claim engine reads from a voucher (service type, providers, hospital
    ''' flag, total) and the ones it writes back (claim number, voucher number, status), so each
    ''' test can inspect a voucher after batching.
    ''' </summary>
    Private Class TestVoucher
        Implements IVoucher
        ''' <summary>
        ''' Backs BillTotal, which has no setter, so the amount a voucher is built with is exactly
        ''' what TestClaim.UpdateTotal later adds up.
        ''' </summary>
        Private _Total As Decimal
        ''' <summary>
        ''' hospital defaults to False; a True flag gives the voucher its own key suffix and puts
        ''' its claim on the hospital number sequence, as the first test shows.
        ''' </summary>
        Public Sub New(ByVal serviceType As String, ByVal servicing As String, ByVal payee As String, ByVal total As Decimal, Optional ByVal hospital As Boolean = False)
            ServiceTypeCde = serviceType
            ServicingProviderNum = servicing
            PayeeProviderNum = payee
            _Total = total
            HospitalInd = hospital
        End Sub
        Public ReadOnly Property BillTotal As Decimal Implements IVoucher.BillTotal
            Get
                Return _Total
            End Get
        End Property
        Public Property ClaimID As Integer? Implements IVoucher.ClaimID
        Public Property DateOfTransmission As Date? Implements IVoucher.DateOfTransmission
        Public Property HospitalInd As Boolean Implements IVoucher.HospitalInd
        Public Property MedicareVoucherNum As String Implements IVoucher.MedicareVoucherNum
        Public Property PayeeProviderNum As String Implements IVoucher.PayeeProviderNum
        Public Property PmsClaimID As String Implements IVoucher.PmsClaimID
        Public Property ServiceTypeCde As String Implements IVoucher.ServiceTypeCde
        Public Property ServicingProviderNum As String Implements IVoucher.ServicingProviderNum
        Public Property VoucherStatus As VoucherStatus Implements IVoucher.VoucherStatus
    End Class

    ''' <summary>
    ''' Adds nothing but the IBBVoucher interface; the tests show that this interface alone makes
    ''' the engine ask the factory for CreateBBClaim and put "BB" into the voucher's key.
    ''' </summary>
    Private Class BBVoucher
        Inherits TestVoucher
        Implements IBBVoucher
        Public Sub New(ByVal serviceType As String, ByVal servicing As String, ByVal payee As String, ByVal total As Decimal, Optional ByVal hospital As Boolean = False)
            MyBase.New(serviceType, servicing, payee, total, hospital)
        End Sub
    End Class

    ''' <summary>
    ''' Like BBVoucher but takes no hospital flag, so its HospitalInd is always False; the engine
    ''' gives it a CreateDVAClaim claim and a "DVA" key.
    ''' </summary>
    Private Class DVAVoucher
        Inherits TestVoucher
        Implements IDVAVoucher
        Public Sub New(ByVal serviceType As String, ByVal servicing As String, ByVal payee As String, ByVal total As Decimal)
            MyBase.New(serviceType, servicing, payee, total)
        End Sub
    End Class

    ''' <summary>
    ''' One class answers both CreateBBClaim and CreateDVAClaim, so the factory returns the same
    ''' type for either kind; every property is plain storage that the engine fills.
    ''' </summary>
    Private Class TestClaim
        Implements IBBClaim, IDVAClaim
        ''' <summary>
        ''' The engine appends vouchers here in batch order; the tests compare its contents against
        ''' the voucher objects by reference.
        ''' </summary>
        Private ReadOnly _Vouchers As New ArrayList
        Private ReadOnly _Encounters As New ArrayList
        ''' <summary>
        ''' Created with the claim, so TransmissionResult never returns Nothing.
        ''' </summary>
        Private ReadOnly _Result As New AllDataObjects.TransmissionResult
        Public Property ClaimType As EClaimTypes Implements IClaimBase.ClaimType
        Public ReadOnly Property ACIREncounters As IList Implements IACIRClaim.ACIREncounters
            Get
                Return _Encounters
            End Get
        End Property
        Public ReadOnly Property Vouchers As IList Implements IClaim.Vouchers
            Get
                Return _Vouchers
            End Get
        End Property
        Public ReadOnly Property TransmissionResult As ITransmissionResult Implements IClaim.TransmissionResult
            Get
                Return _Result
            End Get
        End Property
        ''' <summary>
        ''' Recomputes the charge from zero rather than adding to the old value, so calling it twice
        ''' gives the same total: vouchers of 38.75 and 73.95 give 112.70, the amount the first test
        ''' expects.
        ''' </summary>
        Public Sub UpdateTotal() Implements IClaim.UpdateTotal
            ClaimChargeAmount = 0
            ' Each entry is cast to IVoucher, so anything else placed in the list would throw
            ' InvalidCastException here.
            For Each v As IVoucher In _Vouchers
                ClaimChargeAmount += v.BillTotal
            Next
        End Sub
        Public Property ClaimCertifiedDate As Date? Implements IDVAClaim.ClaimCertifiedDate
        Public Property ClaimCertifiedInd As Boolean Implements IDVAClaim.ClaimCertifiedInd
        Public Property ClaimMessage As String Implements IClaim.ClaimMessage
        Public Property AuthorisationDate As System.Nullable(Of Date) Implements IClaim.AuthorisationDate
        Public Property BankAccountName As String Implements IClaim.BankAccountName
        Public Property BankAccountNum As String Implements IClaim.BankAccountNum
        Public Property BSBCode As String Implements IClaim.BSBCode
        Public Property ClaimBenefitPaid As Decimal Implements IClaim.ClaimBenefitPaid
        Public Property ClaimChargeAmount As Decimal Implements IClaim.ClaimChargeAmount
        Public Property ClaimDate As System.Nullable(Of Date) Implements IClaim.ClaimDate
        Public Property ClaimErrorCode As String Implements IClaim.ClaimErrorCode
        Public Property ClaimStatus As EClaimStatus Implements IClaim.ClaimStatus
        Public Property CreatedTimestamp As System.Nullable(Of Date) Implements IClaim.CreatedTimestamp
        Public Property DateOfTransmission As System.Nullable(Of Date) Implements IClaim.DateOfTransmission
        Public Property DepositAmount As Decimal Implements IClaim.DepositAmount
        Public Property ID As System.Nullable(Of Integer) Implements IClaim.ID
        Public Property ImmunisingProviderHPII As String Implements IClaim.ImmunisingProviderHPII
        Public Property ImmunisingProviderHPIO As String Implements IClaim.ImmunisingProviderHPIO
        Public Property ImmunisingProviderNum As String Implements IClaim.ImmunisingProviderNum
        Public Property InformationProviderHPII As String Implements IClaim.InformationProviderHPII
        Public Property InformationProviderHPIO As String Implements IClaim.InformationProviderHPIO
        Public Property InformationProviderNum As String Implements IClaim.InformationProviderNum
        Public Property LastUpdatedByCode As String Implements IClaim.LastUpdatedByCode
        Public Property LastUpdatedTimestamp As System.Nullable(Of Date) Implements IClaim.LastUpdatedTimestamp
        Public Property Overseas As Boolean Implements IClaim.Overseas
        Public Property PayeeProviderNum As String Implements IClaim.PayeeProviderNum
        Public Property PaymentRunDate As System.Nullable(Of Date) Implements IClaim.PaymentRunDate
        Public Property PaymentRunNum As String Implements IClaim.PaymentRunNum
        Public Property PmsClaimId As String Implements IClaim.PmsClaimId
        Public Property RptClaimChargeAmount As Decimal Implements IClaim.RptClaimChargeAmount
        Public Property ServiceTypeCde As String Implements IClaim.ServiceTypeCde
        Public Property ServiceTypeCdeEnum As EServiceTypeCde Implements IClaim.ServiceTypeCdeEnum
        Public Property ServicingProviderNum As String Implements IClaim.ServicingProviderNum
        Public Property StoredContent As String Implements IClaim.StoredContent
        Public Property TimeOfTransmission As System.Nullable(Of Date) Implements IClaim.TimeOfTransmission
        Public Property TransactionId As String Implements IClaim.TransactionId
        Public Property TransmissionId As String Implements IClaim.TransmissionId
    End Class

    ''' <summary>
    ''' Records, in Calls, the name of each claim-creating call in the order made, and numbers
    ''' claims from two independent counters; every other member throws NotSupportedException, so a
    ''' test passes only if CreateClaim never touches transactions, saving or lookups.
    ''' </summary>
    Private Class TestFactory
        Implements ClaimFactory
        Public Calls As New List(Of String)
        ''' <summary>
        ''' Both counters start at zero in each new factory, which is why a fresh TestFactory
        ''' numbers its first claim 0001 again.
        ''' </summary>
        Private _bb As Integer
        Private _hospital As Integer
        Public Function CreateBBClaim() As IBBClaim Implements ClaimFactory.CreateBBClaim
            Calls.Add("CreateBBClaim")
            Return New TestClaim
        End Function
        Public Function CreateDVAClaim() As IDVAClaim Implements ClaimFactory.CreateDVAClaim
            Calls.Add("CreateDVAClaim")
            Return New TestClaim
        End Function
        ''' <summary>
        ''' Increments before formatting, so the first call returns "A0001@" and the fourth
        ''' "A0004@"; "0000" is only a minimum width, so the 10000th call would give five digits.
        ''' </summary>
        Public Function GetDVAClaimID(ByRef obj As Object) As String Implements ClaimFactory.GetDVAClaimID
            _bb += 1
            Return "A" & _bb.ToString("0000") & "@"
        End Function
        ''' <summary>
        ''' Kept apart from _bb, so hospital numbers run "#0001@", "#0002@" however many ordinary
        ''' numbers have been drawn.
        ''' </summary>
        Public Function GetDVAHospitalClaimID(ByRef obj As Object) As String Implements ClaimFactory.GetDVAHospitalClaimID
            _hospital += 1
            Return "#" & _hospital.ToString("0000") & "@"
        End Function
        ''' <summary>
        ''' From here on each member throws; reaching any of them from CreateClaim fails the test
        ''' with NotSupportedException rather than with an assertion.
        ''' </summary>
        Public Sub SetTransmitting(ByVal bc As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmitting
            Throw New NotSupportedException()
        End Sub
        Public Sub SetTransmitted(ByVal bc As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmitted
            Throw New NotSupportedException()
        End Sub
        Public Sub SetTransmittingFailed(ByVal bc As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmittingFailed
            Throw New NotSupportedException()
        End Sub
        Public Sub SetUnacceptableError(ByVal cl As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetUnacceptableError
            Throw New NotSupportedException()
        End Sub
        Public Sub LogTransmission(ByVal claimId As String, ByVal dateOfTrans As Date, ByVal timeOfTran As Date, ByVal result As String, ByVal Message As String, ByRef id As Integer) Implements ClaimFactory.LogTransmission
            Throw New NotSupportedException()
        End Sub
        Public Function CreateACIRClaim() As IACIRClaim Implements ClaimFactory.CreateACIRClaim
            Throw New NotSupportedException()
        End Function
        Public Function CreateDVAAlliedClaim() As IDVAAlliedClaim Implements ClaimFactory.CreateDVAAlliedClaim
            Throw New NotSupportedException()
        End Function
        Public Function GetClaimByID(ByVal id As Integer, ByRef obj As Object) As IClaim Implements ClaimFactory.GetClaimByID
            Throw New NotSupportedException()
        End Function
        Public Function GetACIRClaimByID(ByVal id As Integer, ByRef obj As Object) As IACIRClaim Implements ClaimFactory.GetACIRClaimByID
            Throw New NotSupportedException()
        End Function
        Public Function StartTransaction() As Object Implements ClaimFactory.StartTransaction
            Throw New NotSupportedException()
        End Function
        Public Sub Commit(ByVal obj As Object) Implements ClaimFactory.Commit
            Throw New NotSupportedException()
        End Sub
        Public Sub Rollback(ByVal obj As Object) Implements ClaimFactory.Rollback
            Throw New NotSupportedException()
        End Sub
        Public Sub SaveBatchClaim(ByVal bclaim As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SaveBatchClaim
            Throw New NotSupportedException()
        End Sub
        Public Sub SaveUnBatchVoucher(ByVal v As IVoucher, ByRef obj As Object) Implements ClaimFactory.SaveUnBatchVoucher
            Throw New NotSupportedException()
        End Sub
        Public Sub SaveUnBatchACIREncounter(ByVal v As IACIREncounter, ByRef obj As Object) Implements ClaimFactory.SaveUnBatchACIREncounter
            Throw New NotSupportedException()
        End Sub
        Public Sub StoreContentSave(ByVal bclaim As IClaimBase, ByRef obj As Object) Implements ClaimFactory.StoreContentSave
            Throw New NotSupportedException()
        End Sub
        Public Sub StoreContentACIRSave(ByVal claim As IACIRClaim, ByRef obj As Object) Implements ClaimFactory.StoreContentACIRSave
            Throw New NotSupportedException()
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Reorders the arguments into CreateClaim's order; hash is passed ByRef so the grouping table
    ''' the engine builds comes back to the caller.
    ''' </summary>
    Private Shared Function Batch(ByVal vouchers As IList, ByVal factory As TestFactory, ByVal doNotGenClaimID As Boolean, ByVal maxBatch As Integer, ByRef hash As Object) As ArrayList
        Return ClaimManager.CreateClaim(vouchers, factory, hash, doNotGenClaimID, maxBatch)
    End Function

    <Fact>
    Public Sub CreateClaimGroupsVouchersByKeyUpToMaxBatchAndNumbersThem()
        ' v1, v2 and v3 share service type, servicing provider and an empty payee, so they share
        ' one key; their totals make v1 plus v2 equal 112.70.
        Dim v1 As New BBVoucher("O", "2426591X", "", 38.75D)
        Dim v2 As New BBVoucher("O", "2426591X", "", 73.95D)
        Dim v3 As New BBVoucher("O", "2426591X", "", 38.75D)
        ' Differs from v1 only in servicing provider, which is enough for a key and a claim of its
        ' own.
        Dim other As New BBVoucher("O", "0123456A", "", 20D)
        ' Same providers as v1 but a DVAVoucher, so its key becomes "ODVA2426591X" and the factory
        ' is asked for CreateDVAClaim.
        Dim dva As New DVAVoucher("O", "2426591X", "", 50D)
        Dim hosp As New BBVoucher("O", "2426591X", "", 40D, True)
        ' Only v2 is set awaiting batch, so the status checks can tell its change from v1's
        ' unchanged status.
        v2.VoucherStatus = VoucherStatus.AwaitingBatch
        ' The keys are interleaved: with maxBatch 2, v1 and v2 fill the first claim, so v3 opens a
        ' fourth claim that comes after the DVA claim dva opened earlier.
        Dim vouchers As New ArrayList From {v1, other, v2, dva, v3, hosp}
        Dim factory As New TestFactory
        Dim hash As Object = Nothing

        ' doNotGenClaimID False means each claim draws a number from the factory.
        Dim claims = Batch(vouchers, factory, False, 2, hash)

        ' v1 and v2 fill one claim, v3 starts a second; the other provider, the DVA voucher and
        ' the in-hospital voucher each get a claim of their own. Claims come in the order their
        ' first voucher came.
        Assert.Equal(5, claims.Count)
        Dim c1 As IClaim = claims(0), c2 As IClaim = claims(1), c3 As IClaim = claims(2), c4 As IClaim = claims(3), c5 As IClaim = claims(4)
        Assert.Equal(New Object() {v1, v2}, c1.Vouchers.Cast(Of Object).ToArray())
        Assert.Equal(New Object() {other}, c2.Vouchers.Cast(Of Object).ToArray())
        Assert.Equal(New Object() {dva}, c3.Vouchers.Cast(Of Object).ToArray())
        Assert.Equal(New Object() {v3}, c4.Vouchers.Cast(Of Object).ToArray())
        Assert.Equal(New Object() {hosp}, c5.Vouchers.Cast(Of Object).ToArray())

        Assert.Equal(EClaimTypes.BBCClaim, c1.ClaimType)
        Assert.Equal(EClaimTypes.DVAClaim, c3.ClaimType)
        ' Each claim is requested from the factory when its first voucher arrives: the fourth call
        ' is for v3's new claim, the fifth for hosp's.
        Assert.Equal(New String() {"CreateBBClaim", "CreateBBClaim", "CreateDVAClaim", "CreateBBClaim", "CreateBBClaim"}, factory.Calls.ToArray())
        For Each c As IClaim In claims
            Assert.Equal(EClaimStatus.CanBeTransmitted, c.ClaimStatus)
            Assert.Equal("O", c.ServiceTypeCde)
        Next
        ' The claim takes its provider from its vouchers: the second claim carries other's
        ' servicing provider.
        Assert.Equal("0123456A", c2.ServicingProviderNum)

        ' Numbers: the ordinary sequence for four claims, the hospital sequence for the fifth; each
        ' voucher carries its claim's number and its place in the claim.
        Assert.Equal(New String() {"A0001@", "A0002@", "A0003@", "A0004@", "#0001@"}, claims.Cast(Of IClaim).Select(Function(c) c.PmsClaimId).ToArray())
        ' BB and DVA claims both draw from GetDVAClaimID, which is why the DVA claim is "A0003@".
        ' The number goes onto every voucher of the claim, and MedicareVoucherNum is the voucher's
        ' 1-based place in it as two digits: v1 is 01, v2 is 02, and v3, first in the fourth
        ' claim, is 01 again.
        Assert.Equal("A0001@", v2.PmsClaimID)
        Assert.Equal("01", v1.MedicareVoucherNum)
        Assert.Equal("02", v2.MedicareVoucherNum)
        Assert.Equal("01", v3.MedicareVoucherNum)
        ' 38.75 + 73.95 = 112.70, the sum UpdateTotal gives for the first claim.
        Assert.Equal(112.7D, c1.ClaimChargeAmount)
        ' A voucher awaiting its batch can now go with the claim; a new one is left as it is.
        Assert.Equal(VoucherStatus.CanBeTransmitted, v2.VoucherStatus)
        Assert.Equal(VoucherStatus.Created, v1.VoucherStatus)

        ' The table has one entry per key, so four entries for five claims: v1, v2 and v3 share a
        ' key but fill two claims.
        Dim groups As Hashtable = hash
        Assert.Equal(4, groups.Count)
        ' The entry under the shared key holds two items, the same count as the claims that key
        ' produced.
        Assert.Equal(2, CType(groups(ClaimManager.GetVoucherKey(v1)), ArrayList).Count)
        ' These two keys show the parts in order: service type, "BB" or "DVA" for the voucher
        ' kind, the servicing provider, and "HOSPITAL" for an in-hospital voucher.
        Assert.Equal("OBB2426591XHOSPITAL", ClaimManager.GetVoucherKey(hosp))
        Assert.Equal("ODVA2426591X", ClaimManager.GetVoucherKey(dva))
    End Sub

    <Fact>
    Public Sub CreateClaimWithoutNumbersDrawsNoneAndSplitsAtMaxBatch()
        Dim vouchers As New ArrayList
        For i As Integer = 1 To 5
            ' Each voucher has a payee but no servicing provider; the engine accepts this and
            ' copies the payee to the claim.
            vouchers.Add(New BBVoucher("S", "", "2426591X", 10D))
        Next
        Dim factory As New TestFactory
        Dim hash As Object = Nothing

        ' doNotGenClaimID True draws no numbers, leaving PmsClaimId Nothing on the claim and its
        ' vouchers; maxBatch 80 lets all five share one claim.
        Dim claims = Batch(vouchers, factory, True, 80, hash)

        Assert.Equal(1, claims.Count)
        Dim c As IClaim = claims(0)
        Assert.Equal(5, c.Vouchers.Count)
        Assert.Null(c.PmsClaimId)
        Assert.Null(CType(vouchers(4), IVoucher).PmsClaimID)
        ' The fifth voucher in the claim is numbered "05" even though no claim number was drawn.
        Assert.Equal("05", CType(vouchers(4), IVoucher).MedicareVoucherNum)
        Assert.Equal("2426591X", c.PayeeProviderNum)

        ' With the default batch size of one, each voucher is a claim.
        Assert.Equal(5, Batch(vouchers, New TestFactory, True, 1, hash).Count)
    End Sub

    <Fact>
    Public Sub CreateClaimRefusesVouchersThatCannotBeClaimed()
        Dim hash As Object = Nothing
        Dim noType As New ArrayList From {New BBVoucher(" ", "2426591X", "", 10D)}
        ' Assert.Throws(Of Exception) passes only for exactly System.Exception, not a subclass. A
        ' service type of a single space is refused, so the engine trims it before the check.
        Assert.Equal("Service Type Cde is empty", Assert.Throws(Of Exception)(Function() Batch(noType, New TestFactory, True, 1, hash)).Message)
        ' The servicing provider is empty and the payee is Nothing; both count as missing.
        Dim noProvider As New ArrayList From {New BBVoucher("O", "", Nothing, 10D)}
        Assert.Equal("Both Servicing and Payee Provider is empty", Assert.Throws(Of Exception)(Function() Batch(noProvider, New TestFactory, True, 1, hash)).Message)
        ' A voucher that is neither IBBVoucher nor IDVAVoucher is refused with a plain Exception;
        ' only the type is checked here, not the message.
        Dim plain As New ArrayList From {New TestVoucher("O", "2426591X", "", 10D)}
        Assert.Throws(Of Exception)(Function() Batch(plain, New TestFactory, True, 1, hash))
    End Sub

    <Fact>
    Public Sub HICConverterMapsCodesAndEnumsBothWays()
        ' The code lookup trims and ignores case: " s " maps to Specialist, and "nr" below to
        ' NotRelated.
        Assert.Equal(EServiceTypeCde.Specialist, HICConverter.GetEnumFromServiceTypeCde(" s "))
        Assert.Equal("P", HICConverter.GetCode(EServiceTypeCde.Pathology))
        Assert.Equal(ESelfDeemedCde.SubstitutedService, HICConverter.GetEnumFromSelfDeemedCde("SS"))
        Assert.Equal("SD", HICConverter.GetCode(ESelfDeemedCde.SelfDeemed))
        Assert.Equal(ERestrictiveOverrideCde.NotRelated, HICConverter.GetEnumFromRestrictiveOverrideCde("nr"))
        Assert.Equal(EUpperLowerJawCde.Lower, HICConverter.GetEnumFromUpperLowerJawCde("L"))
        Assert.Equal("U", HICConverter.GetCode(EUpperLowerJawCde.Upper))
        ' Optical script codes come from the enum's number as two digits: value 3 gives "03".
        Assert.Equal("03", HICConverter.GetCode(CType(3, EOpticalScript)))
        ' No code, or one the service does not know, is Empty; Empty and values outside the
        ' enum have no code.
        Assert.Equal(ESelfDeemedCde.Empty, HICConverter.GetEnumFromSelfDeemedCde(Nothing))
        Assert.Equal(ERestrictiveOverrideCde.Empty, HICConverter.GetEnumFromRestrictiveOverrideCde("XX"))
        Assert.Equal("", HICConverter.GetCode(ERestrictiveOverrideCde.Empty))
        ' 9 is not a defined ESelfDeemedCde, so GetCode returns "" rather than throwing.
        Assert.Equal("", HICConverter.GetCode(CType(9, ESelfDeemedCde)))
        Assert.Equal("", HICConverter.GetCode(EOpticalScript.Empty))
    End Sub

End Class
