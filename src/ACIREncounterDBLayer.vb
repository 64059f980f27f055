' Loads and stores ACIR encounter records in a Firebird database, mapping each row of the
' ACIR_ENCOUNTER table onto an ACIREncounter object. Reads go through GetSingle, GetCollection or
' GetCollectionRecur, which run a query and hand each row to SetData; the recursive variant also
' loads each encounter's episodes through ACIREpisodeDBLayer. Save writes one encounter through an
' insert or update stored procedure and then writes its episodes on the same handler. The query
' helpers and Save either use a caller's handler or borrow one from the pool, and hand it back
' with a flag that is True only when an exception occurred.
Imports FirebirdSql.data.firebirdClient
Public Class ACIREncounterDBLayer
    Private Const TABLE_NAME As String = "ACIR_ENCOUNTER"

    ''' <summary>
    ''' Returns an encounter built from the first row the query yields, or Nothing when it yields no
    ''' rows; any further rows are ignored.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As ACIREncounter
        ' ip holds a handler only when this method took it from the pool. With a caller-supplied
        ' handler it stays Nothing, and that Nothing is what gets passed to freeDBHandler below.
        Dim ip As HWSCommon.IDBHandler = Nothing
        Dim item As ACIREncounter = Nothing
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            If reader.Read Then
                item = New ACIREncounter
                SetData(item, reader)
            End If
            ' The reader is closed before the handler goes back to the pool with False, which
            ' marks a normal finish.
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            ' On any failure the handler is returned with True and the exception is rethrown
            ' unchanged, so callers still see the original error.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Follows the same pattern as GetSingle but reads every row. An empty result gives an empty
    ''' list, never Nothing.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As GPC.Application.Common.HList(Of ACIREncounter)
        Dim ip As HWSCommon.IDBHandler = Nothing
        Dim list As New GPC.Application.Common.HList(Of ACIREncounter)
        Dim item As ACIREncounter = Nothing
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Do While reader.Read
                item = New ACIREncounter
                SetData(item, reader)
                list.Add(item)
            Loop
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
        Return list
    End Function

    ''' <summary>
    ''' Like GetCollection, but it appends to vlist when one is given, so the results reach the
    ''' caller through that same list object. It also loads each encounter's episodes as it goes.
    ''' For example, if vlist already holds 2 encounters and the query returns 3 rows, vlist ends
    ''' with 5 and is also the list returned.
    ''' </summary>
    Private Shared Function GetCollectionRecur(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal vlist As GPC.Application.Common.HList(Of ACIREncounter) = Nothing) As GPC.Application.Common.HList(Of ACIREncounter)
        Dim ip As HWSCommon.IDBHandler = Nothing
        Dim list As New GPC.Application.Common.HList(Of ACIREncounter)
        Dim item As ACIREncounter = Nothing
        If Not vlist Is Nothing Then
            list = vlist
        End If
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Do While reader.Read
                item = New ACIREncounter
                SetData(item, reader)
                ' Episodes are loaded per row into the encounter's own Episodes collection, after
                ' SetData has set item.ID. This call is given Nothing, not hdlr.
                ACIREpisodeDBLayer.FillByEncounterID(item.ID, item.Episodes, Nothing, False)


                list.Add(item)
            Loop
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
        Return list
    End Function


    ''' <summary>
    ''' Returns Nothing when no encounter has this ID. The ID is formatted straight into the query
    ''' text.
    ''' </summary>
    Public Shared Function GetByID(ByVal ID As Integer) As ACIREncounter
        Dim sql As String
        sql = "select * from ACIR_ENCOUNTER where ID = " & ID

        Return GetSingle(sql)
    End Function


    ''' <summary>
    ''' Writes one encounter and then its episodes, all on a single handler. Deleted and Saved
    ''' encounters are skipped entirely, including their episodes. Added rows go through
    ''' ACIR_ENCOUNTER_INS, whose result must carry the new ID in its first column and a LastUpdated
    ''' column; any other state uses ACIR_ENCOUNTER_UPD.
    ''' </summary>
    Public Shared Sub Save(ByVal item As ACIREncounter, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)
        Dim cmd As IDbCommand
        Dim ip As HWSCommon.IDBHandler = Nothing
        If (item.RowState = GPC.Application.Common.ObjectState.Deleted) Then
            Exit Sub
        End If
        If (item.RowState = GPC.Application.Common.ObjectState.Saved) Then
            Exit Sub
        End If
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            cmd = hdlr.getCommand
            Dim sql As String
            ' Only Added chooses the insert procedure. Modified, and any other state not excluded
            ' above, gets the update procedure's text.
            If item.RowState = GPC.Application.Common.ObjectState.Added Then
                sql = "select * from ACIR_ENCOUNTER_INS (@ACIR_EN_ACIR_CLAIM_ID,@ACIR_EN_A_C_I_R_ENCOUNTER_NUM,@ACIR_EN_PATIENT_ID,@ACIR_EN_IMMUNIZING_DOCTOR_ID,@ACIR_EN_INFORMATION_DOCTOR_ID,@ACIR_EN_IMMUN_PROVIDER_NUM,@ACIR_EN_INFOR_PROVIDER_NUM,@ACIR_EN_ATSI_INDICATOR,@ACIR_EN_CLINIC_CODE,@ACIR_EN_COMMUNITY_CODE,@ACIR_EN_CONTACT_PHONE_NUM,@ACIR_EN_DATE_OF_IMMUNISATION,@ACIR_EN_HEP_B_BIRTH_DOSE_DATE,@ACIR_EN_HEP_B_BIRTH_DOSE_IND,@ACIR_EN_PAT_ADDRESS_LINE1,@ACIR_EN_PAT_ADDRESS_LINE2,@ACIR_EN_PAT_ADDRESS_LOCALITY,@ACIR_EN_PAT_ADDRESS_POSTCODE,@ACIR_EN_PAT_DATE_OF_BIRTH,@ACIR_EN_PAT_FAMILY_NAME,@ACIR_EN_PAT_FIRST_NAME,@ACIR_EN_PAT_GENDER,@ACIR_EN_PAT_MEDICARE_CARD_NUM,@ACIR_EN_PAT_PROVIDER_CHILD_ID,@ACIR_EN_PAT_REFERENCE_NUM,@ACIR_EN_PAT_SECOND_INITIAL,@ACIR_EN_VOUCHER_STATUS,@ACIR_EN_ENCOUNTER_ERROR_CODE,@ACIR_EN_NEXT_DUE_DATE,@ACIR_EN_TYPE,@ACIR_EN_HPII,@ACIR_EN_HPIO,@ACIR_EN_IMMUNISING_HPII,@ACIR_EN_IMMUNISING_HPIO,@ACIR_EN_OVERSEAS,@ACIR_EN_SCHOOLID,@ACIR_EN_PATIENT_IHI,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            Else
                sql = "select * from ACIR_ENCOUNTER_UPD (@ACIR_EN_ID,@ACIR_EN_ACIR_CLAIM_ID,@ACIR_EN_A_C_I_R_ENCOUNTER_NUM,@ACIR_EN_PATIENT_ID,@ACIR_EN_IMMUNIZING_DOCTOR_ID,@ACIR_EN_INFORMATION_DOCTOR_ID,@ACIR_EN_IMMUN_PROVIDER_NUM,@ACIR_EN_INFOR_PROVIDER_NUM,@ACIR_EN_ATSI_INDICATOR,@ACIR_EN_CLINIC_CODE,@ACIR_EN_COMMUNITY_CODE,@ACIR_EN_CONTACT_PHONE_NUM,@ACIR_EN_DATE_OF_IMMUNISATION,@ACIR_EN_HEP_B_BIRTH_DOSE_DATE,@ACIR_EN_HEP_B_BIRTH_DOSE_IND,@ACIR_EN_PAT_ADDRESS_LINE1,@ACIR_EN_PAT_ADDRESS_LINE2,@ACIR_EN_PAT_ADDRESS_LOCALITY,@ACIR_EN_PAT_ADDRESS_POSTCODE,@ACIR_EN_PAT_DATE_OF_BIRTH,@ACIR_EN_PAT_FAMILY_NAME,@ACIR_EN_PAT_FIRST_NAME,@ACIR_EN_PAT_GENDER,@ACIR_EN_PAT_MEDICARE_CARD_NUM,@ACIR_EN_PAT_PROVIDER_CHILD_ID,@ACIR_EN_PAT_REFERENCE_NUM,@ACIR_EN_PAT_SECOND_INITIAL,@ACIR_EN_VOUCHER_STATUS,@ACIR_EN_ENCOUNTER_ERROR_CODE,@ACIR_EN_NEXT_DUE_DATE,@ACIR_EN_TYPE,@ACIR_EN_HPII,@ACIR_EN_HPIO,@ACIR_EN_IMMUNISING_HPII,@ACIR_EN_IMMUNISING_HPIO,@ACIR_EN_OVERSEAS,@ACIR_EN_SCHOOLID,@ACIR_EN_PATIENT_IHI,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            End If
            ' Every parameter is added in both cases, and the two SQL texts name the same ones
            ' except @ACIR_EN_ID, which only the update text lists. Nullable ints, dates and
            ' timestamps go through the Null-aware converters.
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_ID", FBDBFunction.IntNullToDBParam(item.ID)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_ACIR_CLAIM_ID", FBDBFunction.IntNullToDBParam(item.AcirClaimID)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_A_C_I_R_ENCOUNTER_NUM", FBDBFunction.StringToDBParam(item.ACIREncounterNum, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PATIENT_ID", FBDBFunction.IntNullToDBParam(item.PatientID)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_IMMUNIZING_DOCTOR_ID", FBDBFunction.IntNullToDBParam(item.ImmunizingDoctorID)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_INFORMATION_DOCTOR_ID", FBDBFunction.IntNullToDBParam(item.InformationDoctorID)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_IMMUN_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.ImmunisingProviderNum, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_INFOR_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.InformationProviderNum, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_ATSI_INDICATOR", FBDBFunction.BoolToDBParam(item.AtsiIndicator)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_CLINIC_CODE", FBDBFunction.StringToDBParam(item.ClinicCode, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_COMMUNITY_CODE", FBDBFunction.StringToDBParam(item.CommunityCode, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_CONTACT_PHONE_NUM", FBDBFunction.StringToDBParam(item.ContactPhoneNum, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_DATE_OF_IMMUNISATION", FBDBFunction.DateNullToDBParam(item.DateOfImmunisation)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_HEP_B_BIRTH_DOSE_DATE", FBDBFunction.DateNullToDBParam(item.HepBBirthDoseDate)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_HEP_B_BIRTH_DOSE_IND", FBDBFunction.BoolToDBParam(item.HepBBirthDoseInd)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_ADDRESS_LINE1", FBDBFunction.StringToDBParam(item.PatientAddressLine1, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_ADDRESS_LINE2", FBDBFunction.StringToDBParam(item.PatientAddressLine2, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_ADDRESS_LOCALITY", FBDBFunction.StringToDBParam(item.PatientAddressLocality, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_ADDRESS_POSTCODE", FBDBFunction.StringToDBParam(item.PatientAddressPostcode, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_DATE_OF_BIRTH", FBDBFunction.DateNullToDBParam(item.PatientDateOfBirth)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_FAMILY_NAME", FBDBFunction.StringToDBParam(item.PatientFamilyName, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_FIRST_NAME", FBDBFunction.StringToDBParam(item.PatientFirstName, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_GENDER", FBDBFunction.StringToDBParam(item.PatientGender, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_MEDICARE_CARD_NUM", FBDBFunction.StringToDBParam(item.PatientMedicareCardNum, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_PROVIDER_CHILD_ID", FBDBFunction.StringToDBParam(item.PatientProviderChildId, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_REFERENCE_NUM", FBDBFunction.StringToDBParam(item.PatientReferenceNum, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PAT_SECOND_INITIAL", FBDBFunction.StringToDBParam(item.PatientSecondInitial, True)))
            ' VoucherStatus is stored as its integer value, and SetData reads it back by casting
            ' that integer to the enum, so the enum's numeric values must stay stable. ACIRType
            ' below is handled the same way.
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_VOUCHER_STATUS", FBDBFunction.IntNullToDBParam(CInt(item.VoucherStatus))))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_ENCOUNTER_ERROR_CODE", FBDBFunction.StringToDBParam(item.EncounterErrorCode, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_NEXT_DUE_DATE", FBDBFunction.DateNullToDBParam(item.NextDueDate)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_TYPE", FBDBFunction.IntNullToDBParam(CInt(item.ACIRType))))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_HPII", FBDBFunction.StringToDBParam(item.InformationProviderHPII, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_HPIO", FBDBFunction.StringToDBParam(item.InformationProviderHPIO, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_IMMUNISING_HPII", FBDBFunction.StringToDBParam(item.ImmunisingProviderHPII, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_IMMUNISING_HPIO", FBDBFunction.StringToDBParam(item.ImmunisingProviderHPIO, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_OVERSEAS", FBDBFunction.BoolToDBParam(item.Overseas)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_SCHOOLID", FBDBFunction.StringToDBParam(item.SchoolID, True)))
            cmd.Parameters.Add(New FbParameter("@ACIR_EN_PATIENT_IHI", FBDBFunction.StringToDBParam(item.PatientIHI, True)))
            cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
            cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
            cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
            ' setid records that this call inserted the encounter. It decides below whether
            ' DeletedForEncounter runs before the episodes are written.
            Dim setid = False
            cmd.CommandText = sql
            ' The insert's result row supplies the new key and the server's timestamp. The insert
            ' returns only one timestamp, so it fills both CreatedTimestamp and
            ' LastUpdatedTimestamp. No row means no ID came back, so an exception aborts the save
            ' before any episode is written.
            If item.RowState = GPC.Application.Common.ObjectState.Added Then
                setid = True
                Dim reader As IDataReader
                reader = hdlr.executeQry(cmd)
                If reader.Read Then
                    item.ID = CInt(reader.Item(0))
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("LastUpdated"))
                    item.CreatedTimestamp = item.LastUpdatedTimestamp
                    item.AcceptChanges()
                Else
                    Throw New Exception("Insert ID Not retrieved")
                End If
            ElseIf item.RowState = GPC.Application.Common.ObjectState.Modified Then
                Dim reader As IDataReader
                reader = hdlr.executeQry(cmd)
                If reader.Read Then
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("LastUpdated"))
                Else
                    Throw New Exception("Timestamp Not retrieved")
                End If
                item.AcceptChanges()
            End If
            ' For any encounter not inserted in this call, DeletedForEncounter runs on the same
            ' handler before the episodes are written. Besides Modified, this includes any state
            ' other than Added, Modified, Deleted and Saved; such a state skips both database
            ' calls above.
            If Not setid Then
                ACIREpisodeDBLayer.DeletedForEncounter(item.ID, hdlr)
            End If
            ' Each episode that is neither Detached nor Saved is linked to the encounter's ID,
            ' marked Added and saved on the shared handler. item.ID must already be set, and for
            ' new encounters the insert branch sets it. Example: a Modified encounter with three
            ' episodes, one Detached and one Saved, writes only the remaining episode, as an Added
            ' row with EncounterID equal to item.ID.
            For Each obj As ACIREpisode In item.Episodes
                If obj.RowState <> GPC.Application.Common.ObjectState.Detached Then
                    If obj.RowState <> GPC.Application.Common.ObjectState.Saved Then
                        obj.EncounterID = item.ID
                        obj.SetAdded()
                        ACIREpisodeDBLayer.Save(obj, hdlr)
                    End If
                End If
            Next

            ' This point is reached only after the encounter and all its episodes were written. A
            ' failure in any episode save takes the catch path instead.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies the row at the reader's current position into item, converting database nulls with
    ''' the FBDBFunction helpers. The reader must already be on a row and must include every column
    ''' named here.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As ACIREncounter, ByVal reader As System.Data.IDataReader)


        ' All assignments happen between BeginEdit and EndEdit, and AcceptChanges runs after the
        ' last field. The freshly loaded values are therefore what the object holds as its
        ' accepted state.
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "ACIR_EN_ID")
        item.AcirClaimID = FBDBFunction.DBToNullInt(reader, "ACIR_EN_ACIR_CLAIM_ID")
        item.ACIREncounterNum = FBDBFunction.DBtoString(reader.Item("ACIR_EN_A_C_I_R_ENCOUNTER_NUM"))
        item.PatientID = FBDBFunction.DBToNullInt(reader, "ACIR_EN_PATIENT_ID")
        item.ImmunizingDoctorID = FBDBFunction.DBToNullInt(reader, "ACIR_EN_IMMUNIZING_DOCTOR_ID")
        item.InformationDoctorID = FBDBFunction.DBToNullInt(reader, "ACIR_EN_INFORMATION_DOCTOR_ID")
        item.ImmunisingProviderNum = FBDBFunction.DBtoString(reader.Item("ACIR_EN_IMMUN_PROVIDER_NUM"))
        item.InformationProviderNum = FBDBFunction.DBtoString(reader.Item("ACIR_EN_INFOR_PROVIDER_NUM"))
        item.AtsiIndicator = FBDBFunction.DBToBool(reader.Item("ACIR_EN_ATSI_INDICATOR"))
        item.ClinicCode = FBDBFunction.DBtoString(reader.Item("ACIR_EN_CLINIC_CODE"))
        item.CommunityCode = FBDBFunction.DBtoString(reader.Item("ACIR_EN_COMMUNITY_CODE"))
        item.ContactPhoneNum = FBDBFunction.DBtoString(reader.Item("ACIR_EN_CONTACT_PHONE_NUM"))
        item.DateOfImmunisation = FBDBFunction.DBToNullDate(reader.Item("ACIR_EN_DATE_OF_IMMUNISATION"))
        item.HepBBirthDoseDate = FBDBFunction.DBToNullDate(reader.Item("ACIR_EN_HEP_B_BIRTH_DOSE_DATE"))
        item.HepBBirthDoseInd = FBDBFunction.DBToBool(reader.Item("ACIR_EN_HEP_B_BIRTH_DOSE_IND"))
        item.PatientAddressLine1 = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_ADDRESS_LINE1"))
        item.PatientAddressLine2 = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_ADDRESS_LINE2"))
        item.PatientAddressLocality = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_ADDRESS_LOCALITY"))
        item.PatientAddressPostcode = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_ADDRESS_POSTCODE"))
        item.PatientDateOfBirth = FBDBFunction.DBToNullDate(reader.Item("ACIR_EN_PAT_DATE_OF_BIRTH"))
        item.PatientFamilyName = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_FAMILY_NAME"))
        item.PatientFirstName = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_FIRST_NAME"))
        item.PatientGender = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_GENDER"))
        item.PatientMedicareCardNum = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_MEDICARE_CARD_NUM"))
        item.PatientProviderChildId = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_PROVIDER_CHILD_ID"))
        item.PatientReferenceNum = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_REFERENCE_NUM"))
        item.PatientSecondInitial = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PAT_SECOND_INITIAL"))
        ' VoucherStatus and ACIRType are read with DBToInt, not the nullable reader, and the
        ' integer is cast to their enums. This matches how Save writes them with CInt.
        item.VoucherStatus = CType(FBDBFunction.DBToInt(reader, "ACIR_EN_VOUCHER_STATUS"), GPC.HIC.Interfaces.VoucherStatus)
        item.EncounterErrorCode = FBDBFunction.DBtoString(reader.Item("ACIR_EN_ENCOUNTER_ERROR_CODE"))
        item.NextDueDate = FBDBFunction.DBToNullDate(reader.Item("ACIR_EN_NEXT_DUE_DATE"))
        item.ACIRType = CType(FBDBFunction.DBToInt(reader, "ACIR_EN_TYPE"), GPC.HIC.Interfaces.EACIRType)
        item.InformationProviderHPII = FBDBFunction.DBtoString(reader.Item("ACIR_EN_HPII"))
        item.InformationProviderHPIO = FBDBFunction.DBtoString(reader.Item("ACIR_EN_HPIO"))
        item.ImmunisingProviderHPII = FBDBFunction.DBtoString(reader.Item("ACIR_EN_IMMUNISING_HPII"))
        item.ImmunisingProviderHPIO = FBDBFunction.DBtoString(reader.Item("ACIR_EN_IMMUNISING_HPIO"))
        item.Overseas = FBDBFunction.DBToBool(reader.Item("ACIR_EN_OVERSEAS"))
        item.SchoolID = FBDBFunction.DBtoString(reader.Item("ACIR_EN_SCHOOLID"))
        item.PatientIHI = FBDBFunction.DBtoString(reader.Item("ACIR_EN_PATIENT_IHI"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader.Item("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("LASTUPDATEDTIMESTAMP"))
        item.AcceptChanges()
        item.EndEdit()

    End Sub

    ''' <summary>
    ''' Loads every encounter for claim id, with its episodes, into vlist and always returns
    ''' Nothing, so the caller reads the results from vlist and not from the return value. hdlr is
    ''' passed through to the query.
    ''' </summary>
    Public Shared Function FillByClaimIDRecur(ByVal id As Integer, ByVal vlist As GPC.Application.Common.HList(Of ACIREncounter), Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False) As Voucher
        Dim sql As String
        sql = "select * from ACIR_ENCOUNTER where ACIR_EN_ACIR_CLAIM_ID = " & id
        GetCollectionRecur(sql, hdlr, vlist)
        Return Nothing
    End Function


End Class
