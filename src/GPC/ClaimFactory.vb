Imports GPC.HIC.Interfaces

Namespace Global.GPC.HIC.Core

    ''' <summary>
    ''' What the claim engine needs from the program's database: it makes the claim objects, draws
    ''' their numbers, saves them, and records each step of a transmission. obj is the open
    ''' transaction (from StartTransaction) or Nothing, in which case each call uses its own.
    ''' </summary>
    Public Interface ClaimFactory
        Function CreateBBClaim() As IBBClaim
        Function CreateDVAClaim() As IDVAClaim
        Function CreateACIRClaim() As IACIRClaim
        Function CreateDVAAlliedClaim() As IDVAAlliedClaim
        Function GetDVAClaimID(ByRef obj As Object) As String
        Function GetDVAHospitalClaimID(ByRef obj As Object) As String
        Function GetClaimByID(ByVal id As Integer, ByRef obj As Object) As IClaim
        Function GetACIRClaimByID(ByVal id As Integer, ByRef obj As Object) As IACIRClaim
        Function StartTransaction() As Object
        Sub Commit(ByVal obj As Object)
        Sub Rollback(ByVal obj As Object)
        Sub SaveBatchClaim(ByVal bclaim As IClaimBase, ByRef obj As Object)
        Sub SaveUnBatchVoucher(ByVal v As IVoucher, ByRef obj As Object)
        Sub SaveUnBatchACIREncounter(ByVal v As IACIREncounter, ByRef obj As Object)
        Sub StoreContentSave(ByVal bclaim As IClaimBase, ByRef obj As Object)
        Sub StoreContentACIRSave(ByVal claim As IACIRClaim, ByRef obj As Object)
        Sub SetTransmitting(ByVal bc As IClaimBase, ByRef obj As Object)
        Sub SetTransmitted(ByVal bc As IClaimBase, ByRef obj As Object)
        Sub SetTransmittingFailed(ByVal bc As IClaimBase, ByRef obj As Object)
        Sub SetUnacceptableError(ByVal cl As IClaimBase, ByRef obj As Object)
        Sub LogTransmission(ByVal claimId As String, ByVal dateOfTrans As Date, ByVal timeOfTran As Date, ByVal result As String, ByVal Message As String, ByRef id As Integer)
    End Interface

End Namespace
