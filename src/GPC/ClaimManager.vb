Imports GPC.HIC.Interfaces

Namespace Global.GPC.HIC.Core

    ''' <summary>
    ''' The claim engine. CreateClaim batches vouchers into claims; SendClaim transmits a claim to
    ''' the claiming service and records the outcome through the ClaimFactory.
    ''' </summary>
    Public NotInheritable Class ClaimManager

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The key of the claim a voucher may share: service type code, then "BB" or "DVA" by the
        ''' voucher's interface (BB first), then the servicing and payee provider numbers, then
        ''' "HOSPITAL" for an in-hospital voucher. A voucher without a service type code, or with
        ''' neither provider number, cannot be claimed.
        ''' </summary>
        Public Shared Function GetVoucherKey(ByVal v As IVoucher) As String
            If Trim(v.ServiceTypeCde) = "" Then
                Throw New Exception("Service Type Cde is empty")
            End If
            If Trim(v.ServicingProviderNum) = "" AndAlso Trim(v.PayeeProviderNum) = "" Then
                Throw New Exception("Both Servicing and Payee Provider is empty")
            End If
            Dim key As String = v.ServiceTypeCde
            If TypeOf v Is IBBVoucher Then
                key &= "BB"
            ElseIf TypeOf v Is IDVAVoucher Then
                key &= "DVA"
            End If
            key &= v.ServicingProviderNum & v.PayeeProviderNum
            If v.HospitalInd Then key &= "HOSPITAL"
            Return key
        End Function

        ''' <summary>
        ''' Puts the vouchers into claims, in list order. Vouchers with the same key (GetVoucherKey)
        ''' go into one claim until it holds MaxBatch vouchers; the next one of that key starts a
        ''' new claim. A bulk-bill voucher makes a BB claim and a veterans' voucher a DVA claim, each
        ''' created by the factory, CanBeTransmitted, with the service type and provider numbers of
        ''' its vouchers. Each voucher is numbered in its claim ("01", "02", ...), and one that was
        ''' awaiting a batch can now be transmitted with its claim. Unless
        ''' DoNotGenClaimID is set, each claim draws its number from the factory (the hospital
        ''' sequence for in-hospital claims) and its vouchers take it. hash returns the Hashtable of
        ''' key to the list of claims made for that key. Nothing is saved here.
        ''' </summary>
        Public Shared Function CreateClaim(ByVal vouchers As IList, ByVal factory As ClaimFactory, ByRef hash As Object, _
                                           ByVal DoNotGenClaimID As Boolean, ByVal MaxBatch As Integer) As ArrayList
            Dim claims As New ArrayList
            Dim groups As New Hashtable
            Dim open As New Hashtable
            Dim obj As Object = Nothing

            For Each v As IVoucher In vouchers
                Dim key As String = GetVoucherKey(v)
                Dim c As IClaim = CType(open(key), IClaim)
                If c Is Nothing OrElse c.Vouchers.Count >= MaxBatch Then
                    c = NewClaim(v, factory, DoNotGenClaimID, obj)
                    open(key) = c
                    If groups(key) Is Nothing Then groups(key) = New ArrayList
                    CType(groups(key), ArrayList).Add(c)
                    claims.Add(c)
                End If
                c.Vouchers.Add(v)
                v.MedicareVoucherNum = c.Vouchers.Count.ToString("00")
                If v.VoucherStatus = VoucherStatus.AwaitingBatch Then v.VoucherStatus = VoucherStatus.CanBeTransmitted
                If Not DoNotGenClaimID Then v.PmsClaimID = c.PmsClaimId
            Next
            For Each c As IClaim In claims
                c.UpdateTotal()
            Next
            hash = groups
            Return claims
        End Function

        Private Shared Function NewClaim(ByVal v As IVoucher, ByVal factory As ClaimFactory, ByVal DoNotGenClaimID As Boolean, ByRef obj As Object) As IClaim
            Dim c As IClaim
            If TypeOf v Is IBBVoucher Then
                c = factory.CreateBBClaim()
                c.ClaimType = EClaimTypes.BBCClaim
            ElseIf TypeOf v Is IDVAVoucher Then
                c = factory.CreateDVAClaim()
                c.ClaimType = EClaimTypes.DVAClaim
            Else
                Throw New Exception("Voucher is neither a bulk bill nor a DVA voucher")
            End If
            c.ServiceTypeCde = v.ServiceTypeCde
            c.ServicingProviderNum = v.ServicingProviderNum
            c.PayeeProviderNum = v.PayeeProviderNum
            c.ClaimStatus = EClaimStatus.CanBeTransmitted
            If Not DoNotGenClaimID Then
                If v.HospitalInd Then
                    c.PmsClaimId = factory.GetDVAHospitalClaimID(obj)
                Else
                    c.PmsClaimId = factory.GetDVAClaimID(obj)
                End If
            End If
            Return c
        End Function

        ''' <summary>
        ''' Transmits one claim from the practice location the provider gives for it. A veterans'
        ''' claim first has the content to be sent stored on it (StoredContent, saved through the
        ''' factory, which moves it to DVAVerify). The factory then marks the claim Transmitting and
        ''' the claiming service answers. An acknowledged claim takes the service's transaction ID
        ''' and is marked Transmitted; a rejected one is marked UnacceptableError; when the service
        ''' cannot be reached the claim goes back to CanBeTransmitted. Each outcome is logged through
        ''' the factory and left in the claim's TransmissionResult.
        ''' </summary>
        Public Shared Function SendClaim(ByVal claim As IClaim, ByVal factory As ClaimFactory, ByVal locations As ILocationProvider) As ESendClaimResult
            Dim request As New ClaimingService.ClaimRequest
            Dim loc As Location = locations.GetLocationByClaim(claim)
            request.LocationID = loc.LocationID
            request.Sender = loc.Sender
            request.PmsClaimId = claim.PmsClaimId
            request.ClaimKind = If(claim.ClaimType = EClaimTypes.DVAClaim, "DVA", "BB")
            request.ServiceTypeCde = claim.ServiceTypeCde
            request.ServicingProviderNum = claim.ServicingProviderNum
            request.PayeeProviderNum = claim.PayeeProviderNum
            For Each v As IVoucher In claim.Vouchers
                request.Vouchers.Add(New ClaimingService.ClaimRequestVoucher(v.MedicareVoucherNum, v.BillTotal))
            Next

            If claim.ClaimType = EClaimTypes.DVAClaim Then
                claim.StoredContent = ClaimingService.ClaimingService.Content(request)
                factory.StoreContentSave(claim, Nothing)
            End If
            factory.SetTransmitting(claim, Nothing)

            Dim result As ITransmissionResult = claim.TransmissionResult
            result.ClearResult()
            Dim response As ClaimingService.ClaimResponse
            Try
                response = ClaimingService.ClaimingService.Send(request)
            Catch ex As Exception
                factory.SetTransmittingFailed(claim, Nothing)
                result.ResultType = ESendClaimResult.Failed
                result.ResultMessage = ex.Message
                Log(claim, factory, "Failed", ex.Message)
                Return result.ResultType
            End Try

            result.ResultCode = response.ResultCode
            result.ResultMessage = response.Message
            If response.Accepted Then
                claim.TransactionId = response.TransactionId
                factory.SetTransmitted(claim, Nothing)
                result.ResultType = ESendClaimResult.Acknowledged
                Log(claim, factory, "Acknowledged", response.Message)
            Else
                claim.ClaimErrorCode = CStr(response.ResultCode)
                factory.SetUnacceptableError(claim, Nothing)
                result.ResultType = ESendClaimResult.Rejected
                Log(claim, factory, "Rejected", response.Message)
            End If
            Return result.ResultType
        End Function

        Private Shared Sub Log(ByVal claim As IClaim, ByVal factory As ClaimFactory, ByVal result As String, ByVal message As String)
            Dim id As Integer
            Dim dt As Date = Now
            factory.LogTransmission(claim.PmsClaimId, dt.Date, dt, result, message, id)
        End Sub

    End Class

End Namespace
