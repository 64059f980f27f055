' Implements the claim factory over a pool of database handlers, where a transaction is a handler
' taken from the pool and ended by handing it back with a flag. StartTransaction gives out a
' handler as a plain Object, callers pass it through the obj parameter of the save and status
' methods, and Commit or Rollback finally return it to the pool. SetTransmitted marks a patient
' claim as transmitted and saves it, either inside the caller's transaction or inside one it opens
' and ends itself.
Imports HWSCommon
Imports GPC.HIC.Interfaces
Imports GPC.HIC.Core

Public Class SSDDB
    Implements ClaimFactory


    Public Sub LogTransmission(ByVal claimId As String, ByVal dateOfTrans As Date, ByVal timeOfTran As Date, ByVal result As String, ByVal Message As String, ByRef id As Integer) Implements ClaimFactory.LogTransmission

    End Sub
    ''' <summary>
    ''' Casts the transaction object back to a pool handler and frees it with True; Commit differs
    ''' only by passing False.
    ''' </summary>
    Public Sub Rollback(ByVal obj As Object) Implements ClaimFactory.Rollback
        DBPoolHandlerFactory.GetInstance.freeDBHandler(CType(obj, HWSCommon.IDBHandler), True)
    End Sub

    Public Sub Commit(ByVal obj As Object) Implements ClaimFactory.Commit
        DBPoolHandlerFactory.GetInstance.freeDBHandler(CType(obj, HWSCommon.IDBHandler), False)
    End Sub

    Public Function CreateDVAClaim() As IDVAClaim Implements ClaimFactory.CreateDVAClaim

    End Function

    Public Function CreateBBClaim() As IBBClaim Implements ClaimFactory.CreateBBClaim

    End Function
    ''' <summary>
    ''' The handler is returned as Object so callers hold it opaquely and must give it back through
    ''' Commit or Rollback.
    ''' </summary>
    Public Function StartTransaction() As Object Implements ClaimFactory.StartTransaction
        Return DBPoolHandlerFactory.GetInstance.getNewHandler()
    End Function

    Public Sub SaveBatchClaim(ByVal claim As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SaveBatchClaim

    End Sub

    Public Sub SaveUnBatchVoucher(ByVal v As IVoucher, ByRef obj As Object) Implements ClaimFactory.SaveUnBatchVoucher

    End Sub
    ''' <summary>
    ''' A Nothing obj makes the method run its own transaction; a supplied handler is used but left
    ''' for the caller to commit or roll back.
    ''' </summary>
    Public Sub SetTransmitted(ByVal bc As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmitted

        ' These implicit conversions fail at run time if the claim is not a PatientClaim, and
        ' since they sit before the Try no edit is started or cancelled in that case.
        Dim c As IPatientClaim = bc
        Dim dbClaim As PatientClaim = c
        Dim internalObj As HWSCommon.IDBHandler = Nothing
        Dim handler As HWSCommon.IDBHandler
        If obj Is Nothing Then
            'Then create transaction
            handler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            ' Only a handler opened here is stored in internalObj, so the freeDBHandler calls
            ' below never receive the caller's handler.
            internalObj = handler
        Else
            handler = CType(obj, HWSCommon.IDBHandler)
        End If


        Dim _DateTime As Date
        Try
            c.BeginEdit()
            c.ClaimStatus = EClaimStatus.Transmitted
            ' The time is taken before the save and copied onto the in-memory claim only after the
            ' save succeeds.
            _DateTime = Now
            PatientClaimDBLayer.SaveFullClaim(c, handler)
            dbClaim.LastUpdatedTimestamp = _DateTime
            dbClaim.EndEdit()

            'If everything has been ok, then just DO the commit
            'if the call comes from top SO DO NOT do the commit
            c.EndEdit()
            ' With a caller-supplied handler internalObj is Nothing, so no commit of the shared
            ' transaction happens here.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(internalObj, False)

        Catch ex As Exception
            c.CancelEdit()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(internalObj, True)
            dbClaim.CancelEdit()
            For Each v As Voucher In dbClaim.Vouchers
                v.CancelEdit()
            Next
            Throw
        End Try
    End Sub
    
    Public Sub SetTransmitting(ByVal c As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmitting

    End Sub
    Public Sub SetTransmittingFailed(ByVal c As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmittingFailed

    End Sub
    Public Sub SetUnacceptableError(ByVal c As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetUnacceptableError

    End Sub

    Public Sub StoreContentSave(ByVal c As IClaimBase, ByRef obj As Object) Implements ClaimFactory.StoreContentSave

    End Sub

    Public Sub UnbatchClaimAndDelete(ByVal claim As IClaimBase, ByRef obj As Object)

    End Sub

    Public Function GetDVAClaimID(ByRef obj As Object) As String Implements ClaimFactory.GetDVAClaimID


    End Function

    Public Function GetBBClaimID(ByRef obj As Object) As String


    End Function

    Public Function GetDVAHospitalClaimID(ByRef obj As Object) As String Implements ClaimFactory.GetDVAHospitalClaimID


    End Function

    Public Function GetBBHospitalClaimID(ByRef obj As Object) As String


    End Function

    Public Function GetClaimByID(ByVal id As Integer, ByRef obj As Object) As GPC.HIC.Interfaces.IClaim Implements ClaimFactory.GetClaimByID
    End Function

    Public Function CreateACIRClaim() As GPC.HIC.Interfaces.IACIRClaim Implements ClaimFactory.CreateACIRClaim
    End Function

    Public Function GetACIRClaimID(ByRef obj As Object) As String
    End Function

    Public Function GetACIRClaimByID(ByVal id As Integer, ByRef obj As Object) As GPC.HIC.Interfaces.IACIRClaim Implements ClaimFactory.GetACIRClaimByID
    End Function

    Public Sub SaveBatchACIRClaim(ByVal claim As GPC.HIC.Interfaces.IClaimBase, ByRef obj As Object)
    End Sub

    Public Sub SaveUnBatchACIREncounter(ByVal v As GPC.HIC.Interfaces.IACIREncounter, ByRef obj As Object) Implements ClaimFactory.SaveUnBatchACIREncounter
    End Sub

    Public Sub StoreContentACIRSave(ByVal c As GPC.HIC.Interfaces.IACIRClaim, ByRef obj As Object) Implements ClaimFactory.StoreContentACIRSave
    End Sub

    Public Function CreateDVAAlliedClaim() As GPC.HIC.Interfaces.IDVAAlliedClaim Implements ClaimFactory.CreateDVAAlliedClaim
    End Function
End Class
