Imports FirebirdSql.Data.FirebirdClient
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces

''' <summary>
''' The lines of a bill (SERVICE_BILL_ITEM rows, keyed by BILL_LINE_ID, BILL_ID their bill). The
''' shared methods load and store them; an instance describes the table to the search and report
''' tool (VoucherService.getSearchableObject).
''' </summary>
Public Class VoucherServiceDBLayer
    Implements SearchObject.ISearchableObject
    ''' <summary>
    ''' Every statement in this class is built by concatenating this name, and the search side
    ''' reports it through TableName and stamps it onto each field from makeField. Renaming the
    ''' table therefore means changing only this value, provided the column names still match.
    ''' </summary>
    Private Const TABLE_NAME As String = "SERVICE_BILL_ITEM"

    ''' <summary>
    ''' Appends the rows of one parent to list (the parent's child list). A pooled handler is
    ''' taken only when the caller passes none, and only that one is freed here.
    ''' </summary>
    Public Shared Sub FillByVoucherID(ByVal id As Integer?, ByVal list As IList, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False)
        ' ip stays Nothing when the caller supplies a handler. That is how the frees below tell
        ' apart a handler taken from the pool here from one that belongs to the caller.
        Dim ip As HWSCommon.IDBHandler = Nothing
        ' Only when no handler is passed is a new one taken from the pool. hdlr is then pointed at
        ' it, so the rest of the method runs against hdlr either way.
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim cmd As FbCommand = hdlr.getCommand
            ' The handler hands back its command object, which is reused. Clearing it drops
            ' parameters left by an earlier statement on the same handler, such as a Save run on
            ' it just before, so they do not collide with @BILL_ID.
            cmd.Parameters.Clear()
            ' Rows come back in ascending BILL_LINE_ID order, so the list receives lines in key
            ' order, not in the order they were last edited.
            cmd.CommandText = "select * from " & TABLE_NAME & " where BILL_ID = @BILL_ID order by BILL_LINE_ID"
            ' The nullable id goes through the same null-aware conversion used for writing. If it
            ' becomes a database null, the equality test matches no row under SQL null rules, and
            ' nothing is appended.
            cmd.Parameters.Add(New FbParameter("@BILL_ID", FBDBFunction.IntNullToDBParam(id)))
            ' The reader is consumed forward-only in the loop. Each row becomes a fresh
            ' VoucherService, filled and accepted by SetData before it is added.
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            Do While reader.Read
                Dim item As New VoucherService
                SetData(item, reader)
                ' Items are appended after whatever list already holds. Calling this twice for the
                ' same bill without clearing list gives every line twice.
                list.Add(item)
            Loop
            ' The reader is closed before the handler goes back to the pool, so the connection is
            ' not returned with an open result set on the success path.
            reader.Close()
            ' The False here and the True in the Catch are the only difference between the two
            ' release paths. ip is the handler taken above, or Nothing when the caller supplied
            ' one.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            ' This is the failure path. The handler taken here is released with True before the
            ' exception continues to the caller.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            ' A bare Throw rethrows the original exception with its stack trace, so callers see
            ' the real database error, not a wrapper.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row by its RowState: Added is inserted and takes the key the insert returns,
    ''' Modified is updated, Deleted is removed; then the item is accepted. Unchanged rows are
    ''' left alone. Runs on the caller's handler when one is given.
    ''' </summary>
    Public Shared Sub Save(ByVal item As VoucherService, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)
        ' Unchanged items leave before any handler is taken. They cost no pool handler and are not
        ' passed to AcceptChanges.
        If item.RowState <> ObjectState.Added AndAlso item.RowState <> ObjectState.Modified AndAlso item.RowState <> ObjectState.Deleted Then
            Exit Sub
        End If
        ' This uses the same ownership rule as FillByVoucherID: a pooled handler is taken only
        ' when the caller passes none. Inside a caller's transaction, the insert, update or delete
        ' runs on the caller's connection.
        Dim ip As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim cmd As FbCommand = hdlr.getCommand
            ' This clears the shared command, as in FillByVoucherID. It matters most here because
            ' the insert/update branch adds over sixty parameters.
            cmd.Parameters.Clear()
            If item.RowState = ObjectState.Deleted Then
                ' A deleted line without an ID was never stored, so there is no row to remove. It
                ' still reaches AcceptChanges below like a deleted stored line.
                If item.ID.HasValue Then
                    cmd.CommandText = "delete from " & TABLE_NAME & " where BILL_LINE_ID = @BILL_LINE_ID"
                    cmd.Parameters.Add(New FbParameter("@BILL_LINE_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                    hdlr.executeCmd(cmd)
                End If
            Else
                ' One parameter set serves both insert and update. Only the update adds
                ' @BILL_LINE_ID afterwards. Each name here must appear in both the insert
                ' column/values lists and the update set list, or the statement fails.
                cmd.Parameters.Add(New FbParameter("@SERVICE_ID", FBDBFunction.IntNullToDBParam(item.ServiceID)))
                cmd.Parameters.Add(New FbParameter("@BILL_ID", FBDBFunction.IntNullToDBParam(item.VoucherID)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_MEDICARE_VOUCHER_NUM", FBDBFunction.StringToDBParam(item.MedicareVoucherNum, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_MEDICARE_SERVICE_NUM", FBDBFunction.StringToDBParam(item.MedicareServiceNum, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ACCESSION_DATE_TIME", FBDBFunction.TimestampNullToDBParam(item.AccessionDateTime)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_AFTERCARE_OVR_IND", FBDBFunction.BoolToDBParam(item.AfterCareOverrideInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_PRICE", FBDBFunction.DecToDBParam(item.ChargeAmount)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_COLLECTION_DATE_TIME", FBDBFunction.TimestampNullToDBParam(item.CollectionDateTime)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_DUPLICATE_OVR_IND", FBDBFunction.BoolToDBParam(item.DuplicateServiceOverrideInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_EQUIPMENT_ID", FBDBFunction.IntNullToDBParam(item.EquipmentId)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_FIELD_QUANTITY", FBDBFunction.IntNullToDBParam(item.FieldQuantity)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_SERVICE_CODE", FBDBFunction.StringToDBParam(item.ItemNum, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_LSP_NUM", FBDBFunction.StringToDBParam(item.LSPNum, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_MULTI_PROC_OVR_IND", FBDBFunction.BoolToDBParam(item.MultipleProcedureOverrideInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NO_OF_PATIENTS_SEEN", FBDBFunction.IntNullToDBParam(item.NoOfPatientsSeen)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_SERVICES", FBDBFunction.IntNullToDBParam(item.NumberOfServices)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_RULE3_EXEMPT_IND", FBDBFunction.BoolToDBParam(item.Rule3ExemptInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_S4B3_EXEMPT_IND", FBDBFunction.BoolToDBParam(item.S4b3ExemptInd)))
                ' Enum-valued properties are written as their underlying integers with CInt.
                ' SetData converts them back with CType, so reordering or renumbering an enum
                ' changes the meaning of rows already stored.
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_SELF_DEEMED_CDE_ENUM", CInt(item.SelfDeemedCdeEnum)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_SCP_ID", FBDBFunction.StringToDBParam(item.SCPId, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_SERVICE_TEXT", FBDBFunction.StringToDBParam(item.ServiceText, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_IS_MULTI_OPERATION", FBDBFunction.BoolToDBParam(item.IsMultiOperation)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_MULTI_OP_FULL_FEE", FBDBFunction.DecNullToDBParam(item.MultipleOperationFullFee)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_TIME_DURATION", FBDBFunction.IntNullToDBParam(item.TimeDuration)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_HOSPITAL_IND", FBDBFunction.BoolToDBParam(item.HospitalInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_RESTRICTIVE_OVR_ENUM", CInt(item.RestrictiveOverrideCdeEnum)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ACCOUNT_REFERENCE_NUM", FBDBFunction.StringToDBParam(item.AccountReferenceNum, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_DATE_OF_SERVICE", FBDBFunction.DateNullToDBParam(item.DateOfService)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_DISTANCE_KMS", FBDBFunction.IntNullToDBParam(item.DistanceKms)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_TIME_OF_SERVICE", FBDBFunction.TimeNullToDBParam(item.TimeOfService)))
                cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, False)))
                ' CREATEDTIMESTAMP is bound for updates as well as inserts. Whatever the item
                ' holds at save time overwrites the stored creation time, so the value loaded by
                ' SetData must be kept on the item.
                cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
                cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_GST", FBDBFunction.DecToDBParam(item.ItemGST)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_TOTAL", FBDBFunction.DecToDBParam(item.ItemTotal)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_PAID", FBDBFunction.BoolToDBParam(item.ItemPaid)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_PAID_AMOUNT", FBDBFunction.DecToDBParam(item.ItemPaidAmount)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_SERVICE_DESC", FBDBFunction.StringToDBParam(item.ItemDesc, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_GST_APPL", FBDBFunction.BoolToDBParam(item.ItemGstApplicable)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_RPT_CHARGE_AMOUNT", FBDBFunction.DecNullToDBParam(item.RptServiceChargeAmount)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_BENEFIT_AMOUNT", FBDBFunction.DecNullToDBParam(item.ServiceBenefitAmount)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_EXPLANATION_CODE", FBDBFunction.StringToDBParam(item.ServiceExplanationCode, False)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ADL_COGNITIVE_IND", FBDBFunction.BoolToDBParam(item.ADLCognitiveBehaviouralInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ADL_EATING_IND", FBDBFunction.BoolToDBParam(item.ADLEatingInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ADL_HYGIENE_IND", FBDBFunction.BoolToDBParam(item.ADLPersonalHygieneInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ADL_TOILETING_IND", FBDBFunction.BoolToDBParam(item.ADLToiletingContinenceInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ADL_TOOL_ENUM", CInt(item.ADLToolEnum)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ADL_TRANSFER_IND", FBDBFunction.BoolToDBParam(item.ADLTransferMobilityInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_ADMISSION_DATE", FBDBFunction.DateNullToDBParam(item.AdmissionDate)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_BREAK_IN_EPISODE_ENUM", CInt(item.BreakInEpisodeOfCareEnum)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_CARER_IND", FBDBFunction.BoolToDBParam(item.CarerInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_DISCHARGE_DATE", FBDBFunction.DateNullToDBParam(item.DischargeDate)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_END_DATE_BREAK", FBDBFunction.DateNullToDBParam(item.EndDateBreakInEpisode)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_LIVES_ALONE_IND", FBDBFunction.BoolToDBParam(item.LivesAloneInd)))
                ' Hours columns use the HrMin conversion, not the plain integer or decimal ones.
                ' SetData reads them back with DBToHrMin, and the two must stay paired for values
                ' to round-trip.
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_CNC_HOURS", FBDBFunction.HrMinToDBParam(item.NumberOfCNCHours)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_CNC_VISITS", FBDBFunction.IntNullToDBParam(item.NumberOfCNCVisits)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_EN_HOURS", FBDBFunction.HrMinToDBParam(item.NumberOfENHours)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_EN_VISITS", FBDBFunction.IntNullToDBParam(item.NumberOfENVisits)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_NSS_HOURS", FBDBFunction.HrMinToDBParam(item.NumberOfNSSHours)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_NSS_VISITS", FBDBFunction.IntNullToDBParam(item.NumberOfNSSVisits)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_TEETH", FBDBFunction.IntNullToDBParam(item.NumberOfTeeth)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_RN_HOURS", FBDBFunction.HrMinToDBParam(item.NumberOfRNHours)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_NUMBER_OF_RN_VISITS", FBDBFunction.IntNullToDBParam(item.NumberOfRNVisits)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_OPTICAL_SCRIPT_ENUM", CInt(item.OpticalScriptEnum)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_SECOND_DEVICE_IND", FBDBFunction.BoolToDBParam(item.SecondDeviceInd)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_START_DATE_BREAK", FBDBFunction.DateNullToDBParam(item.StartDateBreakInEpisode)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_TOOTH_NUM", FBDBFunction.IntNullToDBParam(item.ToothNum)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_JAW_CDE_ENUM", CInt(item.UpperLowerJawCdeEnum)))
                cmd.Parameters.Add(New FbParameter("@BILL_ITEM_REP_GSTIND", FBDBFunction.StringToDBParam(item.RepGSTIND, False)))
                ' Any state that reaches this point and is not Added is Modified, because Deleted
                ' was handled above and the rest exited at the top.
                If item.RowState = ObjectState.Added Then
                    ' This uses Firebird's insert ... returning. The new BILL_LINE_ID comes back
                    ' as a one-row result set, which is why the insert runs through executeQry,
                    ' not executeCmd.
                    cmd.CommandText = "insert into " & TABLE_NAME & " (SERVICE_ID,BILL_ID,BILL_ITEM_MEDICARE_VOUCHER_NUM,BILL_ITEM_MEDICARE_SERVICE_NUM,BILL_ITEM_ACCESSION_DATE_TIME,BILL_ITEM_AFTERCARE_OVR_IND,BILL_ITEM_PRICE,BILL_ITEM_COLLECTION_DATE_TIME,BILL_ITEM_DUPLICATE_OVR_IND,BILL_ITEM_EQUIPMENT_ID,BILL_ITEM_FIELD_QUANTITY,BILL_ITEM_SERVICE_CODE,BILL_ITEM_LSP_NUM,BILL_ITEM_MULTI_PROC_OVR_IND,BILL_ITEM_NO_OF_PATIENTS_SEEN,BILL_ITEM_NUMBER_OF_SERVICES,BILL_ITEM_RULE3_EXEMPT_IND,BILL_ITEM_S4B3_EXEMPT_IND,BILL_ITEM_SELF_DEEMED_CDE_ENUM,BILL_ITEM_SCP_ID,BILL_ITEM_SERVICE_TEXT,BILL_ITEM_IS_MULTI_OPERATION,BILL_ITEM_MULTI_OP_FULL_FEE,BILL_ITEM_TIME_DURATION,BILL_ITEM_HOSPITAL_IND,BILL_ITEM_RESTRICTIVE_OVR_ENUM,BILL_ITEM_ACCOUNT_REFERENCE_NUM,BILL_ITEM_DATE_OF_SERVICE,BILL_ITEM_DISTANCE_KMS,BILL_ITEM_TIME_OF_SERVICE,LASTUPDATEDBYCODE,CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP,BILL_ITEM_GST,BILL_ITEM_TOTAL,BILL_ITEM_PAID,BILL_ITEM_PAID_AMOUNT,BILL_ITEM_SERVICE_DESC,BILL_ITEM_GST_APPL,BILL_ITEM_RPT_CHARGE_AMOUNT,BILL_ITEM_BENEFIT_AMOUNT,BILL_ITEM_EXPLANATION_CODE,BILL_ITEM_ADL_COGNITIVE_IND,BILL_ITEM_ADL_EATING_IND,BILL_ITEM_ADL_HYGIENE_IND,BILL_ITEM_ADL_TOILETING_IND,BILL_ITEM_ADL_TOOL_ENUM,BILL_ITEM_ADL_TRANSFER_IND,BILL_ITEM_ADMISSION_DATE,BILL_ITEM_BREAK_IN_EPISODE_ENUM,BILL_ITEM_CARER_IND,BILL_ITEM_DISCHARGE_DATE,BILL_ITEM_END_DATE_BREAK,BILL_ITEM_LIVES_ALONE_IND,BILL_ITEM_NUMBER_OF_CNC_HOURS,BILL_ITEM_NUMBER_OF_CNC_VISITS,BILL_ITEM_NUMBER_OF_EN_HOURS,BILL_ITEM_NUMBER_OF_EN_VISITS,BILL_ITEM_NUMBER_OF_NSS_HOURS,BILL_ITEM_NUMBER_OF_NSS_VISITS,BILL_ITEM_NUMBER_OF_TEETH,BILL_ITEM_NUMBER_OF_RN_HOURS,BILL_ITEM_NUMBER_OF_RN_VISITS,BILL_ITEM_OPTICAL_SCRIPT_ENUM,BILL_ITEM_SECOND_DEVICE_IND,BILL_ITEM_START_DATE_BREAK,BILL_ITEM_TOOTH_NUM,BILL_ITEM_JAW_CDE_ENUM,BILL_ITEM_REP_GSTIND) values (@SERVICE_ID,@BILL_ID,@BILL_ITEM_MEDICARE_VOUCHER_NUM,@BILL_ITEM_MEDICARE_SERVICE_NUM,@BILL_ITEM_ACCESSION_DATE_TIME,@BILL_ITEM_AFTERCARE_OVR_IND,@BILL_ITEM_PRICE,@BILL_ITEM_COLLECTION_DATE_TIME,@BILL_ITEM_DUPLICATE_OVR_IND,@BILL_ITEM_EQUIPMENT_ID,@BILL_ITEM_FIELD_QUANTITY,@BILL_ITEM_SERVICE_CODE,@BILL_ITEM_LSP_NUM,@BILL_ITEM_MULTI_PROC_OVR_IND,@BILL_ITEM_NO_OF_PATIENTS_SEEN,@BILL_ITEM_NUMBER_OF_SERVICES,@BILL_ITEM_RULE3_EXEMPT_IND,@BILL_ITEM_S4B3_EXEMPT_IND,@BILL_ITEM_SELF_DEEMED_CDE_ENUM,@BILL_ITEM_SCP_ID,@BILL_ITEM_SERVICE_TEXT,@BILL_ITEM_IS_MULTI_OPERATION,@BILL_ITEM_MULTI_OP_FULL_FEE,@BILL_ITEM_TIME_DURATION,@BILL_ITEM_HOSPITAL_IND,@BILL_ITEM_RESTRICTIVE_OVR_ENUM,@BILL_ITEM_ACCOUNT_REFERENCE_NUM,@BILL_ITEM_DATE_OF_SERVICE,@BILL_ITEM_DISTANCE_KMS,@BILL_ITEM_TIME_OF_SERVICE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP,@BILL_ITEM_GST,@BILL_ITEM_TOTAL,@BILL_ITEM_PAID,@BILL_ITEM_PAID_AMOUNT,@BILL_ITEM_SERVICE_DESC,@BILL_ITEM_GST_APPL,@BILL_ITEM_RPT_CHARGE_AMOUNT,@BILL_ITEM_BENEFIT_AMOUNT,@BILL_ITEM_EXPLANATION_CODE,@BILL_ITEM_ADL_COGNITIVE_IND,@BILL_ITEM_ADL_EATING_IND,@BILL_ITEM_ADL_HYGIENE_IND,@BILL_ITEM_ADL_TOILETING_IND,@BILL_ITEM_ADL_TOOL_ENUM,@BILL_ITEM_ADL_TRANSFER_IND,@BILL_ITEM_ADMISSION_DATE,@BILL_ITEM_BREAK_IN_EPISODE_ENUM,@BILL_ITEM_CARER_IND,@BILL_ITEM_DISCHARGE_DATE,@BILL_ITEM_END_DATE_BREAK,@BILL_ITEM_LIVES_ALONE_IND,@BILL_ITEM_NUMBER_OF_CNC_HOURS,@BILL_ITEM_NUMBER_OF_CNC_VISITS,@BILL_ITEM_NUMBER_OF_EN_HOURS,@BILL_ITEM_NUMBER_OF_EN_VISITS,@BILL_ITEM_NUMBER_OF_NSS_HOURS,@BILL_ITEM_NUMBER_OF_NSS_VISITS,@BILL_ITEM_NUMBER_OF_TEETH,@BILL_ITEM_NUMBER_OF_RN_HOURS,@BILL_ITEM_NUMBER_OF_RN_VISITS,@BILL_ITEM_OPTICAL_SCRIPT_ENUM,@BILL_ITEM_SECOND_DEVICE_IND,@BILL_ITEM_START_DATE_BREAK,@BILL_ITEM_TOOTH_NUM,@BILL_ITEM_JAW_CDE_ENUM,@BILL_ITEM_REP_GSTIND) returning BILL_LINE_ID"
                    ' The key is read from column 0 of the first row. The column list and values
                    ' list above must stay aligned one-to-one; only their order relative to each
                    ' other matters.
                    Dim reader As IDataReader = hdlr.executeQry(cmd)
                    If reader.Read Then
                        ' The database-assigned key is stored on the item before AcceptChanges, so
                        ' the accepted state carries it. A later Modified or Deleted save of the
                        ' same item then targets this row.
                        item.ID = CInt(reader.Item(0))
                    Else
                        ' The reader is closed before throwing. The Catch below then releases the
                        ' handler with True, and the item keeps its Added state because
                        ' AcceptChanges is never reached.
                        reader.Close()
                        Throw New Exception("Insert ID Not retrieved")
                    End If
                    reader.Close()
                Else
                    ' The update rewrites every column from the item, not just the changed ones. A
                    ' property left at its default on a partially filled item overwrites the
                    ' stored value.
                    cmd.CommandText = "update " & TABLE_NAME & " set SERVICE_ID = @SERVICE_ID,BILL_ID = @BILL_ID,BILL_ITEM_MEDICARE_VOUCHER_NUM = @BILL_ITEM_MEDICARE_VOUCHER_NUM,BILL_ITEM_MEDICARE_SERVICE_NUM = @BILL_ITEM_MEDICARE_SERVICE_NUM,BILL_ITEM_ACCESSION_DATE_TIME = @BILL_ITEM_ACCESSION_DATE_TIME,BILL_ITEM_AFTERCARE_OVR_IND = @BILL_ITEM_AFTERCARE_OVR_IND,BILL_ITEM_PRICE = @BILL_ITEM_PRICE,BILL_ITEM_COLLECTION_DATE_TIME = @BILL_ITEM_COLLECTION_DATE_TIME,BILL_ITEM_DUPLICATE_OVR_IND = @BILL_ITEM_DUPLICATE_OVR_IND,BILL_ITEM_EQUIPMENT_ID = @BILL_ITEM_EQUIPMENT_ID,BILL_ITEM_FIELD_QUANTITY = @BILL_ITEM_FIELD_QUANTITY,BILL_ITEM_SERVICE_CODE = @BILL_ITEM_SERVICE_CODE,BILL_ITEM_LSP_NUM = @BILL_ITEM_LSP_NUM,BILL_ITEM_MULTI_PROC_OVR_IND = @BILL_ITEM_MULTI_PROC_OVR_IND,BILL_ITEM_NO_OF_PATIENTS_SEEN = @BILL_ITEM_NO_OF_PATIENTS_SEEN,BILL_ITEM_NUMBER_OF_SERVICES = @BILL_ITEM_NUMBER_OF_SERVICES,BILL_ITEM_RULE3_EXEMPT_IND = @BILL_ITEM_RULE3_EXEMPT_IND,BILL_ITEM_S4B3_EXEMPT_IND = @BILL_ITEM_S4B3_EXEMPT_IND,BILL_ITEM_SELF_DEEMED_CDE_ENUM = @BILL_ITEM_SELF_DEEMED_CDE_ENUM,BILL_ITEM_SCP_ID = @BILL_ITEM_SCP_ID,BILL_ITEM_SERVICE_TEXT = @BILL_ITEM_SERVICE_TEXT,BILL_ITEM_IS_MULTI_OPERATION = @BILL_ITEM_IS_MULTI_OPERATION,BILL_ITEM_MULTI_OP_FULL_FEE = @BILL_ITEM_MULTI_OP_FULL_FEE,BILL_ITEM_TIME_DURATION = @BILL_ITEM_TIME_DURATION,BILL_ITEM_HOSPITAL_IND = @BILL_ITEM_HOSPITAL_IND,BILL_ITEM_RESTRICTIVE_OVR_ENUM = @BILL_ITEM_RESTRICTIVE_OVR_ENUM,BILL_ITEM_ACCOUNT_REFERENCE_NUM = @BILL_ITEM_ACCOUNT_REFERENCE_NUM,BILL_ITEM_DATE_OF_SERVICE = @BILL_ITEM_DATE_OF_SERVICE,BILL_ITEM_DISTANCE_KMS = @BILL_ITEM_DISTANCE_KMS,BILL_ITEM_TIME_OF_SERVICE = @BILL_ITEM_TIME_OF_SERVICE,LASTUPDATEDBYCODE = @LASTUPDATEDBYCODE,CREATEDTIMESTAMP = @CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP = @LASTUPDATEDTIMESTAMP,BILL_ITEM_GST = @BILL_ITEM_GST,BILL_ITEM_TOTAL = @BILL_ITEM_TOTAL,BILL_ITEM_PAID = @BILL_ITEM_PAID,BILL_ITEM_PAID_AMOUNT = @BILL_ITEM_PAID_AMOUNT,BILL_ITEM_SERVICE_DESC = @BILL_ITEM_SERVICE_DESC,BILL_ITEM_GST_APPL = @BILL_ITEM_GST_APPL,BILL_ITEM_RPT_CHARGE_AMOUNT = @BILL_ITEM_RPT_CHARGE_AMOUNT,BILL_ITEM_BENEFIT_AMOUNT = @BILL_ITEM_BENEFIT_AMOUNT,BILL_ITEM_EXPLANATION_CODE = @BILL_ITEM_EXPLANATION_CODE,BILL_ITEM_ADL_COGNITIVE_IND = @BILL_ITEM_ADL_COGNITIVE_IND,BILL_ITEM_ADL_EATING_IND = @BILL_ITEM_ADL_EATING_IND,BILL_ITEM_ADL_HYGIENE_IND = @BILL_ITEM_ADL_HYGIENE_IND,BILL_ITEM_ADL_TOILETING_IND = @BILL_ITEM_ADL_TOILETING_IND,BILL_ITEM_ADL_TOOL_ENUM = @BILL_ITEM_ADL_TOOL_ENUM,BILL_ITEM_ADL_TRANSFER_IND = @BILL_ITEM_ADL_TRANSFER_IND,BILL_ITEM_ADMISSION_DATE = @BILL_ITEM_ADMISSION_DATE,BILL_ITEM_BREAK_IN_EPISODE_ENUM = @BILL_ITEM_BREAK_IN_EPISODE_ENUM,BILL_ITEM_CARER_IND = @BILL_ITEM_CARER_IND,BILL_ITEM_DISCHARGE_DATE = @BILL_ITEM_DISCHARGE_DATE,BILL_ITEM_END_DATE_BREAK = @BILL_ITEM_END_DATE_BREAK,BILL_ITEM_LIVES_ALONE_IND = @BILL_ITEM_LIVES_ALONE_IND,BILL_ITEM_NUMBER_OF_CNC_HOURS = @BILL_ITEM_NUMBER_OF_CNC_HOURS,BILL_ITEM_NUMBER_OF_CNC_VISITS = @BILL_ITEM_NUMBER_OF_CNC_VISITS,BILL_ITEM_NUMBER_OF_EN_HOURS = @BILL_ITEM_NUMBER_OF_EN_HOURS,BILL_ITEM_NUMBER_OF_EN_VISITS = @BILL_ITEM_NUMBER_OF_EN_VISITS,BILL_ITEM_NUMBER_OF_NSS_HOURS = @BILL_ITEM_NUMBER_OF_NSS_HOURS,BILL_ITEM_NUMBER_OF_NSS_VISITS = @BILL_ITEM_NUMBER_OF_NSS_VISITS,BILL_ITEM_NUMBER_OF_TEETH = @BILL_ITEM_NUMBER_OF_TEETH,BILL_ITEM_NUMBER_OF_RN_HOURS = @BILL_ITEM_NUMBER_OF_RN_HOURS,BILL_ITEM_NUMBER_OF_RN_VISITS = @BILL_ITEM_NUMBER_OF_RN_VISITS,BILL_ITEM_OPTICAL_SCRIPT_ENUM = @BILL_ITEM_OPTICAL_SCRIPT_ENUM,BILL_ITEM_SECOND_DEVICE_IND = @BILL_ITEM_SECOND_DEVICE_IND,BILL_ITEM_START_DATE_BREAK = @BILL_ITEM_START_DATE_BREAK,BILL_ITEM_TOOTH_NUM = @BILL_ITEM_TOOTH_NUM,BILL_ITEM_JAW_CDE_ENUM = @BILL_ITEM_JAW_CDE_ENUM,BILL_ITEM_REP_GSTIND = @BILL_ITEM_REP_GSTIND where BILL_LINE_ID = @BILL_LINE_ID"
                    ' The key parameter is added last, after the shared set, and is used only in
                    ' the where clause. The insert branch never binds it.
                    cmd.Parameters.Add(New FbParameter("@BILL_LINE_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                    hdlr.executeCmd(cmd)
                End If
            End If
            ' The item is accepted only after the statement succeeded. On any exception its
            ' RowState is unchanged, and saving it again repeats the same insert, update or
            ' delete.
            item.AcceptChanges()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            ' As in FillByVoucherID, the failure path releases the handler with True and then
            ' rethrows. A handler supplied by the caller is never released here, because ip is
            ' still Nothing.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies one reader row into item and accepts it, so the loaded values are not pending
    ''' changes. Every column named here must be in the select.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As VoucherService, ByVal reader As IDataReader)
        ' Every property set between BeginEdit and EndEdit is a load, not a user edit.
        ' AcceptChanges runs before EndEdit so the item closes the edit already accepted.
        item.BeginEdit()
        ' This mirrors Save's parameter list in reverse. Adding a column means touching four
        ' places: a parameter in Save, the insert column and values lists, the update set list,
        ' and a line here.
        item.ID = FBDBFunction.DBToNullInt(reader, "BILL_LINE_ID")
        item.ServiceID = FBDBFunction.DBToNullInt(reader, "SERVICE_ID")
        item.VoucherID = FBDBFunction.DBToNullInt(reader, "BILL_ID")
        item.MedicareVoucherNum = FBDBFunction.DBtoString(reader("BILL_ITEM_MEDICARE_VOUCHER_NUM"))
        item.MedicareServiceNum = FBDBFunction.DBtoString(reader("BILL_ITEM_MEDICARE_SERVICE_NUM"))
        item.AccessionDateTime = FBDBFunction.DBToNullTimestamp(reader("BILL_ITEM_ACCESSION_DATE_TIME"))
        item.AfterCareOverrideInd = FBDBFunction.DBToBool(reader("BILL_ITEM_AFTERCARE_OVR_IND"))
        ' Non-nullable decimal and integer columns use DBToDecimal or DBToInt; the nullable ones
        ' use DBToNull*. The choice must match the property type, and the write side pairs
        ' DecToDBParam with DBToDecimal and DecNullToDBParam with DBToNullDecimal.
        item.ChargeAmount = FBDBFunction.DBToDecimal(reader, "BILL_ITEM_PRICE")
        item.CollectionDateTime = FBDBFunction.DBToNullTimestamp(reader("BILL_ITEM_COLLECTION_DATE_TIME"))
        item.DuplicateServiceOverrideInd = FBDBFunction.DBToBool(reader("BILL_ITEM_DUPLICATE_OVR_IND"))
        item.EquipmentId = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_EQUIPMENT_ID")
        item.FieldQuantity = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_FIELD_QUANTITY")
        item.ItemNum = FBDBFunction.DBtoString(reader("BILL_ITEM_SERVICE_CODE"))
        item.LSPNum = FBDBFunction.DBtoString(reader("BILL_ITEM_LSP_NUM"))
        item.MultipleProcedureOverrideInd = FBDBFunction.DBToBool(reader("BILL_ITEM_MULTI_PROC_OVR_IND"))
        item.NoOfPatientsSeen = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_NO_OF_PATIENTS_SEEN")
        item.NumberOfServices = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_NUMBER_OF_SERVICES")
        item.Rule3ExemptInd = FBDBFunction.DBToBool(reader("BILL_ITEM_RULE3_EXEMPT_IND"))
        item.S4b3ExemptInd = FBDBFunction.DBToBool(reader("BILL_ITEM_S4B3_EXEMPT_IND"))
        ' The stored integer is cast straight to the enum type. CType does not check that the
        ' number is a defined member, so an unknown value survives as an undefined enum value.
        item.SelfDeemedCdeEnum = CType(FBDBFunction.DBToInt(reader, "BILL_ITEM_SELF_DEEMED_CDE_ENUM"), ESelfDeemedCde)
        item.SCPId = FBDBFunction.DBtoString(reader("BILL_ITEM_SCP_ID"))
        item.ServiceText = FBDBFunction.DBtoString(reader("BILL_ITEM_SERVICE_TEXT"))
        item.IsMultiOperation = FBDBFunction.DBToBool(reader("BILL_ITEM_IS_MULTI_OPERATION"))
        item.MultipleOperationFullFee = FBDBFunction.DBToNullDecimal(reader, "BILL_ITEM_MULTI_OP_FULL_FEE")
        item.TimeDuration = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_TIME_DURATION")
        item.HospitalInd = FBDBFunction.DBToBool(reader("BILL_ITEM_HOSPITAL_IND"))
        item.RestrictiveOverrideCdeEnum = CType(FBDBFunction.DBToInt(reader, "BILL_ITEM_RESTRICTIVE_OVR_ENUM"), ERestrictiveOverrideCde)
        item.AccountReferenceNum = FBDBFunction.DBtoString(reader("BILL_ITEM_ACCOUNT_REFERENCE_NUM"))
        item.DateOfService = FBDBFunction.DBToNullDate(reader("BILL_ITEM_DATE_OF_SERVICE"))
        item.DistanceKms = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_DISTANCE_KMS")
        item.TimeOfService = FBDBFunction.DBToNullTime(reader("BILL_ITEM_TIME_OF_SERVICE"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP"))
        item.ItemGST = FBDBFunction.DBToDecimal(reader, "BILL_ITEM_GST")
        item.ItemTotal = FBDBFunction.DBToDecimal(reader, "BILL_ITEM_TOTAL")
        item.ItemPaid = FBDBFunction.DBToBool(reader("BILL_ITEM_PAID"))
        item.ItemPaidAmount = FBDBFunction.DBToDecimal(reader, "BILL_ITEM_PAID_AMOUNT")
        item.ItemDesc = FBDBFunction.DBtoString(reader("BILL_ITEM_SERVICE_DESC"))
        item.ItemGstApplicable = FBDBFunction.DBToBool(reader("BILL_ITEM_GST_APPL"))
        item.RptServiceChargeAmount = FBDBFunction.DBToNullDecimal(reader, "BILL_ITEM_RPT_CHARGE_AMOUNT")
        item.ServiceBenefitAmount = FBDBFunction.DBToNullDecimal(reader, "BILL_ITEM_BENEFIT_AMOUNT")
        item.ServiceExplanationCode = FBDBFunction.DBtoString(reader("BILL_ITEM_EXPLANATION_CODE"))
        item.ADLCognitiveBehaviouralInd = FBDBFunction.DBToBool(reader("BILL_ITEM_ADL_COGNITIVE_IND"))
        item.ADLEatingInd = FBDBFunction.DBToBool(reader("BILL_ITEM_ADL_EATING_IND"))
        item.ADLPersonalHygieneInd = FBDBFunction.DBToBool(reader("BILL_ITEM_ADL_HYGIENE_IND"))
        item.ADLToiletingContinenceInd = FBDBFunction.DBToBool(reader("BILL_ITEM_ADL_TOILETING_IND"))
        item.ADLToolEnum = CType(FBDBFunction.DBToInt(reader, "BILL_ITEM_ADL_TOOL_ENUM"), EADLTool)
        item.ADLTransferMobilityInd = FBDBFunction.DBToBool(reader("BILL_ITEM_ADL_TRANSFER_IND"))
        item.AdmissionDate = FBDBFunction.DBToNullDate(reader("BILL_ITEM_ADMISSION_DATE"))
        item.BreakInEpisodeOfCareEnum = CType(FBDBFunction.DBToInt(reader, "BILL_ITEM_BREAK_IN_EPISODE_ENUM"), EBreakInEpisodeOfCare)
        item.CarerInd = FBDBFunction.DBToBool(reader("BILL_ITEM_CARER_IND"))
        item.DischargeDate = FBDBFunction.DBToNullDate(reader("BILL_ITEM_DISCHARGE_DATE"))
        item.EndDateBreakInEpisode = FBDBFunction.DBToNullDate(reader("BILL_ITEM_END_DATE_BREAK"))
        item.LivesAloneInd = FBDBFunction.DBToBool(reader("BILL_ITEM_LIVES_ALONE_IND"))
        ' This reads the hours column back through the HrMin helper that Save used to write it. A
        ' value written by a different conversion would not round-trip.
        item.NumberOfCNCHours = FBDBFunction.DBToHrMin(reader, "BILL_ITEM_NUMBER_OF_CNC_HOURS")
        item.NumberOfCNCVisits = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_NUMBER_OF_CNC_VISITS")
        item.NumberOfENHours = FBDBFunction.DBToHrMin(reader, "BILL_ITEM_NUMBER_OF_EN_HOURS")
        item.NumberOfENVisits = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_NUMBER_OF_EN_VISITS")
        item.NumberOfNSSHours = FBDBFunction.DBToHrMin(reader, "BILL_ITEM_NUMBER_OF_NSS_HOURS")
        item.NumberOfNSSVisits = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_NUMBER_OF_NSS_VISITS")
        item.NumberOfTeeth = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_NUMBER_OF_TEETH")
        item.NumberOfRNHours = FBDBFunction.DBToHrMin(reader, "BILL_ITEM_NUMBER_OF_RN_HOURS")
        item.NumberOfRNVisits = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_NUMBER_OF_RN_VISITS")
        item.OpticalScriptEnum = CType(FBDBFunction.DBToInt(reader, "BILL_ITEM_OPTICAL_SCRIPT_ENUM"), EOpticalScript)
        item.SecondDeviceInd = FBDBFunction.DBToBool(reader("BILL_ITEM_SECOND_DEVICE_IND"))
        item.StartDateBreakInEpisode = FBDBFunction.DBToNullDate(reader("BILL_ITEM_START_DATE_BREAK"))
        item.ToothNum = FBDBFunction.DBToNullInt(reader, "BILL_ITEM_TOOTH_NUM")
        item.UpperLowerJawCdeEnum = CType(FBDBFunction.DBToInt(reader, "BILL_ITEM_JAW_CDE_ENUM"), EUpperLowerJawCde)
        item.RepGSTIND = FBDBFunction.DBtoString(reader("BILL_ITEM_REP_GSTIND"))
        ' After this, RowState reflects a freshly loaded row, so Save leaves the item alone until
        ' a property is changed.
        item.AcceptChanges()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Deletes the rows of the lines taken out of the bill's list (its DeletedList), on the
    ''' caller's handler; the parent's save then writes its changed lines. Each line is dropped
    ''' from DeletedList once its row is gone.
    ''' </summary>
    Public Shared Sub DeletedForBill(ByVal parent As Voucher, ByVal hdlr As HWSCommon.IDBHandler)
        ' This works directly on the bill's DeletedList, not a copy. Removing entries below
        ' shrinks the list the parent holds, so a later save of the same bill does not delete
        ' these rows again.
        Dim deleted As List(Of VoucherService) = parent.ServicesList.DeletedList
        ' The loop always takes element 0 and removes it at the end of each pass, so it ends when
        ' the list is empty. If the delete throws, the current line stays in DeletedList and a
        ' retry picks it up first.
        While deleted.Count > 0
            Dim item As VoucherService = deleted(0)
            ' Lines that were added and removed before ever being saved have no ID. They are
            ' dropped from the list without any SQL.
            If item.ID.HasValue Then
                ' No handler is taken or freed here; the caller's hdlr is used as given. The
                ' caller controls the transaction that these deletes and the later line saves
                ' share.
                Dim cmd As FbCommand = hdlr.getCommand
                cmd.Parameters.Clear()
                cmd.CommandText = "delete from " & TABLE_NAME & " where BILL_LINE_ID = @BILL_LINE_ID"
                cmd.Parameters.Add(New FbParameter("@BILL_LINE_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                hdlr.executeCmd(cmd)
            End If
            ' Removal comes only after the delete succeeded, which keeps the failure behaviour
            ' described at the loop head.
            deleted.Remove(item)
        End While
    End Sub


#Region "ISearchableObject"

    ''' <summary>
    ''' This is the label the search and report tool shows for this table.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Bill Item"
        End Get
    End Property

    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            ' This reports the business type, VoucherService, not this class. The search tool sees
            ' results as bill lines.
            Return GetType(VoucherService)
        End Get
    End Property

    Public ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return TABLE_NAME
        End Get
    End Property

    ''' <summary>
    ''' A new DataSetCreator is made on every call, so no state carries over between report runs.
    ''' All query building is left to it.
    ''' </summary>
    Public Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator()
        Return dsc.GetDataSet(rpt)
    End Function

    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        ' This starts from a fresh primary-key list and adds BILL_ID to it. The result holds
        ' BILL_LINE_ID then BILL_ID, and GetPkFields' own result is not changed because each call
        ' builds a new list.
        Dim flds As SearchObject.Fields = GetPkFields()
        flds.Add(makeField("BILL_ID", "BillID", SearchObject.FieldType.IntegerField))
        Return flds
    End Function

    Public Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        ' The key is the single column BILL_LINE_ID, the same column Save and DeletedForBill use
        ' in their where clauses.
        Dim flds As New SearchObject.Fields
        flds.Add(makeField("BILL_LINE_ID", "BillLineID", SearchObject.FieldType.IntegerField))
        Return flds
    End Function

    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim flds As New SearchObject.Fields
        ' Text columns are typed String. Date and money columns below are passed as NoType, so how
        ' they are searched is left to the search tool.
        flds.Add(makeField("BILL_ITEM_SERVICE_CODE", "Item", SearchObject.FieldType.String))
        flds.Add(makeField("BILL_ITEM_SERVICE_DESC", "Description", SearchObject.FieldType.String))
        ' These display names are also used as default column headers, because makeField copies
        ' the display name into DefaultHeaderName.
        flds.Add(makeField("BILL_ITEM_DATE_OF_SERVICE", "Date of Service", SearchObject.FieldType.NoType))
        flds.Add(makeField("BILL_ITEM_PRICE", "Charge", SearchObject.FieldType.NoType))
        flds.Add(makeField("BILL_ITEM_GST", "GST", SearchObject.FieldType.NoType))
        flds.Add(makeField("BILL_ITEM_TOTAL", "Total", SearchObject.FieldType.NoType))
        flds.Add(makeField("BILL_ITEM_PAID_AMOUNT", "Paid", SearchObject.FieldType.NoType))
        Return flds
    End Function

    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        ' The selectable fields are exactly the searchable ones, built anew on each call, so a
        ' field added to GetSearchableFields also becomes selectable.
        Return GetSearchableFields(getChildren)
    End Function

    Public Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        ' The where clause is built by a fresh DataSetCreator from the report and this table's
        ' name, matching the table GetDataSet queries.
        Dim dsc As New DataSetCreator()
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    Private Function makeField(ByVal dbName As String, ByVal display As String, ByVal typ As SearchObject.FieldType) As SearchObject.Field
        Dim fld As New SearchObject.Field
        ' The database column name is reused below as the XML element name, and TableName as the
        ' XML table name. Renaming a column therefore also renames it in any XML output.
        fld.DBFieldName = dbName
        fld.DisplayName = display
        fld.DefaultHeaderName = display
        fld.FieldType = typ
        ' This reads the instance TableName property, which is why makeField is an instance member
        ' and not shared like the data methods.
        fld.TableName = TableName
        fld.XmlName = dbName
        fld.XmlTableName = TableName
        Return fld
    End Function

#End Region
End Class
