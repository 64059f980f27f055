' Loads, saves, moves through statuses and deletes Claim records in a Firebird database, with
' their vouchers (BILL rows), services and immunisation encounters and episodes. Reads build SQL,
' run it on a pooled HWSCommon.IDBHandler and map rows with SetData; full loads also attach
' children that point back through ParentClaim. Writers share one handler rule: with a handler
' passed in, such as the obj from StartTransaction, all work runs on it and the caller finishes
' with Commit or Rollback; without one, the method takes its own and frees it with False on
' success or True on failure. SaveFetchedClaim turns a fetched payment report into payments and
' adjustment vouchers.
Imports System.ComponentModel
Imports GPC.Application.Common
Imports GPC.HIC.Core
Imports GPC.HIC.Interfaces

''' <summary>
''' Implements ClaimFactory with the one Claim class serving as BB, DVA, DVA allied and immunisation
''' claim. The Shared members are the query and save helpers. The instance members are the factory
''' entry points, which receive the transaction handler as an Object named obj.
''' </summary>
Public Class ClaimDBLayer
    Implements ClaimFactory

    ''' <summary>
    ''' Returns the claim built from the first row of sql, or Nothing when the query yields no row;
    ''' any further rows are ignored. The claim's vouchers and encounters are loaded and linked back
    ''' to it. The child loads pass Nothing rather than hdlr as their handler.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As Claim
        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim clm As Claim = Nothing

        ' Only a handler taken here is stored in handlr, so the freeDBHandler calls below never
        ' receive a handler the caller passed in. The same pattern recurs in the writers further
        ' down.
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If

        Try

            Dim myReader As System.Data.IDataReader = hdlr.executeQry(sql)
            If myReader.Read() Then
                clm = New Claim
                SetData(clm, myReader)
                ' Children are loaded into the claim's own Vouchers and ACIREncounters lists
                ' first, so the two loops below can then set each child's ParentClaim back to this
                ' claim.
                VoucherDBLayer.FillByClaimIDRecur(clm.ID, clm.Vouchers, Nothing, False)
                ACIREncounterDBLayer.FillByClaimIDRecur(clm.ID, clm.ACIREncounters, Nothing, False)
                Dim o As Voucher
                For Each o In clm.Vouchers
                    o.ParentClaim = clm
                Next
                Dim y As ACIREncounter
                For Each y In clm.ACIREncounters
                    y.ParentClaim = clm
                Next
            End If
            myReader.Close()

            ' The second argument is False after success and True after failure, the same flags
            ' Commit and Rollback use.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)

            Return clm
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Maps every row of sql to a Claim holding header fields only: Vouchers and ACIREncounters are
    ''' not loaded, so callers must not expect children here. A query with no rows gives an empty
    ''' list, not Nothing.
    ''' </summary>
    Private Shared Function GetCollectionHeaderOnly(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As HList(Of Claim)
        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim col As New HList(Of Claim)
        Dim clm As Claim = Nothing
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If
        Try
            Dim myReader As System.Data.IDataReader = hdlr.executeQry(sql)
            While myReader.Read()
                clm = New Claim()
                SetData(clm, myReader)
                col.Add(clm)
            End While
            myReader.Close()

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
            Return col
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works like GetCollectionHeaderOnly, but each claim also gets its vouchers and encounters
    ''' loaded and linked through ParentClaim before it is added. This costs two child loads per
    ''' claim row, made while the outer reader is still open.
    ''' </summary>
    Private Shared Function GetCollectionRecur(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As HList(Of Claim)
        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim col As New HList(Of Claim)
        Dim clm As Claim = Nothing
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = handlr
        End If


        Try
            Dim myReader As System.Data.IDataReader = hdlr.executeQry(sql)
            While myReader.Read()
                clm = New Claim()
                SetData(clm, myReader)
                VoucherDBLayer.FillByClaimIDRecur(clm.ID, clm.Vouchers, Nothing, False)
                ACIREncounterDBLayer.FillByClaimIDRecur(clm.ID, clm.ACIREncounters, Nothing, False)
                Dim o As Voucher
                For Each o In clm.Vouchers
                    o.ParentClaim = clm
                Next
                Dim y As ACIREncounter
                For Each y In clm.ACIREncounters
                    y.ParentClaim = clm
                Next
                col.Add(clm)
            End While
            myReader.Close()

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
            Return col
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Full load of one claim by key; returns Nothing when no CLAIM row has that ID.
    ''' </summary>
    Overloads Shared Function GetByID(ByVal ID As Integer) As Claim
        Dim sql As String = "select * from CLAIM where CLAIM_ID = " & ID

        Return GetSingle(sql)
    End Function

    Public Shared Function GetByTransPMSClaimIDDateHeaderOnly(ByVal claimid As String, ByVal dateofTran As Date) As System.Collections.IList
        ' Single quotes in claimid are doubled before it goes into the literal, so O'Brien becomes
        ' 'O''Brien'. The backslash in yyyy\/MM\/dd keeps the slash literal whatever the culture's
        ' date separator is, with month and day padded to two digits. Only claims in Transmitted
        ' or Transmitting status match.
        Dim sql As String = "select * from CLAIM where CLAIM_PMS_CLAIM_ID = '" & Replace(claimid, "'", "''") & "'" _
            & " and CLAIM_DATE_OF_TRANSMISSION = '" & dateofTran.ToString("yyyy\/MM\/dd") & "'" _
            & " and (CLAIM_CLAIM_STATUS = " & EClaimStatus.Transmitted & " or CLAIM_CLAIM_STATUS = " & EClaimStatus.Transmitting & ")"

        Return GetCollectionHeaderOnly(sql)
    End Function

    ''' <summary>
    ''' A claim matches the run number and date when its payee provider equals payeeProvider. It
    ''' also matches when it has no payee provider and its servicing provider equals payeeProvider.
    ''' So a claim with a null payee and servicing provider P is found when P is passed.
    ''' </summary>
    Public Shared Function GetByPaymentRunDateHeaderOnly(ByVal run As String, ByVal rundate As Date, ByVal payeeProvider As String) As System.Collections.IList
        Dim sql As String = "select * from CLAIM where CLAIM_PAYMENT_RUN_NUM = '" & Replace(run, "'", "''") & "' and CLAIM_PAYMENT_RUN_DATE = '" & rundate.ToString("yyyy\/MM\/dd") & "'" _
            & " and (CLAIM_PAYEE_PROVIDER_NUM = '" & Replace(payeeProvider, "'", "''") & "' or (CLAIM_PAYEE_PROVIDER_NUM is null and CLAIM_SERVICING_PROVIDER_NUM = '" & Replace(payeeProvider, "'", "''") & "'))"
        Return GetCollectionHeaderOnly(sql)
    End Function

    Public Shared Function GetAllOutstandingClaims() As System.Collections.IList
        ' Full loads of every Transmitted or Transmitting claim whose type is BBCClaim, DVAClaim
        ' or BBCDepClaim; claims of other types stay out even while in flight.
        Dim sql As String = "select * from CLAIM where (CLAIM_CLAIM_STATUS = " & EClaimStatus.Transmitted & " or CLAIM_CLAIM_STATUS = " & EClaimStatus.Transmitting & ")" _
            & " and (CLAIM_CLAIM_TYPE = " & EClaimTypes.BBCClaim & " or CLAIM_CLAIM_TYPE = " & EClaimTypes.DVAClaim & " or CLAIM_CLAIM_TYPE = " & EClaimTypes.BBCDepClaim & ")"
        Return GetCollectionRecur(sql)
    End Function

    Public Shared Function GetAllExceptionClaims() As System.Collections.IList
        Dim sql As String = "select * from CLAIM where (CLAIM_CLAIM_STATUS = " & EClaimStatus.TransmitError & ")"
        Return GetCollectionRecur(sql)
    End Function

    ''' <summary>
    ''' Full loads of claims still sitting in a batch, that is with status CanBeTransmitted or
    ''' DVAVerify.
    ''' </summary>
    Public Shared Function GetAllBatched() As System.Collections.IList
        Dim sql As String = "select * from CLAIM where (CLAIM_CLAIM_STATUS = " & EClaimStatus.CanBeTransmitted & " or CLAIM_CLAIM_STATUS = " & EClaimStatus.DVAVerify & " or CLAIM_CLAIM_STATUS = " & EClaimStatus.DVAVerify & ")"
        Return GetCollectionRecur(sql)
    End Function

    ''' <summary>
    ''' Builds its filter on top of "where 1=1" so that each optional clause can begin with "and".
    ''' Claim types form one OR group, and clmType2 to clmType4 only count when clmType is not
    ''' Invalid. The type filter alone does not satisfy the check at the end: at least one of PMS
    ''' claim ID, claim date, doctor name or patient name must be given, or the method throws.
    ''' </summary>
    Public Shared Function Search(ByVal clmType As EClaimTypes, ByVal clmType2 As EClaimTypes, ByVal clmDate As Date, ByVal doctorName As String, ByVal patientName As String, ByVal pmsClmID As String, Optional ByVal clmType3 As EClaimTypes = EClaimTypes.Invalid, Optional ByVal clmType4 As EClaimTypes = EClaimTypes.Invalid, Optional ByVal clmdt2 As Date = Nothing) As System.Collections.IList
        Dim sql As String = "select * from CLAIM"
        sql = sql & " where 1=1 "
        If clmType <> EClaimTypes.Invalid Then
            sql = sql & " and (CLAIM_CLAIM_TYPE = " & clmType
            If clmType2 <> EClaimTypes.Invalid Then
                sql = sql & " or CLAIM_CLAIM_TYPE = " & clmType2
            End If
            If clmType3 <> EClaimTypes.Invalid Then
                sql = sql & " or CLAIM_CLAIM_TYPE = " & clmType3
            End If
            If clmType4 <> EClaimTypes.Invalid Then
                sql = sql & " or CLAIM_CLAIM_TYPE = " & clmType4
            End If
            sql = sql & ")"
        End If

        Dim condition As Boolean = False

        If Trim(pmsClmID) <> "" Then
            sql = sql & " and CLAIM_PMS_CLAIM_ID = " & FBDBFunction.StringToQry(pmsClmID, True)
            condition = True
        End If

        ' A Date compared with Nothing is compared with its default value, so these tests ask
        ' whether a date was supplied. One date gives an exact match and two give an inclusive
        ' range. clmdt2 given without clmDate adds no date filter at all.
        If clmDate <> Nothing And clmdt2 = Nothing Then
            sql = sql & " and CLAIM_CLAIM_DATE = '" & clmDate.ToString("yyyy\/MM\/dd") & "'"
            condition = True
        ElseIf clmDate <> Nothing And clmdt2 <> Nothing Then
            sql = sql & " and CLAIM_CLAIM_DATE >= '" & clmDate.ToString("yyyy\/MM\/dd") & "'"
            sql = sql & " and CLAIM_CLAIM_DATE <= '" & clmdt2.ToString("yyyy\/MM\/dd") & "'"
            condition = True
        End If
        Dim lname As String
        Dim fname As String
        ' Names come as "last,first". For example "Lee,Ann" adds BILL_DOCTOR_LNAME like 'Lee%' and
        ' BILL_DOCTOR_FNAME like 'Ann%' inside one subquery, so a claim matches when any single
        ' bill of it matches both. A name with no comma filters on the last name only.
        GetNames(doctorName, lname, fname)
        If Trim(doctorName) <> "" Then
            sql = sql & " and CLAIM_ID in (select BILL_CLAIM_ID from BILL where 1=1 "
            If Trim(lname) <> "" Then
                sql = sql & " and BILL_DOCTOR_LNAME like " & FBDBFunction.StringToQry(lname & "%", True) & ""
            End If
            If Trim(fname) <> "" Then
                sql = sql & " and BILL_DOCTOR_FNAME like " & FBDBFunction.StringToQry(fname & "%", True) & ""
            End If
            sql = sql & ")"
            condition = True
        End If

        ' lname and fname are overwritten here, so the patient clauses never see the doctor's
        ' parts. The patient subquery is separate, so doctor and patient may match on different
        ' bills of the same claim.
        GetNames(patientName, lname, fname)
        If Trim(patientName) <> "" Then
            sql = sql & " and CLAIM_ID in (select BILL_CLAIM_ID from BILL where 1=1 "
            If Trim(lname) <> "" Then
                sql = sql & " and BILL_FOR_LNAME like " & FBDBFunction.StringToQry(lname & "%", True) & ""
            End If
            If Trim(fname) <> "" Then
                sql = sql & " and BILL_FOR_FNAME like " & FBDBFunction.StringToQry(fname & "%", True) & ""
            End If
            sql = sql & ")"
            condition = True
        End If


        If condition = False Then
            Throw New Exception("Please select atleast one condition")
        End If

        ' Search results are full loads, each with its vouchers and encounters.
        Return GetCollectionRecur(sql)
    End Function
    ''' <summary>
    ''' Splits a trimmed "last,first" string at commas. With no comma the whole string is the last
    ''' name and the first name is empty. Otherwise only the first two pieces are kept, so "A,B,C"
    ''' gives last "A" and first "B". Pieces are not trimmed, so "Lee, Ann" gives a first name of "
    ''' Ann". Trim turns Nothing into an empty string, which yields two empty names.
    ''' </summary>
    Public Shared Sub GetNames(ByVal name As String, ByRef lname As String, ByRef fname As String)
        name = Trim(name)
        If name.IndexOf(",") < 0 Then
            lname = name
            fname = ""
        Else
            Dim names As String() = name.Split(","c)
            lname = names(0)
            fname = names(1)
        End If
    End Sub
    ''' <summary>
    ''' Writes one claim row through the CLAIM_INS or CLAIM_UPD procedure, chosen by RowState, then
    ''' copies back what the procedure returns: the new ID and timestamp on insert, the new
    ''' timestamp on update. Unchanged and Deleted claims return at once, before any handler is
    ''' taken; deletion is done by DeleteClaim instead. Child vouchers and encounters are not
    ''' written here.
    ''' </summary>
    Overloads Shared Sub Save(ByVal item As Claim, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)


        If item.RowState = ObjectState.Unchanged Then
            Return
        End If
        If item.RowState = ObjectState.Deleted Then
            Return
        End If
        Dim handlr As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = handlr
        End If
        Try
            Dim cmd As System.Data.IDbCommand
            cmd = hdlr.getCommand()
            Dim sql As String
            ' Both procedure texts list the same parameters in the same order, except that the
            ' update text starts with @CLAIM_ID. The single parameter set below serves both.
            If item.RowState = ObjectState.Added Then

                sql = "select * from CLAIM_INS" _
                      & " (" _
                      & "@CLAIM_AUTHORISATION_DATE,@CLAIM_PMS_CLAIM_ID,@CLAIM_TRANSACTION_ID,@CLAIM_TRANSMISSION_ID" _
                      & ",@CLAIM_PAYEE_PROVIDER_NUM,@CLAIM_STORED_CONTENT,@CLAIM_DATE_OF_TRANSMISSION,@CLAIM_TIME_OF_TRANSMISSION,@CLAIM_CLAIM_TYPE" _
                      & ",@CLAIM_SERVICING_PROVIDER_NUM,@CLAIM_CLAIM_STATUS" _
                      & ",@CLAIM_CLAIM_CHARGE_AMOUNT" _
                      & ",@CLAIM_B_S_B_CODE,@CLAIM_BANK_ACCOUNT_NUM,@CLAIM_BANK_ACCOUNT_NAME" _
                      & ",@CLAIM_CLAIM_DATE,@CLAIM_CLAIM_BENEFIT_PAID,@CLAIM_RPT_CLAIM_CHARGE_AMOUNT" _
                      & ",@CLAIM_DEPOSIT_AMOUNT" _
                      & ",@CLAIM_PAYMENT_RUN_DATE,@CLAIM_PAYMENT_RUN_NUM,@CLAIM_SERVICE_TYPE_CDE" _
                      & ",@CLAIM_INFORMATION_PROVIDER_NUM,@CLAIM_IMMUNISING_PROVIDER_NUM" _
                      & ",@CLAIM_HPII,@CLAIM_HPIO,@CLAIM_IMMUNISING_HPII,@CLAIM_IMMUNISING_HPIO,@CLAIM_IMMU_OVERSEAS" _
                      & ",@CLAIM_CLAIM_CERTIFIED_DATE,@CLAIM_CLAIM_CERTIFIED_IND" _
                      & ",@CLAIM_ERROR_CODE,@LASTUPDATEDBYCODE" _
                      & ",@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP" _
                      & ")"

            Else
                sql = "select * from CLAIM_UPD" _
                      & " (" _
                      & "@CLAIM_ID,@CLAIM_AUTHORISATION_DATE,@CLAIM_PMS_CLAIM_ID,@CLAIM_TRANSACTION_ID,@CLAIM_TRANSMISSION_ID" _
                      & ",@CLAIM_PAYEE_PROVIDER_NUM,@CLAIM_STORED_CONTENT,@CLAIM_DATE_OF_TRANSMISSION,@CLAIM_TIME_OF_TRANSMISSION,@CLAIM_CLAIM_TYPE" _
                      & ",@CLAIM_SERVICING_PROVIDER_NUM,@CLAIM_CLAIM_STATUS" _
                      & ",@CLAIM_CLAIM_CHARGE_AMOUNT" _
                      & ",@CLAIM_B_S_B_CODE,@CLAIM_BANK_ACCOUNT_NUM,@CLAIM_BANK_ACCOUNT_NAME" _
                      & ",@CLAIM_CLAIM_DATE,@CLAIM_CLAIM_BENEFIT_PAID,@CLAIM_RPT_CLAIM_CHARGE_AMOUNT" _
                      & ",@CLAIM_DEPOSIT_AMOUNT" _
                      & ",@CLAIM_PAYMENT_RUN_DATE,@CLAIM_PAYMENT_RUN_NUM,@CLAIM_SERVICE_TYPE_CDE" _
                      & ",@CLAIM_INFORMATION_PROVIDER_NUM,@CLAIM_IMMUNISING_PROVIDER_NUM" _
                      & ",@CLAIM_HPII,@CLAIM_HPIO,@CLAIM_IMMUNISING_HPII,@CLAIM_IMMUNISING_HPIO,@CLAIM_IMMU_OVERSEAS" _
                      & ",@CLAIM_CLAIM_CERTIFIED_DATE,@CLAIM_CLAIM_CERTIFIED_IND" _
                      & ",@CLAIM_ERROR_CODE,@LASTUPDATEDBYCODE" _
                      & ",@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP" _
                      & ")"
            End If

            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_ID", FBDBFunction.IntNullToDBParam(item.ID)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_AUTHORISATION_DATE", FBDBFunction.DateNullToDBParam(item.AuthorisationDate)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_PMS_CLAIM_ID", FBDBFunction.StringToDBParam(item.PmsClaimId, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_TRANSACTION_ID", FBDBFunction.StringToDBParam(item.TransactionId, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_TRANSMISSION_ID", FBDBFunction.StringToDBParam(item.TransmissionId, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_PAYEE_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.PayeeProviderNum, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_STORED_CONTENT", FBDBFunction.BlobToDBParam(item.StoredContent)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_DATE_OF_TRANSMISSION", FBDBFunction.DateNullToDBParam(item.DateOfTransmission)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_TIME_OF_TRANSMISSION", FBDBFunction.TimeNullToDBParam(item.TimeOfTransmission)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_CLAIM_TYPE", FBDBFunction.IntNullToDBParam(item.ClaimType)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_SERVICING_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.ServicingProviderNum, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_CLAIM_STATUS", FBDBFunction.IntNullToDBParam(item.ClaimStatus)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_CLAIM_CHARGE_AMOUNT", FBDBFunction.DecNullToDBParam(item.ClaimChargeAmount)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_B_S_B_CODE", FBDBFunction.StringToDBParam(item.BSBCode, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_BANK_ACCOUNT_NUM", FBDBFunction.StringToDBParam(item.BankAccountNum, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_BANK_ACCOUNT_NAME", FBDBFunction.StringToDBParam(item.BankAccountName, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_CLAIM_DATE", FBDBFunction.DateNullToDBParam(item.ClaimDate)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_CLAIM_BENEFIT_PAID", FBDBFunction.DecNullToDBParam(item.ClaimBenefitPaid)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_RPT_CLAIM_CHARGE_AMOUNT", FBDBFunction.DecNullToDBParam(item.RptClaimChargeAmount)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_DEPOSIT_AMOUNT", FBDBFunction.DecNullToDBParam(item.DepositAmount)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_PAYMENT_RUN_DATE", FBDBFunction.DateNullToDBParam(item.PaymentRunDate)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_PAYMENT_RUN_NUM", FBDBFunction.StringToDBParam(item.PaymentRunNum, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_SERVICE_TYPE_CDE", FBDBFunction.StringToDBParam(item.ServiceTypeCde, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_INFORMATION_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.InformationProviderNum, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_IMMUNISING_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.ImmunisingProviderNum, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_CLAIM_CERTIFIED_DATE", FBDBFunction.DateNullToDBParam(item.ClaimCertifiedDate)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_CLAIM_CERTIFIED_IND", FBDBFunction.BoolToDBParam(item.ClaimCertifiedInd)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_ERROR_CODE", FBDBFunction.StringToDBParam(item.ClaimErrorCode, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_HPII", FBDBFunction.StringToDBParam(item.InformationProviderHPII, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_HPIO", FBDBFunction.StringToDBParam(item.InformationProviderHPIO, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_IMMUNISING_HPII", FBDBFunction.StringToDBParam(item.ImmunisingProviderHPII, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_IMMUNISING_HPIO", FBDBFunction.StringToDBParam(item.ImmunisingProviderHPIO, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CLAIM_IMMU_OVERSEAS", FBDBFunction.BoolToDBParam(item.Overseas)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))

            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
            cmd.CommandText = sql
            ' The procedure result is read with a data reader. On insert, column 0 becomes the new
            ' ID and the column LastUpdated becomes the server timestamp. An empty result throws,
            ' so AcceptChanges is not called and the handler is freed with the failure flag.
            If item.RowState = ObjectState.Added Then
                Dim myReader As System.Data.IDataReader = hdlr.executeQry(cmd)
                If myReader.Read() Then
                    item.ID = myReader(0)
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(myReader("LastUpdated"))
                    ' CreatedTimestamp is copied from LastUpdatedTimestamp because the insert
                    ' result carries only the one timestamp.
                    item.CreatedTimestamp = item.LastUpdatedTimestamp
                    item.AcceptChanges()
                Else
                    Throw New Exception("Insert ID Not retrieved")
                End If
            ElseIf item.RowState = ObjectState.Modified Then
                Dim myReader As System.Data.IDataReader = hdlr.executeQry(cmd)
                If myReader.Read() Then
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(myReader("LastUpdated"))
                    item.AcceptChanges()
                Else
                    Throw New Exception("Timestamp Not retrieved")
                End If
            End If


            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies every CLAIM column of the reader's current row into item inside a BeginEdit/EndEdit
    ''' pair. It then calls AcceptChanges, the same call Save makes after a successful write. The
    ''' caller must already have moved the reader onto a row, and every named column must be present
    ''' in the result.
    ''' </summary>
    Overloads Shared Sub SetData(ByVal item As Claim, ByVal reader As System.Data.IDataReader)
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "CLAIM_ID")
        item.AuthorisationDate = FBDBFunction.DBToNullDate(reader("CLAIM_AUTHORISATION_DATE"))
        item.PmsClaimId = FBDBFunction.DBtoString(reader("CLAIM_PMS_CLAIM_ID"))
        item.TransactionId = FBDBFunction.DBtoString(reader("CLAIM_TRANSACTION_ID"))
        item.TransmissionId = FBDBFunction.DBtoString(reader("CLAIM_TRANSMISSION_ID"))
        item.PayeeProviderNum = FBDBFunction.DBtoString(reader("CLAIM_PAYEE_PROVIDER_NUM"))
        item.StoredContent = FBDBFunction.DBtoByteString(reader("CLAIM_STORED_CONTENT"))
        item.DateOfTransmission = FBDBFunction.DBToNullDate(reader("CLAIM_DATE_OF_TRANSMISSION"))
        item.TimeOfTransmission = FBDBFunction.DBToNullTime(reader("CLAIM_TIME_OF_TRANSMISSION"))
        item.ClaimType = FBDBFunction.DBToInt(reader, "CLAIM_CLAIM_TYPE")
        item.ServicingProviderNum = FBDBFunction.DBtoString(reader("CLAIM_SERVICING_PROVIDER_NUM"))
        item.ClaimStatus = FBDBFunction.DBToInt(reader, "CLAIM_CLAIM_STATUS")
        ' ClaimBenefitPaid is the only amount read with the nullable decimal converter; the other
        ' three amounts use DBToDecimal.
        item.ClaimChargeAmount = FBDBFunction.DBToDecimal(reader, "CLAIM_CLAIM_CHARGE_AMOUNT")
        item.BSBCode = FBDBFunction.DBtoString(reader("CLAIM_B_S_B_CODE"))
        item.BankAccountNum = FBDBFunction.DBtoString(reader("CLAIM_BANK_ACCOUNT_NUM"))
        item.BankAccountName = FBDBFunction.DBtoString(reader("CLAIM_BANK_ACCOUNT_NAME"))
        item.ClaimDate = FBDBFunction.DBToNullDate(reader("CLAIM_CLAIM_DATE"))
        item.ClaimBenefitPaid = FBDBFunction.DBToNullDecimal(reader, "CLAIM_CLAIM_BENEFIT_PAID")
        item.RptClaimChargeAmount = FBDBFunction.DBToDecimal(reader, "CLAIM_RPT_CLAIM_CHARGE_AMOUNT")
        item.DepositAmount = FBDBFunction.DBToDecimal(reader, "CLAIM_DEPOSIT_AMOUNT")

        item.PaymentRunDate = FBDBFunction.DBToNullDate(reader("CLAIM_PAYMENT_RUN_DATE"))
        item.PaymentRunNum = FBDBFunction.DBtoString(reader("CLAIM_PAYMENT_RUN_NUM"))
        item.ServiceTypeCde = FBDBFunction.DBtoString(reader("CLAIM_SERVICE_TYPE_CDE"))
        item.InformationProviderNum = FBDBFunction.DBtoString(reader("CLAIM_INFORMATION_PROVIDER_NUM"))
        item.ImmunisingProviderNum = FBDBFunction.DBtoString(reader("CLAIM_IMMUNISING_PROVIDER_NUM"))
        item.ClaimCertifiedDate = FBDBFunction.DBToNullDate(reader("CLAIM_CLAIM_CERTIFIED_DATE"))
        item.ClaimCertifiedInd = FBDBFunction.DBToBool(reader("CLAIM_CLAIM_CERTIFIED_IND"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP"))
        item.ClaimErrorCode = FBDBFunction.DBtoString(reader("CLAIM_ERROR_CODE"))

        item.InformationProviderHPII = FBDBFunction.DBtoString(reader("CLAIM_HPII"))
        item.InformationProviderHPIO = FBDBFunction.DBtoString(reader("CLAIM_HPIO"))
        item.ImmunisingProviderHPII = FBDBFunction.DBtoString(reader("CLAIM_IMMUNISING_HPII"))
        item.ImmunisingProviderHPIO = FBDBFunction.DBtoString(reader("CLAIM_IMMUNISING_HPIO"))
        item.Overseas = FBDBFunction.DBToBool(reader("CLAIM_IMMU_OVERSEAS"))

        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP"))
        item.AcceptChanges()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Counts the encounters linked to a claim through ACIR_EN_ACIR_CLAIM_ID, using a handler of
    ''' its own. Returns 0 when the count query yields no row.
    ''' </summary>
    Public Overloads Shared Function GetACIREncounterCount(ByVal clmID As Integer) As Integer
        Dim sql As String = "select count(*) from ACIR_ENCOUNTER where ACIR_EN_ACIR_CLAIM_ID = " & clmID
        Dim myReader As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
        Dim count As Integer = 0

        Try
            Dim itemReader As System.Data.IDataReader = myReader.executeQry(sql)
            If itemReader.Read() Then

                count = itemReader(0)

            End If

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(myReader, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(myReader, True)
            Throw
        End Try

        Return count
    End Function

    ''' <summary>
    ''' Left-pads a non-negative integer with zeros to fill characters: IntToStr(42, 4) gives "0042"
    ''' and IntToStr(42, 2) gives "42". A negative i returns an empty string. A value with more
    ''' digits than fill throws rather than being cut, as IntToStr(12345, 4) does.
    ''' </summary>
    Public Shared Function IntToStr(ByVal i As Integer, ByVal fill As Integer) As String
        If i < 0 Then
            Return ""
        Else
            Dim str As String = i
            If str.Length > fill Then
                Throw New Exception("Fill " & fill & " more than " & i)
            End If
            Do While str.Length < fill
                str = "0" & str
            Loop
            Return str
        End If
    End Function

    ''' <summary>
    ''' Turns the next value of SEQ_PMSCLAIMID_BB into a number of one letter, four digits and "@".
    ''' The digits are id Mod 9999 plus 1, so 1 to 9999. The letter is Chr(65 + Floor(id / 9999) Mod
    ''' 26), that is A to Z, moving on every 9999 ids and wrapping after Z. For id 20000: 20000 Mod
    ''' 9999 = 2, plus 1 gives 3; Floor(20000 / 9999) = 2 gives "C"; the result is "C0003@". obj
    ''' serves as the handler for the sequence read.
    ''' </summary>
    Function GetBBClaimID(ByRef obj As Object) As String
        Dim id As Integer = GetClaimID("SEQ_PMSCLAIMID_BB", obj)
        Dim pmsclmid As Integer
        pmsclmid = id Mod 9999
        pmsclmid = pmsclmid + 1
        Dim i As Integer
        i = Math.Floor(id / 9999)
        i = i Mod 26
        i = i + 65
        Return Chr(i) & IntToStr(pmsclmid, 4) & "@"
    End Function

    ''' <summary>
    ''' Uses the same scheme with six digits and a "+" suffix, drawing from the same sequence as
    ''' GetBBClaimID, so both kinds of number share one counter. For id 1000000: 1000000 Mod 999999
    ''' = 1, plus 1 gives 2, and Floor gives 1, so "B". The result is "B000002+".
    ''' </summary>
    Function GetACIRClaimID(ByRef obj As Object) As String
        Dim id As Integer = GetClaimID("SEQ_PMSCLAIMID_BB", obj)
        Dim pmsclmid As Integer
        pmsclmid = id Mod 999999
        pmsclmid = pmsclmid + 1
        Dim i As Integer
        i = Math.Floor(id / 999999)
        i = i Mod 26
        i = i + 65
        Return Chr(i) & IntToStr(pmsclmid, 6) & "+"
    End Function

    ''' <summary>
    ''' Runs the ACIR formula on a fixed id of 1 without touching the database. 1 Mod 999999 = 1,
    ''' plus 1 gives 2, padded here to four digits, with letter Chr(65) = "A". The result is
    ''' "A0002+" on every call.
    ''' </summary>
    Public Shared Function GetTempACIRClaimID() As String
        Dim id As Integer = 1
        Dim pmsclmid As Integer
        pmsclmid = id Mod 999999
        pmsclmid = pmsclmid + 1
        Dim i As Integer
        i = Math.Floor(id / 999999)
        i = i Mod 26
        i = i + 65
        Return Chr(i) & IntToStr(pmsclmid, 4) & "+"
    End Function

    ''' <summary>
    ''' Fixed id 1 through the BB formula: 1 Mod 9999 = 1, plus 1 gives 2, with letter "A". The
    ''' result is "A0002@" on every call.
    ''' </summary>
    Public Shared Function GetTempBBClaimID() As String
        Dim id As Integer = 1
        Dim pmsclmid As Integer
        pmsclmid = id Mod 9999
        pmsclmid = pmsclmid + 1
        Dim i As Integer
        i = Math.Floor(id / 9999)
        i = i Mod 26
        i = i + 65
        Return Chr(i) & IntToStr(pmsclmid, 4) & "@"
    End Function


    ''' <summary>
    ''' Hospital numbers draw on their own sequence, SEQ_PMSCLAIMID_BB_HOSPITAL, with a fixed "#" in
    ''' place of the letter. Id 10000 gives 10000 Mod 9999 = 1, plus 1 gives 2, so "#0002@". The
    ''' digits repeat every 9999 ids, with nothing else in the number to tell those apart.
    ''' </summary>
    Function GetBBHospitalClaimID(ByRef obj As Object) As String
        Dim id As Integer = GetClaimID("SEQ_PMSCLAIMID_BB_HOSPITAL", obj)
        Dim pmsclmid As Integer
        pmsclmid = id Mod 9999
        pmsclmid = pmsclmid + 1
        Return "#" & IntToStr(pmsclmid, 4) & "@"
    End Function

    ''' <summary>
    ''' Fixed id 1 through the hospital formula gives "#0002@" on every call.
    ''' </summary>
    Public Shared Function GetTempBBHospitalClaimID() As String
        Dim id As Integer = 1
        Dim pmsclmid As Integer
        pmsclmid = id Mod 9999
        pmsclmid = pmsclmid + 1
        Return "#" & IntToStr(pmsclmid, 4) & "@"
    End Function

    ''' <summary>
    ''' Advances the named Firebird generator by one with gen_id and returns the new value, reading
    ''' it from RDB$Database, the one-row system table. Generator steps are not undone by a
    ''' rollback, so a failure after this call still uses up the number. seq is placed into the SQL
    ''' text as given.
    ''' </summary>
    Private Shared Function GetClaimID(ByVal seq As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As Integer
        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim sql As String = "select gen_id(" & seq & ",1)  from RDB$Database"
        Dim id As Integer = 0
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If
        Try
            Dim myReader As System.Data.IDataReader = hdlr.executeQry(sql)
            If myReader.Read() Then

                id = myReader(0)
            Else
                Throw New Exception("Error generating claim id")
            End If
            myReader.Close()

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
        Return id


    End Function


    ''' <summary>
    ''' Every creation method of the factory returns a plain Claim; the interface type only narrows
    ''' what the caller sees.
    ''' </summary>
    Public Function CreateBBClaim() As IBBClaim Implements ClaimFactory.CreateBBClaim
        Return New Claim()
    End Function

    Public Function CreateDVAClaim() As IDVAClaim Implements ClaimFactory.CreateDVAClaim
        Return New Claim()
    End Function

    ''' <summary>
    ''' DVA claim numbers come from the BB generator and format, so BB and DVA claims share one
    ''' numbering.
    ''' </summary>
    Public Function GetDVAClaimID(ByRef obj As Object) As String Implements ClaimFactory.GetDVAClaimID
        Return GetBBClaimID(obj)

    End Function

    ''' <summary>
    ''' DVA hospital numbers likewise share the BB hospital sequence and "#....@" format.
    ''' </summary>
    Public Function GetDVAHospitalClaimID(ByRef obj As Object) As String Implements ClaimFactory.GetDVAHospitalClaimID
        Return GetBBHospitalClaimID(obj)
    End Function

    ''' <summary>
    ''' Ends a unit of work begun with StartTransaction by freeing its handler with False, the flag
    ''' this class uses after success.
    ''' </summary>
    Public Sub Commit(ByVal obj As Object) Implements ClaimFactory.Commit

        HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(obj, False)

    End Sub

    ''' <summary>
    ''' Full load of one claim by key through GetCollectionRecur. Returns the first element, or
    ''' Nothing when there is no such row.
    ''' </summary>
    Public Function GetClaimByID(ByVal id As Integer, ByRef obj As Object) As IClaim Implements ClaimFactory.GetClaimByID
        Dim c As System.Collections.IList = GetCollectionRecur("select * from CLAIM where CLAIM_ID = " & id)
        If c.Count > 0 Then
            Return CType(c(0), IClaim)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Same load as GetClaimByID, returned through the IACIRClaim interface; Nothing when no row
    ''' matches.
    ''' </summary>
    Public Function GetACIRClaimByID(ByVal id As Integer, ByRef obj As Object) As IACIRClaim Implements ClaimFactory.GetACIRClaimByID
        Dim c As System.Collections.IList = GetCollectionRecur("select * from CLAIM " _
           & " where CLAIM.CLAIM_ID = " & id)
        If c.Count > 0 Then
            Return CType(c(0), IACIRClaim)
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Ends a unit of work begun with StartTransaction by freeing its handler with True, the flag
    ''' this class uses after failure.
    ''' </summary>
    Public Sub Rollback(ByVal obj As Object) Implements ClaimFactory.Rollback
        HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(obj, True)
    End Sub

    ''' <summary>
    ''' Runs only when the claim's payment report is fetched. It sets ToPayMedicareReport on
    ''' services and vouchers to split ClaimBenefitPaid among them, balances any difference with
    ''' adjustment vouchers, then saves those and creates payments. total starts at the claim
    ''' benefit and loses each service's share. Afterwards it holds the benefit still unassigned
    ''' when positive, or over-assigned when negative.
    ''' </summary>
    Private Sub CreatePaymentsForClaim(ByVal vclm As Claim, ByVal hdlr As HWSCommon.IDBHandler)
        Dim amt As Decimal = 0
        Dim totalUsed As Decimal = 0
        Dim total As Decimal = 0

        Dim v As Voucher
        Dim all As New ArrayList
        If vclm.PaymentFetched Then
            total = vclm.ClaimBenefitPaid
            For Each v In vclm.Vouchers
                v.ToPayMedicareReport = 0
                v.PaidDate = vclm.PaymentRunDate
                For Each s As VoucherService In v.Services
                    ' The three arms below amount to paying the smaller of benefit and charge:
                    ' benefit 120 on a charge of 100 pays 100, and benefit 80 pays 80. A service
                    ' with no fetched report or no positive benefit is paid its full charge
                    ' instead.
                    If s.ReportFetched AndAlso s.ServiceBenefitAmount.HasValue AndAlso s.ServiceBenefitAmount.Value > 0 Then
                        If s.ServiceBenefitAmount < s.ChargeAmount Then
                            s.ToPayMedicareReport = s.ServiceBenefitAmount
                            v.ToPayMedicareReport += s.ToPayMedicareReport
                            total -= s.ToPayMedicareReport
                        ElseIf s.ServiceBenefitAmount > s.ChargeAmount Then
                            s.ToPayMedicareReport = s.ChargeAmount
                            v.ToPayMedicareReport += s.ToPayMedicareReport
                            total -= s.ToPayMedicareReport
                        Else
                            s.ToPayMedicareReport = s.ServiceBenefitAmount
                            v.ToPayMedicareReport += s.ToPayMedicareReport
                            total -= s.ToPayMedicareReport
                        End If
                    Else
                        s.ToPayMedicareReport = s.ChargeAmount
                        v.ToPayMedicareReport += s.ToPayMedicareReport
                        total -= s.ToPayMedicareReport
                    End If
                Next
                totalUsed += v.ToPayMedicareReport
            Next
            'THe total is more, then pay the remainder to the first voucher
            If total > 0 AndAlso vclm.Vouchers.Count > 0 Then
                ' Example: benefit 200 with two services charging 100 each, with benefits 100 and
                ' 90, pays 100 and 90, leaving total at 10. One adjustment voucher of +10,
                ' modelled on the first voucher, is added and later gets a payment of its own.
                ' With no vouchers this branch is skipped.
                Dim vadj = GetAdjustmentVoucher(total, vclm.Vouchers.Item(0))
                total -= vadj.BillTotal
                all.Add(vadj)
            ElseIf total < 0 Then 'The total is less, then reduce the first voucher, then second voucher etc
                For Each vv As Voucher In vclm.Vouchers
                    If total < 0 Then
                        If vv.ToPayMedicareReport = vv.BillTotal Then
                            For Each s As VoucherService In vv.Services
                                Dim remove As Decimal = 0
                                remove = Math.Abs(total)
                                ' Each service gives up at most its own share, so no service share
                                ' drops below zero. Once total reaches zero, the remaining
                                ' services lose nothing.
                                If remove > s.ToPayMedicareReport Then
                                    remove = s.ToPayMedicareReport
                                End If
                                s.ToPayMedicareReport = s.ToPayMedicareReport - remove
                                vv.ToPayMedicareReport -= remove
                                total += remove
                            Next
                        End If
                    End If
                Next
                ' This second pass covers every voucher, including those already short, and
                ' handles any shortfall the fully paid vouchers could not absorb.
                If total < 0 Then
                    For Each vv As Voucher In vclm.Vouchers
                        If total < 0 Then
                            For Each s As VoucherService In vv.Services
                                Dim remove As Decimal = 0
                                remove = Math.Abs(total)
                                If remove > s.ToPayMedicareReport Then
                                    remove = s.ToPayMedicareReport
                                End If
                                s.ToPayMedicareReport = s.ToPayMedicareReport - remove
                                vv.ToPayMedicareReport -= remove
                                total += remove
                            Next
                        End If
                    Next
                End If
                ' Each voucher now paid less than its BillTotal gets a negative adjustment for the
                ' gap, which GetAdjustmentVoucher limits to minus BillTotal. MakeAllPayments pays
                ' an adjustment voucher only when its BillTotal is positive.
                For Each vv As Voucher In vclm.Vouchers
                    If vv.ToPayMedicareReport < vv.BillTotal Then
                        Dim vadj = GetAdjustmentVoucher(vv.ToPayMedicareReport - vv.BillTotal, vv)
                        all.Add(vadj)
                    End If
                Next
            End If
            ' SaveAllAdjVouchers runs before MakeAllPayments, which takes each adjustment
            ' voucher's ID as its payment's BillID.
            SaveAllAdjVouchers(all, hdlr)
            MakeAllPayments(vclm, all, hdlr)
        End If


    End Sub

    ''' <summary>
    ''' Allocates with the same inputs and outputs as CreatePaymentsForClaim but by different rules.
    ''' A fetched positive benefit is paid in full even when above the charge. The difference is the
    ''' claim benefit minus the sum of all voucher shares. A shortfall is met only by negative
    ''' adjustment vouchers on vouchers whose share equals their BillTotal, without reducing any
    ''' service share.
    ''' </summary>
    Private Sub CreatePaymentsForClaimOld(ByVal vclm As Claim, ByVal hdlr As HWSCommon.IDBHandler)
        Dim totalUsed As Decimal = 0
        Dim total As Decimal = 0

        Dim v As Voucher
        Dim all As New ArrayList
        If vclm.PaymentFetched Then

            If vclm.ClaimBenefitPaid - vclm.ClaimChargeAmount < 0.2 AndAlso vclm.ClaimBenefitPaid - vclm.ClaimChargeAmount >= 0 Then

            End If

            For Each v In vclm.Vouchers
                v.ToPayMedicareReport = 0
                v.PaidDate = vclm.PaymentRunDate
                For Each s As VoucherService In v.Services
                    If s.ReportFetched AndAlso s.ServiceBenefitAmount.HasValue AndAlso s.ServiceBenefitAmount.Value > 0 Then
                        If s.ServiceBenefitAmount < s.ChargeAmount Then
                            s.ToPayMedicareReport = s.ServiceBenefitAmount
                            v.ToPayMedicareReport += s.ToPayMedicareReport
                        Else
                            s.ToPayMedicareReport = s.ServiceBenefitAmount
                            v.ToPayMedicareReport += s.ToPayMedicareReport
                        End If
                    Else
                        s.ToPayMedicareReport = s.ChargeAmount
                        v.ToPayMedicareReport += s.ToPayMedicareReport
                    End If
                Next
                totalUsed += v.ToPayMedicareReport
            Next
            ' Example: benefit 150 with voucher shares 80 and 100 gives total -30.
            total = vclm.ClaimBenefitPaid - totalUsed
            'THe total is more, then pay the remainder to the first voucher
            If total > 0 Then
                Dim vadj = GetAdjustmentVoucher(total, vclm.Vouchers.Item(0))
                total += vadj.BillTotal
                all.Add(vadj)
            ElseIf total < 0 Then 'The total is less, then reduce the first voucher, then second voucher etc
                For Each vv As Voucher In vclm.Vouchers
                    If total <= 0 AndAlso vv.ToPayMedicareReport = vv.BillTotal Then
                        Dim vadj = GetAdjustmentVoucher(total, vv)
                        total += vadj.BillTotal
                        all.Add(vadj)
                    End If
                Next
            End If
            SaveAllAdjVouchers(all, hdlr)
            MakeAllPayments(vclm, all, hdlr)
        End If


    End Sub

    ''' <summary>
    ''' Saves each adjustment voucher on hdlr with the same flag values (True, False) that
    ''' SaveFetchedClaim uses for ordinary vouchers.
    ''' </summary>
    Private Shared Function SaveAllAdjVouchers(ByVal arr As ArrayList, ByVal hdlr As HWSCommon.IDBHandler)
        For Each v In arr
            VoucherDBLayer.Save(CType(v, Voucher), True, hdlr, False)
        Next
    End Function

    ''' <summary>
    ''' Creates one Payment for each adjustment voucher with a positive BillTotal, and one for each
    ''' claim voucher with a positive share. Each payment is dated with the claim's payment run date
    ''' and names the voucher's To person as payer.
    ''' </summary>
    Private Shared Sub MakeAllPayments(ByVal clm As Claim, ByVal arr As ArrayList, ByVal hdlr As HWSCommon.IDBHandler)
        For Each v As Voucher In arr
            If v.BillTotal > 0 Then
                'pay all the adjusted vouchers fee
                Dim pmt As New Payment
                pmt.BillID = v.ID
                pmt.BeginEdit()
                pmt.PaidByTitle = v.ToTitle
                pmt.PaidByLastName = v.ToLname
                pmt.PaidByFirstName = v.ToFname
                pmt.PaidByMI = v.ToMi
                pmt.EndEdit()
                pmt.PaymentRcvdDate = clm.PaymentRunDate
                Dim bb As New PatientBills
                Dim al As New HList(Of Voucher)
                al.Add(v)
                Dim pmgr As New PaymentManager
                pmgr.SetPayment(v, pmt)
                ' OnlineBankingAmount is copied from PaymentAmount after SetPayment(v, pmt) has
                ' run, so it reflects whatever amount that call set.
                pmt.OnlineBankingAmount = pmt.PaymentAmount
                PaymentDBLayer.Save(pmt, hdlr)
                ' DummyUpdateToTriggerBanking runs after PaymentDBLayer.Save and uses the
                ' PaymentID as it stands after that save.
                PaymentDBLayer.DummyUpdateToTriggerBanking(pmt.PaymentID, hdlr)

            End If
        Next
        For Each v As Voucher In clm.Vouchers
            ' A voucher's share is capped at its BillTotal before payment: a share of 120 on a
            ' bill of 100 pays 100.
            If v.ToPayMedicareReport > v.BillTotal Then
                v.ToPayMedicareReport = v.BillTotal
            End If
            If v.ToPayMedicareReport > 0 Then
                Dim pmt As New Payment
                pmt.BillID = v.ID
                pmt.BeginEdit()
                pmt.PaidByTitle = v.ToTitle
                pmt.PaidByLastName = v.ToLname
                pmt.PaidByFirstName = v.ToFname
                pmt.PaidByMI = v.ToMi
                pmt.EndEdit()
                pmt.PaymentRcvdDate = clm.PaymentRunDate
                Dim bb As New PatientBills
                Dim al As New HList(Of Voucher)
                al.Add(v)
                Dim pmgr As New PaymentManager
                pmgr.SetPayment(v, pmt)
                pmt.OnlineBankingAmount = pmt.PaymentAmount
                PaymentDBLayer.Save(pmt, hdlr)
                PaymentDBLayer.DummyUpdateToTriggerBanking(pmt.PaymentID, hdlr)


            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an unsaved adjustment voucher that copies v's addressing, doctor, payee and patient
    ''' details and carries one "HIC ADJ" service of amount amt. A positive totalAdj is used as is;
    ''' a negative one is limited to minus v.BillTotal, so -150 against a bill of 100 becomes -100.
    ''' IsAdj and Originalbillid = v.ID are the fields DeleteAdjBills later selects on.
    ''' </summary>
    Private Shared Function GetAdjustmentVoucher(ByVal totalAdj As Decimal, ByVal v As Voucher) As Voucher
        Dim amt As Decimal
        Dim vadj As New Voucher
        'Decide the total for the adj voucher
        If totalAdj < 0 Then
            amt = totalAdj
            If Math.Abs(amt) > v.BillTotal Then
                amt = v.BillTotal * -1
            End If
        Else
            amt = totalAdj
        End If

        'Create the Adjustment Voucher
        vadj.BeginEdit()
        vadj.AbnOf = v.AbnOf
        vadj.AbnValue = v.AbnValue
        vadj.AgencyName = v.AgencyName
        vadj.AppointmentID = v.AppointmentID
        vadj.BillDate = Today
        vadj.BillDetails = "HIC ADJUSTMENT"
        vadj.BillTotal = amt
        vadj.ClaimID = v.ClaimID
        vadj.DateOfService = v.DateOfService


        vadj.DoctorFname = v.DoctorFname
        vadj.DoctorID = v.DoctorID
        vadj.DoctorLname = v.DoctorLname
        vadj.DoctorMi = v.DoctorMi
        vadj.DoctorTitle = v.DoctorTitle


        vadj.DrawnByCode = v.DrawnByCode
        vadj.DrawnByFname = v.DrawnByFname
        vadj.DrawnByLname = v.DrawnByLname
        vadj.DrawnByMi = v.DrawnByMi
        vadj.DrawnByTitle = v.DrawnByTitle


        vadj.FamilyID = v.FamilyID
        vadj.IndFamilyAgency = v.IndFamilyAgency
        vadj.IsAdj = True
        vadj.Originalbillid = v.ID
        vadj.StaffID = v.StaffID

        vadj.ToAddress1 = v.ToAddress1
        vadj.ToAddress2 = v.ToAddress2
        vadj.ToAgencyCode = v.ToAgencyCode
        vadj.ToFname = v.ToFname
        vadj.ToID = v.ToID
        vadj.ToLname = v.ToLname
        vadj.ToMi = v.ToMi
        vadj.ToPcode = v.ToPcode
        vadj.ToState = v.ToState
        vadj.ToSuburb = v.ToSuburb

        ' Marked Paid with Paid = "H", the same marking SaveFetchedClaim gives the claim's own
        ' vouchers.
        vadj.VoucherStatus = VoucherStatus.Paid
        vadj.Paid = "H"

        'Patient Info
        vadj.PatientID = v.PatientID
        vadj.PatientAddress1 = v.PatientAddress1
        vadj.PatientAddress2 = v.PatientAddress2
        vadj.PatientAddressLocality = v.PatientAddressLocality
        vadj.PatientAddressPostcode = v.PatientAddressPostcode
        vadj.PatientAliasFamilyName = v.PatientAliasFamilyName
        vadj.PatientAliasFirstName = v.PatientAliasFirstName
        vadj.PatientCountry = v.PatientCountry
        vadj.PatientDateOfBirth = v.PatientDateOfBirth
        vadj.PatientFamilyName = v.PatientFamilyName
        vadj.PatientFirstName = v.PatientFirstName
        vadj.PatientAliasFirstName = v.PatientAliasFirstName
        vadj.PatientGender = v.PatientGender
        vadj.PatientMedicareCardNum = v.PatientMedicareCardNum
        vadj.PatientMiddleName = v.PatientMiddleName

        vadj.PatientPcode = v.PatientPcode
        vadj.PatientReferenceNum = v.PatientReferenceNum
        vadj.PatientState = v.PatientState
        vadj.PatientSuburb = v.PatientSuburb
        vadj.PatientTitle = v.PatientTitle

        vadj.ServicingProviderNum = v.ServicingProviderNum
        vadj.PayeeProviderNum = v.PayeeProviderNum

        vadj.PayeedoctorID = v.PayeedoctorID
        vadj.PayeedoctorLname = v.PayeedoctorLname
        vadj.PayeedoctorMi = v.PayeedoctorMi
        vadj.PayeedoctorFname = v.PayeedoctorFname
        vadj.PayeedoctorTitle = v.PayeedoctorTitle

        vadj.PaidDate = v.PaidDate
        ' PaidDate falls back to Today when v had none, because GetValueOrDefault gives the Date
        ' default that Nothing compares equal to.
        If vadj.PaidDate.GetValueOrDefault() = Nothing Then
            vadj.PaidDate = Today
        End If
        vadj.Printed = True
        vadj.EndEdit()

        Dim vss As New VoucherService
        Dim s As New ServiceDetail
        ' The ServiceDetail created above is replaced at once by this lookup of the row with ID 5,
        ' which supplies the item code and service ID.
        s = ServiceDetailDBLayer.GetByID(5)
        vss.BeginEdit()
        vss.ChargeAmount = amt
        ' Only a positive adjustment is given a payable share on its service.
        If amt > 0 Then
            vss.ToPayMedicareReport = vss.ChargeAmount
        End If
        vss.ItemNum = s.Code
        vss.ItemDesc = "HIC ADJ"
        vss.ItemTotal = vss.ChargeAmount
        vss.ServiceID = s.ID
        vss.EndEdit()
        vadj.Services.Add(vss)
        ' UpdateTotals runs after the service is added, so the voucher's totals include it.
        vadj.UpdateTotals()
        Return vadj

    End Function


    ''' <summary>
    ''' Removes every payment on the claim's vouchers through the PAYMENT_DELETE procedure, keyed by
    ''' payment ID and sequence. The IDs are gathered into a list and the reader is closed before
    ''' any delete runs on the same handler. Does nothing unless PaymentFetched is set; a voucher
    ''' without an ID queries BILL_ID 0.
    ''' </summary>
    Private Sub DeleteCurrentPayments(ByVal vclm As Claim, ByRef hdlr As HWSCommon.IDBHandler)

        If vclm.PaymentFetched Then
            For Each v As Voucher In vclm.Vouchers
                Dim all As New ArrayList
                Dim reader As System.Data.IDataReader = hdlr.executeQry("select PAYMENT_ID,PAYMENT_SEQUENCE from PAYMENT where BILL_ID = " & v.ID.GetValueOrDefault())
                Dim pm As Payment
                While reader.Read()
                    pm = New Payment
                    pm.PaymentID = reader(0)
                    pm.PaymentSequence = reader(1)
                    all.Add(pm)
                End While
                reader.Close()

                For Each p As Payment In all

                    hdlr.executeCmd("execute procedure PAYMENT_DELETE(" & p.PaymentID & "," & p.PaymentSequence & ")")

                Next

            Next

        End If
    End Sub

    ''' <summary>
    ''' Deletes the adjustment bills made from the claim's vouchers, found by BILL_IS_ADJ = '1' and
    ''' BILL_ORGINALBILLID. Each bill's service_bill_item rows are deleted before the bill row
    ''' itself. Does nothing unless PaymentFetched is set.
    ''' </summary>
    Private Sub DeleteAdjBills(ByVal vclm As Claim, ByRef hdlr As HWSCommon.IDBHandler)

        If vclm.PaymentFetched Then
            For Each v As Voucher In vclm.Vouchers
                Dim all As New ArrayList
                Dim reader As System.Data.IDataReader = hdlr.executeQry("select BILL_ID from BILL where BILL_IS_ADJ = '1' and BILL_ORGINALBILLID = " & v.ID.GetValueOrDefault())

                While reader.Read()

                    all.Add(reader(0))
                End While
                reader.Close()
                Dim bid As Integer

                For Each bid In all


                    hdlr.executeCmd("delete from service_bill_item where bill_id = " & bid)

                    hdlr.executeCmd("delete from bill where bill_id = " & bid)

                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Marks a claim Accepted, saves it, then saves its children: vouchers for ordinary claim
    ''' types, or encounters set to Accepted for the BBACIRClaim, DVAACIRClaim and DVAAlliedHealth
    ''' types. obj is used as the handler when given. On failure the error text goes into
    ''' ClaimMessage with an "Error:" prefix before the exception is rethrown.
    ''' </summary>
    Shared Sub AcceptException(ByVal bclaim As IClaimBase, ByRef obj As Object)

        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler = obj
        Dim claim As IClaim = CType(bclaim, IClaim)

        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If

        Try
            claim.ClaimStatus = EClaimStatus.Accepted
            Save(CType(claim, Claim), hdlr)
            If claim.ClaimType <> EClaimTypes.BBACIRClaim AndAlso claim.ClaimType <> EClaimTypes.DVAACIRClaim AndAlso claim.ClaimType <> EClaimTypes.DVAAlliedHealth Then
                For Each v As Voucher In claim.Vouchers
                    ' ClaimStatus was set to Accepted at the start and Save does not assign it, so
                    ' this chain picks Accepted here.
                    If claim.ClaimStatus = EClaimStatus.TransmitError Then
                        v.VoucherStatus = VoucherStatus.TransmitError
                    ElseIf claim.ClaimStatus = EClaimStatus.Paid Then
                        v.VoucherStatus = VoucherStatus.Paid
                    ElseIf claim.ClaimStatus = EClaimStatus.Accepted Then
                        v.VoucherStatus = VoucherStatus.Accepted
                    End If
                    VoucherDBLayer.Save(v, True, hdlr, True)
                Next

            Else
                Dim v As ACIREncounter
                For Each v In claim.ACIREncounters
                    v.VoucherStatus = VoucherStatus.Accepted
                    ACIREncounterDBLayer.Save(v, hdlr)
                Next
            End If

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            claim.ClaimMessage = "Error:" & ex.Message
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Applies a fetched payment report to a claim, on obj's handler or one of its own. Old
    ''' payments and adjustment bills are deleted, and adjustment vouchers dropped from the list,
    ''' before CreatePaymentsForClaim runs, so a repeated call rebuilds the payments instead of
    ''' adding to them. The claim and its children are saved afterwards. A failure puts the message
    ''' in ClaimMessage and rethrows.
    ''' </summary>
    Public Sub SaveFetchedClaim(ByVal bclaim As IClaimBase, ByRef obj As Object)
        'a) Delete the content so far
        'b) Create bills for reimbursements for each bill into
        '       Each voucher is a different bill,
        'Each voucher, create a reimbursement if toPayMedicareReport it positive
        'c) Save the content with a new voucher 
        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler = obj
        Dim claim As IClaim = CType(bclaim, IClaim)
        Dim vclm As Claim = claim
        Dim allOK As Boolean = True
        ' A claim not yet marked fetched is marked so only when every service of every
        ' non-adjustment voucher has a fetched report with a benefit present and not above zero,
        ' so nothing is payable. A claim with no vouchers passes this test. The first failing
        ' service skips the checks for all later vouchers.
        If Not vclm.PaymentFetched Then
            Dim v As Voucher
            For Each v In claim.Vouchers
                If allOK AndAlso Not v.IsAdj Then
                    Dim vs As VoucherService
                    For Each vs In v.Services
                        If Not vs.ReportFetched OrElse (vs.ReportFetched AndAlso (vs.ServiceBenefitAmount Is Nothing OrElse vs.ServiceBenefitAmount.GetValueOrDefault() > 0)) Then
                            allOK = False
                            Exit For
                        End If
                    Next
                End If
            Next
            If allOK Then
                vclm.PaymentFetched = True
            End If
        End If
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If
        Try

            DeleteCurrentPayments(CType(claim, Claim), hdlr)
            DeleteAdjBills(CType(claim, Claim), hdlr)
            Dim i As Integer = 0
            ' An index loop is used because items are removed. i advances only when nothing was
            ' removed, since RemoveAt shifts the next item into position i.
            While i < claim.Vouchers.Count
                If CType(claim.Vouchers.Item(i), Voucher).IsAdj Then
                    claim.Vouchers.RemoveAt(i)
                Else
                    i = i + 1
                End If

            End While

            CreatePaymentsForClaim(CType(claim, Claim), hdlr)
            Save(CType(claim, Claim), hdlr)
            ' Claims of type BBACIRClaim, DVAACIRClaim or DVAAlliedHealth keep their children in
            ' ACIREncounters; all other types keep them in Vouchers. Only the matching list is
            ' saved.
            If claim.ClaimType <> EClaimTypes.BBACIRClaim AndAlso claim.ClaimType <> EClaimTypes.DVAACIRClaim AndAlso claim.ClaimType <> EClaimTypes.DVAAlliedHealth Then
                For Each v As Voucher In claim.Vouchers

                    If claim.ClaimStatus = EClaimStatus.TransmitError Then
                        v.VoucherStatus = VoucherStatus.TransmitError
                    ElseIf claim.ClaimStatus = EClaimStatus.Paid Then
                        v.VoucherStatus = VoucherStatus.Paid
                    ElseIf claim.ClaimStatus = EClaimStatus.Accepted Then
                        v.VoucherStatus = VoucherStatus.Accepted
                    End If
                    v.Paid = "H"
                    ' Every voucher records the whole claim's ClaimBenefitPaid as its PaidAmount.
                    ' PaidDate becomes Today, replacing the payment run date that
                    ' CreatePaymentsForClaim set.
                    v.PaidAmount = claim.ClaimBenefitPaid
                    v.PaidDate = Today
                    VoucherDBLayer.Save(v, True, hdlr, False)
                    Dim s As VoucherService
                    For Each s In v.Services
                        ' Services are saved after their voucher and take the voucher's ID as it
                        ' stands after that save.
                        s.VoucherID = v.ID
                        VoucherServiceDBLayer.Save(s, hdlr)
                    Next

                Next
            Else
                ' Encounters move from Created to CanBeTransmitted, and then to Verify under a
                ' DVAVerify claim. Any other status throws before the save.
                For Each v As ACIREncounter In claim.ACIREncounters
                    v.AcirClaimID = claim.ID
                    If v.VoucherStatus = VoucherStatus.Created Then
                        v.VoucherStatus = VoucherStatus.CanBeTransmitted
                    End If
                    If v.VoucherStatus = VoucherStatus.CanBeTransmitted AndAlso claim.ClaimStatus = EClaimStatus.DVAVerify Then
                        v.VoucherStatus = VoucherStatus.Verify
                    End If

                    If v.VoucherStatus <> VoucherStatus.CanBeTransmitted AndAlso v.VoucherStatus <> VoucherStatus.Created AndAlso v.VoucherStatus <> VoucherStatus.Verify Then
                        Throw New Exception("Error: Transmitted encounter cannot be updated")
                    End If
                    ACIREncounterDBLayer.Save(v, hdlr)
                    Dim ep As ACIREpisode
                    For Each ep In v.Episodes
                        ep.EncounterID = v.ID
                        ACIREpisodeDBLayer.Save(ep, hdlr)
                    Next
                Next
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            claim.ClaimMessage = "Error:" & ex.Message
            Throw
        End Try


    End Sub
    ''' <summary>
    ''' Saves a claim that is still batched (CanBeTransmitted or DVAVerify) together with its
    ''' children, on obj's handler or one of its own. The claim is saved first, so a new claim has
    ''' its ID before children are pointed at it. A voucher is refused if its stored
    ''' BILL_VOUCHER_STATUS differs from OriginalVoucherStatus, or if its status is not Created,
    ''' CanBeTransmitted or Verify.
    ''' </summary>
    Public Sub SaveBatchClaim(ByVal bclaim As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SaveBatchClaim

        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler = obj
        Dim claim As IClaim = CType(bclaim, IClaim)

        If claim.ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso claim.ClaimStatus <> EClaimStatus.DVAVerify Then
            Throw New Exception("Error: Transmitted claim cannot be updated ")
        End If
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If
        Try

            Save(CType(claim, Claim), hdlr)
            If claim.ClaimType <> EClaimTypes.BBACIRClaim AndAlso claim.ClaimType <> EClaimTypes.DVAACIRClaim AndAlso claim.ClaimType <> EClaimTypes.DVAAlliedHealth Then
                For Each v As Voucher In claim.Vouchers
                    ' ClaimID and PmsClaimID are copied from the claim after Save, so the ID of a
                    ' newly inserted claim reaches its vouchers.
                    v.ClaimID = claim.ID
                    v.PmsClaimID = claim.PmsClaimId
                    ' Concurrency check: the status stored in the database must still equal the
                    ' one the voucher was loaded with. A voucher with no ID queries BILL_ID 0, and
                    ' when that finds no row the check is skipped.
                    Dim reader As System.Data.IDataReader = hdlr.executeQry("select BILL_VOUCHER_STATUS from bill where Bill_ID = " & v.ID.GetValueOrDefault)

                    If reader.Read Then
                        Dim vs As VoucherStatus = FBDBFunction.DBToInt(reader, "BILL_VOUCHER_STATUS")
                        If v.OriginalVoucherStatus <> vs Then
                            Throw New Exception("Error: Voucher modified by another computer")
                        End If
                    End If
                    reader.Close()

                    ' Created becomes CanBeTransmitted, and CanBeTransmitted becomes Verify when
                    ' the claim is DVAVerify, so a Created voucher in a DVAVerify claim ends as
                    ' Verify in one pass.
                    If v.VoucherStatus = VoucherStatus.Created Then
                        v.VoucherStatus = VoucherStatus.CanBeTransmitted
                    End If


                    If v.VoucherStatus = VoucherStatus.CanBeTransmitted AndAlso claim.ClaimStatus = EClaimStatus.DVAVerify Then
                        v.VoucherStatus = VoucherStatus.Verify
                    End If

                    If v.VoucherStatus <> VoucherStatus.CanBeTransmitted AndAlso v.VoucherStatus <> VoucherStatus.Created AndAlso v.VoucherStatus <> VoucherStatus.Verify Then
                        Throw New Exception("Error: Transmitted voucher cannot be updated")
                    End If

                    VoucherDBLayer.Save(v, True, hdlr, False)
                    Dim s As VoucherService
                    For Each s In v.Services
                        s.VoucherID = v.ID
                        VoucherServiceDBLayer.Save(s, hdlr)
                    Next

                Next
            Else
                For Each v As ACIREncounter In claim.ACIREncounters
                    v.AcirClaimID = claim.ID
                    If v.VoucherStatus = VoucherStatus.Created Then
                        v.VoucherStatus = VoucherStatus.CanBeTransmitted
                    End If
                    If v.VoucherStatus = VoucherStatus.CanBeTransmitted AndAlso claim.ClaimStatus = EClaimStatus.DVAVerify Then
                        v.VoucherStatus = VoucherStatus.Verify
                    End If

                    If v.VoucherStatus <> VoucherStatus.CanBeTransmitted AndAlso v.VoucherStatus <> VoucherStatus.Created AndAlso v.VoucherStatus <> VoucherStatus.Verify Then
                        Throw New Exception("Error: Transmitted encounter cannot be updated")
                    End If
                    ACIREncounterDBLayer.Save(v, hdlr)
                    Dim ep As ACIREpisode
                    For Each ep In v.Episodes
                        ep.EncounterID = v.ID
                        ACIREpisodeDBLayer.Save(ep, hdlr)
                    Next
                Next
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)

            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Takes every voucher and encounter out of a batched claim, resetting each to Created with no
    ''' claim link, then deletes the CLAIM row. Both lists are processed whatever the claim type.
    ''' Any child not in Created, CanBeTransmitted or Verify throws. Vouchers get the same
    ''' concurrency check as in SaveBatchClaim.
    ''' </summary>
    Public Sub UnbatchClaimAndDelete(ByVal bclaim As IClaimBase, ByRef obj As Object)

        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler = obj
        Dim claim As IClaim = CType(bclaim, IClaim)

        If claim.ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso claim.ClaimStatus <> EClaimStatus.DVAVerify Then
            Throw New Exception("Error: Transmitted claim cannot be updated ")
        End If
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If
        Try
            For Each v As Voucher In claim.Vouchers
                Dim reader As System.Data.IDataReader = hdlr.executeQry("select BILL_VOUCHER_STATUS from bill where Bill_ID = " & v.ID.GetValueOrDefault)

                If reader.Read Then
                    Dim vs As VoucherStatus = FBDBFunction.DBToInt(reader, "BILL_VOUCHER_STATUS")
                    If v.OriginalVoucherStatus <> vs Then
                        Throw New Exception("Error: Voucher modified by another computer")
                    End If
                End If
                reader.Close()


                If v.VoucherStatus = VoucherStatus.CanBeTransmitted OrElse v.VoucherStatus = VoucherStatus.Created OrElse v.VoucherStatus = VoucherStatus.Verify Then
                    v.ClaimID = Nothing
                    v.PmsClaimID = Nothing
                    v.VoucherStatus = VoucherStatus.Created
                    VoucherDBLayer.Save(v, True, hdlr, False)
                    Dim s As VoucherService
                    For Each s In v.Services
                        s.VoucherID = v.ID
                        VoucherServiceDBLayer.Save(s, hdlr)
                    Next
                Else
                    Throw New Exception("Error: Voucher already transmitted cannot unbatch ")


                End If

            Next

            For Each v As ACIREncounter In claim.ACIREncounters
                If v.VoucherStatus = VoucherStatus.CanBeTransmitted OrElse v.VoucherStatus = VoucherStatus.Created OrElse v.VoucherStatus = VoucherStatus.Verify Then
                    v.AcirClaimID = Nothing
                    v.VoucherStatus = VoucherStatus.Created
                    ACIREncounterDBLayer.Save(v, hdlr)
                    Dim ep As ACIREpisode
                    For Each ep In v.Episodes
                        ep.EncounterID = v.ID
                        ACIREpisodeDBLayer.Save(ep, hdlr)
                    Next
                Else
                    Throw New Exception("Error: Encounter already transmitted cannot unbatch ")


                End If
            Next
            ' The claim row is deleted last, after every child has had its claim link cleared and
            ' been saved.
            hdlr.executeCmd("Delete from Claim where CLAIM_ID = " & claim.ID.GetValueOrDefault)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Detaches one voucher from its claim and clears its transmission date, PMS claim ID and
    ''' Medicare voucher number, then saves it on obj. Only Created, CanBeTransmitted or Verify
    ''' vouchers are accepted; the claim itself is neither checked nor changed.
    ''' </summary>
    Public Sub SaveUnBatchVoucher(ByVal v As IVoucher, ByRef obj As Object) Implements ClaimFactory.SaveUnBatchVoucher
        If v.VoucherStatus <> VoucherStatus.Created AndAlso v.VoucherStatus <> VoucherStatus.CanBeTransmitted AndAlso v.VoucherStatus <> VoucherStatus.Verify Then
            Throw New Exception("Transmitted voucher cannot be updated")
        End If

        v.VoucherStatus = VoucherStatus.Created
        v.ClaimID = Nothing
        v.DateOfTransmission = Nothing
        v.PmsClaimID = Nothing
        v.MedicareVoucherNum = Nothing
        VoucherDBLayer.Save(CType(v, Voucher), True, obj, False)


    End Sub
    ''' <summary>
    ''' Detaches one encounter from its claim and clears its encounter number, then saves it on obj.
    ''' The same three statuses are accepted as in SaveUnBatchVoucher.
    ''' </summary>
    Public Sub SaveUnBatchACIREncounter(ByVal v As IACIREncounter, ByRef obj As Object) Implements ClaimFactory.SaveUnBatchACIREncounter
        If v.VoucherStatus <> VoucherStatus.Created AndAlso v.VoucherStatus <> VoucherStatus.CanBeTransmitted AndAlso v.VoucherStatus <> VoucherStatus.Verify Then
            Throw New Exception("Transmitted voucher cannot be updated")
        End If

        v.VoucherStatus = VoucherStatus.Created
        v.AcirClaimID = Nothing
        v.ACIREncounterNum = Nothing
        ACIREncounterDBLayer.Save(CType(v, ACIREncounter), obj)

    End Sub

    ''' <summary>
    ''' Records stored content for a batched claim. The content must be non-blank; Nothing counts as
    ''' blank through Trim. The claim then moves to DVAVerify and is saved, and each voucher is
    ''' pointed at it, moved to Verify and saved. Services and encounters are not written here.
    ''' </summary>
    Public Sub StoreContentSave(ByVal bclaim As IClaimBase, ByRef obj As Object) Implements ClaimFactory.StoreContentSave

        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler = obj
        Dim claim As IClaim = CType(bclaim, IClaim)

        If claim.ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso claim.ClaimStatus <> EClaimStatus.DVAVerify Then
            Throw New Exception("Error: Transmitted claim cannot be updated ")
        End If
        If Trim(claim.StoredContent) = "" Then
            Throw New Exception("Error: Store Content Missing ")
        End If
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If
        Try

            ' The status is set before Save, so the saved row carries DVAVerify.
            claim.ClaimStatus = EClaimStatus.DVAVerify
            Save(CType(claim, Claim), hdlr)

            For Each v As Voucher In claim.Vouchers

                v.ClaimID = claim.ID
                If v.VoucherStatus <> VoucherStatus.CanBeTransmitted AndAlso v.VoucherStatus <> VoucherStatus.Created AndAlso v.VoucherStatus <> VoucherStatus.Verify Then
                    Throw New Exception("Error: Transmitted voucher cannot be updated")
                End If
                v.VoucherStatus = VoucherStatus.Verify
                VoucherDBLayer.Save(v, True, hdlr, False)

            Next

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Immunisation counterpart of StoreContentSave with the same guards, except that the claim
    ''' keeps its status. Encounters are moved to Verify and saved, then their episodes are linked
    ''' to the encounter ID and saved.
    ''' </summary>
    Public Sub StoreContentACIRSave(ByVal claim As IACIRClaim, ByRef obj As Object) Implements ClaimFactory.StoreContentACIRSave
        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler = obj

        If CType(claim, IClaim).ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso CType(claim, IClaim).ClaimStatus <> EClaimStatus.DVAVerify Then
            Throw New Exception("Error: Transmitted claim cannot be updated ")
        End If
        If Trim(CType(claim, IClaim).StoredContent) = "" Then
            Throw New Exception("Error: Store Content Missing ")
        End If
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If

        Try

            Save(CType(claim, Claim), hdlr)

            For Each v As ACIREncounter In CType(claim, IClaim).ACIREncounters

                v.AcirClaimID = CType(claim, IClaim).ID
                If v.VoucherStatus <> VoucherStatus.CanBeTransmitted AndAlso v.VoucherStatus <> VoucherStatus.Created AndAlso v.VoucherStatus <> VoucherStatus.Verify Then
                    Throw New Exception("Error: Transmitted voucher cannot be updated")
                End If
                v.VoucherStatus = VoucherStatus.Verify
                ACIREncounterDBLayer.Save(v, hdlr)
                Dim e As ACIREpisode

                For Each e In v.Episodes
                    e.EncounterID = v.ID
                    ACIREpisodeDBLayer.Save(e, hdlr)
                Next
            Next
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds claims with their vouchers from one joined result in which rows for the same claim
    ''' are adjacent, instead of a child load per claim. The inner loop treats a True result from
    ''' VoucherDBLayer.SetSingleWithSub as the reader standing on a further row. A change in
    ''' CLAIM_ID hands that row to the next claim without another Read. Rows whose voucher ID is not
    ''' positive are not added.
    ''' </summary>
    Private Shared Function UNUSEDGetCollectionWithSub(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As HList(Of Claim)


        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim col As New HList(Of Claim)
        Dim clm As Claim = Nothing
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = handlr
        End If


        Try
            Dim myReader As System.Data.IDataReader = hdlr.executeQry(sql)
            Dim nxt As Boolean = False
            nxt = myReader.Read()
            While nxt
                clm = New Claim()
                SetData(clm, myReader)
                col.Add(clm)

                Dim v As New Voucher
                nxt = False
                While VoucherDBLayer.SetSingleWithSub(v, myReader)

                    If v.ID.GetValueOrDefault > 0 Then
                        clm.Vouchers.Add(v)
                        v = Nothing
                    End If
                    If myReader("CLAIM_ID") <> clm.ID.GetValueOrDefault Then
                        nxt = True
                        Exit While
                    End If
                    v = New Voucher
                End While
                If v IsNot Nothing Then
                    If v.ID.GetValueOrDefault > 0 Then
                        clm.Vouchers.Add(v)
                        v.ParentClaim = clm
                    End If
                End If
            End While

            myReader.Close()

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
            Return col
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Marks a claim and all its vouchers and encounters Transmitted, using direct UPDATE
    ''' statements that share one timestamp dt and today's date, then logs the transmission with the
    ''' claim's TransactionId. Allowed from CanBeTransmitted, DVAVerify or Transmitting. On failure,
    ''' CancelEdit runs on the claim and every child, returning their in-memory values to those
    ''' before the edit began.
    ''' </summary>
    Public Sub SetTransmitted(ByVal bc As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmitted
        Dim claim As IClaim = CType(bc, IClaim)
        Dim vclm As Claim = CType(bc, IClaim)
        If claim.ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso claim.ClaimStatus <> EClaimStatus.DVAVerify AndAlso claim.ClaimStatus <> EClaimStatus.Transmitting Then
            Throw New Exception("Claim already transmitted of transmiting")
        End If

        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler
        If obj Is Nothing Then
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            handlr = hdlr
        Else
            hdlr = obj
        End If
        Try
            CType(claim, IEditableObject).BeginEdit()
            ' The status is set in memory first because the UPDATE text reads claim.ClaimStatus
            ' for its value.
            claim.ClaimStatus = EClaimStatus.Transmitted

            Dim dt As DateTime = Now
            Dim sql As String = "update claim set CLAIM_CLAIM_STATUS = " & claim.ClaimStatus _
                          & ", CLAIM_DATE_OF_TRANSMISSION = '" & Today.ToString("yyyy\/MM\/dd") & "'" _
                          & ", LASTUPDATEDTIMESTAMP = " & FBDBFunction.TimestampToDB(dt) _
                          & " where claim.CLAIM_ID = " & claim.ID.Value

            ' An update that touches no row means no claim row has that ID, and the whole call
            ' aborts. ID.Value also throws for a claim with no ID, and the catch handles that the
            ' same way.
            Dim aff As Integer = hdlr.executeCmd(sql)
            If aff <= 0 Then
                Throw New Exception("Claim updated from another machine")
            End If
            ' The in-memory timestamp is set to the same dt that was written to the row.
            vclm.LastUpdatedTimestamp = dt
            For Each v As Voucher In claim.Vouchers
                v.BeginEdit()
                v.VoucherStatus = VoucherStatus.Transmitted


                sql = "update bill set BILL_VOUCHER_STATUS = " & v.VoucherStatus _
                               & ",BILL_DATE_OF_TRANSMISSION = '" & Today.ToString("yyyy\/MM\/dd") & "'" _
                               & ", LASTUPDATEDTIMESTAMP = " & FBDBFunction.TimestampToDB(dt) _
                               & " where bill.BILL_ID = " & v.ID.Value
                aff = hdlr.executeCmd(sql)
                If aff <= 0 Then
                    Throw New Exception("Voucher updated from another machine")
                End If
                v.LastUpdatedTimestamp = dt
            Next

            For Each v As ACIREncounter In claim.ACIREncounters
                v.BeginEdit()
                v.VoucherStatus = VoucherStatus.Transmitted


                sql = "update ACIR_ENCOUNTER set ACIR_EN_VOUCHER_STATUS = " & v.VoucherStatus _
                               & ", LASTUPDATEDTIMESTAMP = " & FBDBFunction.TimestampToDB(dt) _
                               & " where ACIR_EN_ID = " & v.ID.Value
                aff = hdlr.executeCmd(sql)
                If aff <= 0 Then
                    Throw New Exception("Voucher updated from another machine")
                End If
                v.LastUpdatedTimestamp = dt


            Next

            LogTransmitted(claim, hdlr)

            vclm.EndEdit()
            For Each v As Voucher In vclm.Vouchers
                v.EndEdit()
            Next
            For Each v As ACIREncounter In claim.ACIREncounters
                v.EndEdit()
            Next
            DirectCast(claim, IEditableObject).EndEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            DirectCast(claim, IEditableObject).CancelEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            vclm.CancelEdit()
            For Each v As Voucher In vclm.Vouchers
                v.CancelEdit()
            Next
            For Each v As ACIREncounter In vclm.ACIREncounters
                v.CancelEdit()
            Next
            Throw

        End Try


    End Sub


    ''' <summary>
    ''' Moves a batched claim to Transmitting; unlike SetTransmitted, only CanBeTransmitted and
    ''' DVAVerify are allowed. The total is recomputed with UpdateTotal first. The claim then goes
    ''' through Save, so the claim row is written only when its RowState is Added or Modified. Each
    ''' voucher is re-linked, marked Transmitting and saved, each encounter is marked and saved, and
    ''' the step is logged.
    ''' </summary>
    Public Sub SetTransmitting(ByVal bc As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmitting
        Dim claim As IClaim = CType(bc, IClaim)
        Dim vclm As Claim = CType(bc, IClaim)

        If claim.ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso claim.ClaimStatus <> EClaimStatus.DVAVerify Then
            Throw New Exception("Claim already transmitted of transmiting")
        End If
        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler
        If obj Is Nothing Then
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            handlr = hdlr
        Else
            hdlr = obj
        End If
        Try
            CType(claim, IEditableObject).BeginEdit()
            claim.UpdateTotal()
            claim.ClaimStatus = EClaimStatus.Transmitting
            Save(CType(claim, Claim), hdlr)

            For Each v As Voucher In claim.Vouchers
                v.ClaimID = claim.ID
                v.VoucherStatus = VoucherStatus.Transmitting
                VoucherDBLayer.Save(v, True, hdlr, False)
            Next

            Dim ets As ACIREncounter
            For Each ets In claim.ACIREncounters
                ets.BeginEdit()
                ets.VoucherStatus = VoucherStatus.Transmitting
                ACIREncounterDBLayer.Save(ets, hdlr)
            Next
            LogTransmitting(claim, hdlr)
            vclm.EndEdit()
            For Each v As Voucher In vclm.Vouchers
                v.EndEdit()
            Next
            For Each v As ACIREncounter In claim.ACIREncounters
                v.EndEdit()
            Next
            DirectCast(claim, IEditableObject).EndEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            DirectCast(claim, IEditableObject).CancelEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            vclm.CancelEdit()
            For Each v As Voucher In vclm.Vouchers
                v.CancelEdit()
            Next
            For Each v As ACIREncounter In vclm.ACIREncounters
                v.CancelEdit()
            Next
            Throw

        End Try


    End Sub

    ''' <summary>
    ''' Undoes a Transmitting step: the claim and each child in Transmitting go back to
    ''' CanBeTransmitted. Other statuses, such as DVAVerify, are written back unchanged, while the
    ''' transmission date columns are still set to today. Rows are written by direct UPDATE with a
    ''' shared timestamp, a missing row aborts as in SetTransmitted, and the failure is logged.
    ''' </summary>
    Public Sub SetTransmittingFailed(ByVal bc As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetTransmittingFailed
        Dim claim As IClaim = CType(bc, IClaim)
        Dim vclm As Claim = CType(bc, IClaim)
        If claim.ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso claim.ClaimStatus <> EClaimStatus.DVAVerify AndAlso claim.ClaimStatus <> EClaimStatus.Transmitting Then
            Throw New Exception("Claim already transmitted of transmiting")
        End If

        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler

        If obj Is Nothing Then
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            handlr = hdlr
        Else
            hdlr = obj
        End If
        Try
            CType(claim, IEditableObject).BeginEdit()
            ' Only Transmitting is reversed; a claim in CanBeTransmitted or DVAVerify keeps that
            ' status and the UPDATE rewrites it as is.
            If claim.ClaimStatus = EClaimStatus.Transmitting Then
                claim.ClaimStatus = EClaimStatus.CanBeTransmitted
            End If

            Dim dt As DateTime = Now
            Dim sql As String = "update claim set CLAIM_CLAIM_STATUS = " & claim.ClaimStatus _
                          & ", CLAIM_DATE_OF_TRANSMISSION = '" & Today.ToString("yyyy\/MM\/dd") & "'" _
                          & ", LASTUPDATEDTIMESTAMP = " & FBDBFunction.TimestampToDB(dt) _
                          & " where claim.CLAIM_ID = " & claim.ID.Value
            Dim aff As Integer = hdlr.executeCmd(sql)
            If aff <= 0 Then
                Throw New Exception("Claim updated from another machine")
            End If
            vclm.LastUpdatedTimestamp = dt
            For Each v As Voucher In claim.Vouchers
                v.BeginEdit()
                If v.VoucherStatus = VoucherStatus.Transmitting Then
                    v.VoucherStatus = VoucherStatus.CanBeTransmitted
                End If
                sql = "update bill set BILL_VOUCHER_STATUS = " & v.VoucherStatus _
                               & ",BILL_DATE_OF_TRANSMISSION = '" & Today.ToString("yyyy\/MM\/dd") & "'" _
                               & ", LASTUPDATEDTIMESTAMP = " & FBDBFunction.TimestampToDB(dt) _
                               & " where bill.BILL_ID = " & v.ID.Value
                aff = hdlr.executeCmd(sql)
                If aff <= 0 Then
                    Throw New Exception("Voucher updated from another machine")
                End If
                v.LastUpdatedTimestamp = dt
            Next

            For Each v As ACIREncounter In claim.ACIREncounters
                v.BeginEdit()
                If v.VoucherStatus = VoucherStatus.Transmitting Then
                    v.VoucherStatus = VoucherStatus.CanBeTransmitted
                End If
                sql = "update ACIR_Encounter set ACIR_EN_VOUCHER_STATUS = " & v.VoucherStatus _
                               & ", LASTUPDATEDTIMESTAMP = " & FBDBFunction.TimestampToDB(dt) _
                               & " where ACIR_EN_ID = " & v.ID.Value
                aff = hdlr.executeCmd(sql)
                If aff <= 0 Then
                    Throw New Exception("Voucher updated from another machine")
                End If
                v.LastUpdatedTimestamp = dt


            Next

            LogTransmittingFail(claim, hdlr)

            vclm.EndEdit()
            For Each v As Voucher In vclm.Vouchers
                v.EndEdit()
            Next
            For Each v As ACIREncounter In claim.ACIREncounters
                v.EndEdit()
            Next
            DirectCast(claim, IEditableObject).EndEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            DirectCast(claim, IEditableObject).CancelEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            vclm.CancelEdit()
            For Each v As Voucher In vclm.Vouchers
                v.CancelEdit()
            Next
            For Each v As ACIREncounter In vclm.ACIREncounters
                v.CancelEdit()
            Next
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Writes a "Transmitting" log row for the claim's PMS claim ID at the current time, on the
    ''' caller's handler.
    ''' </summary>
    Private Shared Sub LogTransmitting(ByVal c As Claim, ByVal hdlr As HWSCommon.IDBHandler)
        WriteLog(c.PmsClaimId, Now, "Transmitting", "", hdlr)
    End Sub

    ''' <summary>
    ''' Writes a "Transmitting failed" log row with an empty message, on the caller's handler.
    ''' </summary>
    Private Shared Sub LogTransmittingFail(ByVal c As Claim, ByVal hdlr As HWSCommon.IDBHandler)
        WriteLog(c.PmsClaimId, Now, "Transmitting failed", "", hdlr)
    End Sub


    ''' <summary>
    ''' Writes a "Transmitted" log row whose message is the claim's TransactionId.
    ''' </summary>
    Private Shared Sub LogTransmitted(ByVal c As Claim, ByVal hdlr As HWSCommon.IDBHandler)
        WriteLog(c.PmsClaimId, Now, "Transmitted", c.TransactionId, hdlr)
    End Sub

    ''' <summary>
    ''' Writes one CLAIM_TRANSMISSION_LOG row (claim number, date and time, result, message) on
    ''' hdlr, or on a handler of its own when hdlr is Nothing, and returns the row's ID.
    ''' </summary>
    Private Shared Function WriteLog(ByVal claimId As String, ByVal timeOfTran As Date, ByVal result As String, ByVal message As String, ByVal hdlr As HWSCommon.IDBHandler) As Integer
        Dim handlr As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If
        Try
            Dim cmd As System.Data.IDbCommand = hdlr.getCommand()
            ' The returning CTL_ID clause makes the insert yield one row, read with a data reader,
            ' whose first column is the new log ID.
            cmd.CommandText = "insert into CLAIM_TRANSMISSION_LOG (CTL_PMS_CLAIM_ID,CTL_DATE,CTL_TIME,CTL_RESULT,CTL_MESSAGE) values (@CTL_PMS_CLAIM_ID,@CTL_DATE,@CTL_TIME,@CTL_RESULT,@CTL_MESSAGE) returning CTL_ID"
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CTL_PMS_CLAIM_ID", FBDBFunction.StringToDBParam(claimId, True)))
            ' Both the date and time columns come from timeOfTran: the date column gets its date
            ' part and the time column the full value.
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CTL_DATE", timeOfTran.Date))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CTL_TIME", timeOfTran))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CTL_RESULT", FBDBFunction.StringToDBParam(result, False)))
            ' The message is passed through FBDBFunction.MaxTruc with a limit of 1000 before being
            ' bound.
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CTL_MESSAGE", FBDBFunction.StringToDBParam(FBDBFunction.MaxTruc(message, 1000), False)))
            Dim myReader As System.Data.IDataReader = hdlr.executeQry(cmd)
            myReader.Read()
            ' Assigning to WriteLog sets the function's return value; the reader is then closed
            ' and the handler freed.
            WriteLog = CInt(myReader(0))
            myReader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes a claim and everything attached to it, children before parents: the service items of
    ''' its bills, the bills, the episodes of its encounters, the encounters, then the claim row. A
    ''' claim without an ID runs these deletes against ID 0. No status check is made here, unlike
    ''' DeleteVoucher.
    ''' </summary>
    Public Shared Sub DeleteClaim(ByVal c As Claim, ByVal hdlr As HWSCommon.IDBHandler)

        Dim handlr As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If

        Try
            Dim sql As String = "delete from SERVICE_BILL_ITEM where BILL_ID in (select BILL_ID from BILL where BILL_CLAIM_ID = " & c.ID.GetValueOrDefault() & ")"
            hdlr.executeCmd(sql)
            sql = "delete from BILL where BILL_CLAIM_ID = " & c.ID.GetValueOrDefault() & ""
            hdlr.executeCmd(sql)
            sql = "delete from ACIR_EPISODE where ACIR_EP_ENCOUNTER_ID in (select ACIR_EN_ID from ACIR_ENCOUNTER where ACIR_EN_ACIR_CLAIM_ID = " & c.ID.GetValueOrDefault() & ")"
            hdlr.executeCmd(sql)
            sql = "delete from ACIR_ENCOUNTER where ACIR_EN_ACIR_CLAIM_ID = " & c.ID.GetValueOrDefault() & ""
            hdlr.executeCmd(sql)
            sql = "delete from CLAIM where CLAIM_ID =" & c.ID.GetValueOrDefault()
            hdlr.executeCmd(sql)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Deletes one voucher and its service items, but only while the voucher is still Created. The
    ''' check runs before any handler is taken, so a refused voucher causes no database work.
    ''' </summary>
    Public Shared Sub DeleteVoucher(ByVal v As Voucher, ByVal hdlr As HWSCommon.IDBHandler)
        Dim handlr As HWSCommon.IDBHandler = Nothing
        If v.VoucherStatus <> VoucherStatus.Created Then
            Throw New Exception("This Voucher cannot be deleted")
        End If

        If hdlr Is Nothing Then
            handlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = handlr
        End If

        Try
            Dim sql As String = "delete from SERVICE_BILL_ITEM where BILL_ID = " & v.ID.GetValueOrDefault()
            hdlr.executeCmd(sql)
            sql = "delete from BILL where BILL_ID = " & v.ID.GetValueOrDefault()
            hdlr.executeCmd(sql)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Hands out a new pooled handler as an opaque Object. Callers pass it as obj to the other
    ''' factory methods and end it with Commit or Rollback.
    ''' </summary>
    Public Function StartTransaction() As Object Implements ClaimFactory.StartTransaction
        Return HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler

    End Function

    ''' <summary>
    ''' Combines the separate date and time into one value for WriteLog and returns the new log
    ''' row's ID through id. Because Nothing is passed, WriteLog takes and frees a handler of its
    ''' own.
    ''' </summary>
    Public Sub LogTransmission(ByVal claimId As String, ByVal dateOfTrans As Date, ByVal timeOfTran As Date, ByVal result As String, ByVal Message As String, ByRef id As Integer) Implements ClaimFactory.LogTransmission
        id = WriteLog(claimId, HWSCommon.DBFunction.CombineDateTime(dateOfTrans, timeOfTran), result, Message, Nothing)
    End Sub

    ''' <summary>
    ''' Marks a claim UnacceptableError and saves the claim row through Save. Allowed from
    ''' CanBeTransmitted, DVAVerify or Transmitting. The direct cast to Claim throws for any other
    ''' IClaimBase implementation.
    ''' </summary>
    Public Sub SetUnacceptableError(ByVal cl As IClaimBase, ByRef obj As Object) Implements ClaimFactory.SetUnacceptableError
        Dim claimobj As Claim = CType(cl, Claim)

        If claimobj.ClaimStatus <> EClaimStatus.CanBeTransmitted AndAlso claimobj.ClaimStatus <> EClaimStatus.DVAVerify AndAlso claimobj.ClaimStatus <> EClaimStatus.Transmitting Then
            Throw New Exception("Claim already transmitted of transmiting")
        End If

        Dim handlr As HWSCommon.IDBHandler = Nothing
        Dim hdlr As HWSCommon.IDBHandler

        If obj Is Nothing Then
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            handlr = hdlr
        Else
            hdlr = obj
        End If
        Try
            DirectCast(claimobj, IEditableObject).BeginEdit()

            claimobj.ClaimStatus = EClaimStatus.UnacceptableError

            ' Only the two ACIR claim types touch their encounters, and only in memory, since this
            ' method saves just the claim row.
            If claimobj.ClaimType = EClaimTypes.BBACIRClaim OrElse claimobj.ClaimType = EClaimTypes.DVAACIRClaim Then
                'Update vouchers should be updated within claim update in servr

                Dim vc As ACIREncounter
                For Each vc In claimobj.ACIREncounters
                    vc.VoucherStatus = VoucherStatus.UnacceptableError
                Next
            End If

            Dim dt As DateTime = Now
            Save(claimobj, hdlr)

            claimobj.EndEdit()
            DirectCast(claimobj, IEditableObject).EndEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        Catch ex As Exception
            DirectCast(claimobj, IEditableObject).CancelEdit()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, True)
            claimobj.CancelEdit()
            For Each v As Voucher In claimobj.Vouchers
                v.CancelEdit()
            Next
            For Each v As ACIREncounter In claimobj.ACIREncounters
                v.CancelEdit()
            Next
            Throw
        End Try
    End Sub

    Public Function CreateACIRClaim() As IACIRClaim Implements ClaimFactory.CreateACIRClaim
        Return New Claim()
    End Function

    ''' <summary>
    ''' Returns a report table of claims that carry a payment run number. When both dates are
    ''' missing it returns an empty table; otherwise each date bound is applied only when given.
    ''' Three display columns are added: doctor first and last name, patient first and last name,
    ''' and BSB code and account number joined with " / ".
    ''' </summary>
    Public Shared Function GetClaimsByPaymentDate(ByVal startDt As Date, ByVal endate As Date) As DataTable

        If startDt = Nothing AndAlso endate = Nothing Then
            Return New DataTable
        End If

        Dim sql As String
        ' Joining claim and bill gives one result row per bill, so a claim with three bills
        ' appears three times.
        sql = "select claim.*,bill.BILL_DOCTOR_FNAME,bill.BILL_DOCTOR_LNAME,bill.BILL_FOR_FNAME,bill.BILL_FOR_LNAME from claim,bill where bill.BILL_CLAIM_ID = claim.CLAIM_ID " _
                        & "and CLAIM_PAYMENT_RUN_NUM is not null and CLAIM_PAYMENT_RUN_NUM <> ''  "

        ' A Date compared with Nothing is compared with its default, so "> Nothing" means the
        ' bound was supplied.
        If startDt > Nothing Then
            sql = sql & " and CLAIM_PAYMENT_RUN_DATE >= '" & startDt.ToString("yyyy\/MM\/dd") & "'"
        End If
        If endate > Nothing Then
            sql = sql & " and CLAIM_PAYMENT_RUN_DATE <= '" & endate.ToString("yyyy\/MM\/dd") & "'"
        End If


        Dim handlr As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            Dim dtable As DataTable = handlr.getDataTable(sql)

            dtable.Columns.Add("Provider_Name", GetType(String))
            dtable.Columns.Add("Patient_Name", GetType(String))
            dtable.Columns.Add("Bank_no", GetType(String))
            For Each row As DataRow In dtable.Rows
                row("Provider_Name") = row("BILL_DOCTOR_FNAME").ToString() + " " + row("BILL_DOCTOR_LNAME").ToString()
                row("Patient_Name") = row("BILL_FOR_FNAME").ToString() + " " + row("BILL_FOR_LNAME").ToString()
                row("Bank_no") = row("CLAIM_B_S_B_CODE").ToString() + " / " + row("CLAIM_BANK_ACCOUNT_NUM").ToString()
            Next

            Return dtable
        Catch ex As Exception
            ' do nothing
        Finally
            ' Finally frees the handler with False whether or not reading failed. After a failure
            ' the function reaches its end without a Return and yields Nothing.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(handlr, False)
        End Try


    End Function

    ''' <summary>
    ''' Returns a plain Claim for DVA allied claims, like the other creation methods.
    ''' </summary>
    Public Function CreateDVAAlliedClaim() As IDVAAlliedClaim Implements ClaimFactory.CreateDVAAlliedClaim
        Return New Claim()
    End Function
End Class
