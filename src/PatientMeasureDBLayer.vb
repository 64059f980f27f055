' Reads and writes patient measurement rows, builds two register reports from the same Firebird
' database, and describes the measurement table to the generic search framework. Every database
' method borrows a handler from DBPoolHandlerFactory and returns it to the pool when done, unless
' a caller lends its own handler, which is then left for that caller to free. One shared mapper
' turns rows into PatientMeasure objects and marks them clean and not new. The single-item Save
' inserts only objects still flagged new, so the encounter Save deletes that encounter's rows and
' re-flags each item before reinserting. The report functions fill a DataSet with related tables
' plus a one-row statistics table of counts and percentages.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient
Imports SearchObject


''' <summary>
''' Shared members do all the data access. Instance members exist only to satisfy ISearchableObject
''' and read nothing but constants, so an instance carries no state of its own.
''' </summary>
Public Class PatientMeasureDBLayer
    Implements ISearchableObject
    ''' <summary>
    ''' Returned through the TableName property, which every search Field below uses as both its
    ''' TableName and its XmlTableName.
    ''' </summary>
    Private Const TABLE_NAME As String = "PATIENT_MEASUREMENTS"
    Private Const INS_PROC As String = "PATIENT_MEASUREMENTS_INSERT"
    Private Const UPD_PROC As String = "PATIENT_MEASUREMENTS_UPDATE"
    Private Const ID_FIELD As String = "PAT_MEA_ID"
    Private Const ENC_ID As String = "ENCOUNTER_ID"

    ''' <summary>
    ''' Copies one reader row into item inside a BeginEdit/EndEdit pair. It is used by both
    ''' getSingle and getCollection, so a column added to the table must be mapped here to reach
    ''' either path.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As PatientMeasure, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBToInt(reader, ID_FIELD, False)
        item.PatientID = DBToInt(reader, "PATIENT_ID", False)
        item.EncounterID = DBToInt(reader, ENC_ID, False)
        item.PathResultID = DBToInt(reader, "PORQ_ID", False)
        ' These columns go through ToString first, so a database null arrives as an empty string
        ' and the DBTo helpers decide what that becomes.
        item.MeaDate = DBToDate(reader.Item("PAT_MEA_DATE").ToString)
        item.RecDate = DBToDate(reader.Item("PAT_MEA_RECDATE").ToString)
        item.RecTime = DBToDate(reader.Item("PAT_MEA_TIME").ToString)
        item.GPCode = DBtoString(reader.Item("PAT_MEA_GPCODE").ToString)
        item.FromPath = DBToBool(reader.Item("PAT_MEA_FROM_PATH").ToString)
        item.ValStr1 = DBtoString(reader.Item("PAT_MEA_VALUE1").ToString)
        item.ValStr2 = DBtoString(reader.Item("PAT_MEA_VALUE2").ToString)
        item.ValNum1 = DBToSng(reader, "PAT_MEA_NUM1", False)
        item.ValNum2 = DBToSng(reader, "PAT_MEA_NUM2", False)
        item.UnitMeasure = DBtoString(reader.Item("PAT_MEA_UNIT_MEA").ToString)
        item.RefRange = DBtoString(reader.Item("PAT_MEA_REF_RANGE").ToString)
        item.AbnormalFlag = DBtoString(reader.Item("PAT_MEA_ABNORMAL").ToString)
        item.SubType = DBtoString(reader.Item("PAT_MEA_SUBTYPE").ToString)
        item.Comment = DBtoString(reader.Item("PAT_MEA_COMMENT").ToString)
        ' Not read from the row: every measurement loaded here is given the Measurement group.
        item.SymptomGroup = SymptomGroup.Measurement
        ' Clearing the dirty and new flags after all setters makes a loaded object look unchanged
        ' and already stored, so Save(item) skips it unless setNew is called again.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub


    ''' <summary>
    ''' Sets LastHt and LastWt on patdet from the patient's latest HEIGHT and WEIGHT rows, taking
    ''' NUM1 converted with CInteger. A code that has no row leaves the matching property as it was.
    ''' </summary>
    Public Shared Function GetDevicesInfo(ByVal patdet As PatientDetails) As PatientDeviceInfo
        Dim Ht, Wt As Boolean
        Dim nhdlr As IDBHandler
        Try
            nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim lstr As String
            lstr = "select *"
            lstr &= " from patient_measurements join measure_type on patient_measurements.PAT_MEA_GPCODE =  measure_type.MEASURE_TYPE_GPCODE"
            ' Only rows flagged '1' as last measure are read, so at most one current value per
            ' code is expected.
            lstr &= " and patient_measurements.PATIENT_ID = {0} and patient_measurements.PAT_MEA_LAST_MEASURE = '1'"
            lstr &= " and (patient_measurements.PAT_MEA_GPCODE = 'HEIGHT' or patient_measurements.PAT_MEA_GPCODE = 'WEIGHT')"

            Dim Rd As IDataReader
            ' The patient ID is formatted into the {0} placeholder rather than passed as a
            ' parameter.
            Rd = nhdlr.executeQry(String.Format(lstr, IntToDB(patdet.ID)))

            While Rd.Read
                Select Case DBtoString(Rd.Item("PAT_MEA_GPCODE"))
                    Case "HEIGHT"
                        patdet.LastHt = CInteger(DBToSng(Rd.Item("PAT_MEA_NUM1"), False))
                        Ht = True
                    Case "WEIGHT"
                        patdet.LastWt = CInteger(DBToSng(Rd.Item("PAT_MEA_NUM1"), False))
                        Wt = True
                End Select

                ' Once both codes have been seen, Exit Try leaves the loop and the Try block; the
                ' Finally still runs.
                If Ht = True Then
                    If Wt = True Then Exit Try

                End If
            End While

        Catch ex As Exception
        Finally
            ' Runs on every path. The empty Catch above discards any exception, so the caller gets
            ' no error and the handler is still released with False.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        End Try
    End Function


    ''' <summary>
    ''' Runs str and maps only its first row. If i is given, that object is filled in place instead
    ''' of a new one. If no row is read, item is never assigned and Nothing is returned, even when i
    ''' was supplied.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As PatientMeasure = Nothing) As PatientMeasure
        Dim nhdlr As IDBHandler
        Dim item As PatientMeasure

        Try
            nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim Rd As IDataReader
            Rd = nhdlr.executeQry(str)

            If Rd.Read Then
                If i Is Nothing Then
                    item = New PatientMeasure
                Else
                    item = i
                End If
                populateObject(item, Rd)
            End If

        Catch ex As Exception
            ' The error is traced only when the TraceBS switch is enabled and is then rethrown.
            ' The Finally still frees the handler.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader PatientMeasure method getSingle:" + ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)

        End Try
        Return item
    End Function

    ''' <summary>
    ''' Maps every row of str into a new PatientMeasure. An empty result gives an empty collection,
    ''' not Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As PatientMeasures
        Dim items As New PatientMeasures
        Dim nhdlr As IDBHandler
        Try

            nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler

            Dim Rd As IDataReader

            Rd = nhdlr.executeQry(str)
            Dim item As PatientMeasure

            While Rd.Read
                item = New PatientMeasure
                populateObject(item, Rd)
                items.Add(item)
            End While

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader PatientMeasure method getCollection:" + ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        End Try
        Return items
    End Function

    Public Shared Function GetByID(ByVal id As Integer) As PatientMeasure
        ' The integer id is concatenated straight into the SQL. A missing row yields Nothing
        ' through getSingle.
        Return getSingle("select * from PATIENT_MEASUREMENTS where PAT_MEA_ID = " & id, Nothing)
    End Function

    Public Shared Function GetByEncID(ByVal id As Integer) As PatientMeasures
        Return getCollection("select * from PATIENT_MEASUREMENTS where ENCOUNTER_ID = " & id)
    End Function

    ''' <summary>
    ''' Replaces all measurement rows of an encounter with items. The lent handler nhdlr, when
    ''' given, runs both the delete and every insert, so the caller decides how they are committed
    ''' and released.
    ''' </summary>
    Public Shared Sub Save(ByVal items As PatientMeasures, ByVal en As EncounterNote, Optional ByVal nhdlr As IDBHandler = Nothing)
        ' If the note never loaded its measurements, items may not reflect the stored rows, so
        ' nothing is deleted or written.
        If Not en.MeasurementLoaded Then Exit Sub
        Dim lhdlr As IDBHandler
        Try
            If Not nhdlr Is Nothing Then
                lhdlr = nhdlr
            Else
                lhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            End If

            ' Clears the encounter's rows first. Each item is then reinserted with a new ID, so
            ' IDs of saved measurements change on every save.
            lhdlr.executeCmd("delete from PATIENT_MEASUREMENTS where ENCOUNTER_ID = " & en.ID)

            Dim i As PatientMeasure

            For Each i In items
                i.EncounterID = en.ID
                i.PatientID = en.PatientID
                ' Items loaded through populateObject have their new flag cleared; without setNew,
                ' Save(item) would skip them and the deleted rows would not come back.
                i.setNew()
                Save(i, lhdlr)
            Next

        Catch ex As Exception
            Throw ex
        Finally
            ' The handler is released only if it was taken here. A lent handler stays open for its
            ' owner.
            If nhdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(lhdlr, False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one patient's rows of one measurement code taken on mdate. The values are bound as
    ''' FbCommand parameters rather than concatenated.
    ''' </summary>
    Public Shared Sub Delete(ByVal code As String, ByVal patientid As Integer, ByVal mdate As Date)
        Dim lstr As String
        ' @PAT_MEA_RECDATE is used twice: it matches the recorded date, or the measurement date
        ' when the recorded date is null.
        lstr = "delete from PATIENT_MEASUREMENTS where patient_id=@patient_id and PAT_MEA_GPCODE=@PAT_MEA_GPCODE and (PAT_MEA_RECDATE = @PAT_MEA_RECDATE or (PAT_MEA_RECDATE is null and PAT_MEA_DATE = @PAT_MEA_RECDATE)) "
        Dim nhdlr As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try

            Dim Cmd As FbCommand = nhdlr.getCommand
            Cmd.CommandText = lstr
            Cmd.Parameters.Add("@PAT_MEA_GPCODE", code)
            Cmd.Parameters.Add("@patient_id", patientid)
            Cmd.Parameters.Add("@PAT_MEA_RECDATE", mdate)

            nhdlr.executeCmd(Cmd)
            ' On success the handler is freed with False; on failure it is freed with True and the
            ' exception is rethrown.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inserts item only when IsNew is set; an item that is not new produces no SQL and no change.
    ''' Uses nhdlr if one is lent, otherwise a pooled handler that is freed here.
    ''' </summary>
    Public Shared Sub Save(ByVal item As PatientMeasure, Optional ByVal nhdlr As IDBHandler = Nothing)
        Dim lhdlr As IDBHandler
        Dim newitem As Boolean = False
        If item.IsNew Then
            Dim sSQL As String
            ' The procedure is called as a selectable procedure, so its output comes back as a
            ' result row. The arguments are positional and must stay in the procedure's parameter
            ' order.
            sSQL = "select * from PATIENT_MEASUREMENTS_INSERT("
            newitem = True
            sSQL &= IntToDB(item.PatientID) & ","
            sSQL &= IntToDB(item.EncounterID) & ","
            sSQL &= IntToDB(item.PathResultID) & ","
            sSQL &= DateToDB(item.RecDate) & ","
            sSQL &= DateToDB(item.MeaDate) & ","
            sSQL &= TimeToDB(item.RecTime) & ","
            sSQL &= StringToDB(item.GPCode, False, True, True) & ","
            sSQL &= BoolToDB(item.FromPath) & ","
            sSQL &= StringToDB(item.ValStr1, False, True, True) & ","
            sSQL &= StringToDB(item.ValStr2, False, True, True) & ","
            sSQL &= SngToDB(item.ValNum1) & ","
            sSQL &= SngToDB(item.ValNum2) & ","
            sSQL &= StringToDB(item.UnitMeasure, False, True, True) & ","
            sSQL &= StringToDB(item.RefRange, False, True, True) & ","
            sSQL &= StringToDB(item.AbnormalFlag, False, True, True) & ","
            sSQL &= StringToDB(item.SubType, False, True, True) & ","
            sSQL &= StringToDB(item.Comment, False, True, True) & ","

            ' Removes the trailing comma left by the last argument before the closing bracket is
            ' added.
            sSQL = sSQL.TrimEnd(New Char() {","})
            sSQL &= ")"
            Try
                If Not nhdlr Is Nothing Then
                    lhdlr = nhdlr
                Else
                    lhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
                End If
                Dim Rd As IDataReader
                Rd = lhdlr.executeQry(sSQL)
                If Rd.Read Then
                    ' The first column of the returned row is taken as the new ID. If no row comes
                    ' back, the ID keeps its old value but the item is still marked clean and not
                    ' new.
                    item.ID = Rd.Item(0)
                End If
                item.clearDirty()
                item.clearNew()
                ' A lent handler is neither freed here on success nor in the Catch below.
                If nhdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(lhdlr, False)
                End If

            Catch ex As Exception
                If nhdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(lhdlr, True)
                End If
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving PatientMeasure method save:" + ex.Message)
                Throw ex
            End Try
        End If

    End Sub

#Region "Reports"

    ''' <summary>
    ''' Builds the CHD register report. It returns the tables CHD_LAST, CHD_DATA, PATIENT_CURR_RX,
    ''' VW_CHD_MI_REG and a one-row CHD_STAT, joined by two relations on PATIENT_ID.
    ''' </summary>
    Public Shared Function GetCHDDS() As DataSet
        Dim ds As New DataSet

        Dim dst As New DataTable
        Dim nhdlr As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try

        nhdlr.fillDataTable(dst, "select * from PATIENT_LAST_CHD")
        dst.TableName = "CHD_LAST"
        ds.Tables.Add(dst)

        Dim dsd As New DataTable
        nhdlr.fillDataTable(dsd, "select * from vw_chd_reg  order by PATIENT_LNAME, PATIENT_FNAME")
        dsd.TableName = "CHD_DATA"
        ds.Tables.Add(dsd)

        ' By default a DataRelation also adds a unique constraint on the parent column and a
        ' foreign key on the child column. Both tables must therefore satisfy these constraints
        ' when the relation is added.
        ds.Relations.Add(New DataRelation("DIABETES_LAST2DATA", dst.Columns("PATIENT_ID"), dsd.Columns("PATIENT_ID")))
        ' Expression columns read the related parent row, so each register row shows its patient's
        ' last CHD text and date without a join in SQL.
        dsd.Columns.Add(New DataColumn("LAST_CHD", GetType(String), "Parent.LAST_CHD_TEXT"))
        dsd.Columns.Add(New DataColumn("LAST_CHD_DATE", GetType(Date), "Parent.LAST_CHD_DATE"))

        ' These columns start empty. The medication loop below fills the name columns; nothing in
        ' this method sets the date columns.
        dsd.Columns.Add(New DataColumn("LAST_ASPIRIN", GetType(String)))
        dsd.Columns.Add(New DataColumn("LAST_ASPIRIN_DATE", GetType(Date)))

        dsd.Columns.Add(New DataColumn("LAST_STATINS", GetType(String)))
        dsd.Columns.Add(New DataColumn("LAST_STATINS_DATE", GetType(Date)))

        dsd.Columns.Add(New DataColumn("LAST_BETABLOCK", GetType(String)))
        dsd.Columns.Add(New DataColumn("LAST_BETABLOCK_DATE", GetType(Date)))


        ' Columns are later filled by position, so the order here fixes the meaning of drw(0) to
        ' drw(11).
        Dim dsstat As New DataTable("CHD_STAT")
        dsstat.Columns.Add(New DataColumn("TOT_PATIENT", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("TOT_PATIENT_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_ASPIRIN", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_ASPIRIN_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_STATINS", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_STATINS_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_BP", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_BP_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_MI", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_MI_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_BETA_BLOCK", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_BETA_BLOCK_PER", GetType(String)))

        Dim ptrx As New DataTable
        ptrx.TableName = "PATIENT_CURR_RX"
        ' Current medication is sorted newest end date first within each patient. The loop below
        ' therefore takes, per drug class, the first match in that order.
        nhdlr.fillDataTable(ptrx, "select vw_chd_reg.PATIENT_ID, mims_current_medication.MIMS_CUR_MED_PRODUCT_NAME, mims_current_medication.MIMS_CUR_MED_REF,mims_current_medication.MIMS_CUR_MED_DATE_TO from vw_chd_reg,mims_current_medication where vw_chd_reg.patient_id = mims_current_medication.MIMS_PATIENT_ID order by vw_chd_reg.PATIENT_ID,  mims_current_medication.MIMS_CUR_MED_DATE_TO desc")
        ds.Tables.Add(ptrx)

        ' Lets each register row reach its medication rows through GetChildRows("CHD_RX2DATA").
        ds.Relations.Add(New DataRelation("CHD_RX2DATA", dsd.Columns("PATIENT_ID"), ptrx.Columns("PATIENT_ID")))

        Dim mi_reg As New DataTable
        ' The handler is returned and a fresh one taken before the MI register is read.
        DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        nhdlr = Nothing
        nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
        nhdlr.fillDataTable(mi_reg, "select * from VW_CHD_MI_REG")
        mi_reg.TableName = "VW_CHD_MI_REG"
        ds.Tables.Add(mi_reg)

        DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        ' Setting nhdlr to Nothing after each normal release keeps the Finally from freeing it a
        ' second time.
        nhdlr = Nothing

        Dim asp_avai, ss_avai, bb_avai, all_avai As Boolean
        all_avai = False
        Dim bpos_avai As Boolean = False

        Dim pkg As New MIMS.Abbreviated.FT.PackSizeFTLayer
        ' Each list is a Hashtable that the loop below tests with Contains, so its keys must be in
        ' the trimmed upper-case form used there.
        Dim aspirins As Hashtable = pkg.GetAspirinsList()
        Dim statins As Hashtable = pkg.GetStatinsList
        Dim bblocker As Hashtable = pkg.GetBetaBlockerList
        ' The MI register's row count becomes the denominator of the beta-blocker percentage.
        Dim miCount As Integer = mi_reg.Rows.Count

        Dim aspObt, ssObt As Integer
        Dim bbObt As Integer

        aspObt = 0
        ssObt = 0
        bbObt = 0

        Debug.WriteLine("aspirins:")
        ' These debug dumps only list the table values and have no effect on the result.
        Dim arr(aspirins.Values.Count) As String
        aspirins.Values.CopyTo(arr, 0)
        For Each sts As String In arr
            Debug.WriteLine(sts)
        Next


        Debug.WriteLine("statins:")
        ReDim arr(statins.Values.Count)
        statins.Values.CopyTo(arr, 0)
        For Each sts As String In arr
            Debug.WriteLine(sts)
        Next


        Debug.WriteLine("bblock:")
        ReDim arr(bblocker.Values.Count)
        bblocker.Values.CopyTo(arr, 0)
        For Each sts As String In arr
            Debug.WriteLine(sts)
        Next

        ' For each register patient, the flags record whether an aspirin, a statin and a beta
        ' blocker have been found yet. Each class is counted at most once per patient.
        For Each dpat As DataRow In dsd.Rows
            all_avai = False
            asp_avai = False
            ss_avai = False
            bb_avai = False

            Dim dchildRows As DataRow() = dpat.GetChildRows("CHD_RX2DATA")
            If Not dchildRows Is Nothing Then
                For Each dchildRow As DataRow In dchildRows
                    If Not asp_avai Then
                        ' The medication reference is trimmed and upper-cased before lookup, so
                        ' case and surrounding spaces do not matter.
                        If aspirins.Contains(Trim(UCase(dchildRow("MIMS_CUR_MED_REF").ToString()))) Then
                            dpat.Item("LAST_ASPIRIN") = dchildRow("MIMS_CUR_MED_PRODUCT_NAME")
                            asp_avai = True
                            aspObt += 1

                        End If
                    End If
                    If Not ss_avai Then
                        If statins.Contains(Trim(UCase(dchildRow("MIMS_CUR_MED_REF").ToString()))) Then
                            dpat.Item("LAST_STATINS") = dchildRow("MIMS_CUR_MED_PRODUCT_NAME")
                            ss_avai = True
                            ssObt += 1

                        End If
                    End If
                    If Not bb_avai Then
                        If bblocker.Contains(Trim(UCase(dchildRow("MIMS_CUR_MED_REF").ToString()))) Then
                            dpat.Item("LAST_BETABLOCK") = dchildRow("MIMS_CUR_MED_PRODUCT_NAME")
                            bb_avai = True
                            Dim miArr() As DataRow


                            ' A beta-blocker match fills LAST_BETABLOCK for any patient, but it is
                            ' counted in bbObt only if the patient also appears in the MI
                            ' register.
                            miArr = mi_reg.Select("PATIENT_ID=" & dchildRow("PATIENT_ID"))
                            If Not miArr Is Nothing Then
                                If miArr.Length > 0 Then
                                    bbObt += 1
                                End If
                            End If

                        End If
                    End If


                    ' Stops scanning a patient's medication once all three classes are found.
                    all_avai = asp_avai AndAlso ss_avai AndAlso bb_avai
                    If all_avai Then
                        Exit For
                    End If
                Next
            End If
        Next


        Dim cHD, cBP As Integer

        Dim ldr As IDataReader
        nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
        Dim strSql As String = "select count(*) from vw_chd_reg "

        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then cHD = ldr.Item(0)

        ' The cutoff is one year before today. The escaped slash in the format string gives a
        ' literal "/" whatever the culture's date separator. Only readings dated after that day
        ' count.
        strSql = "select count(*) from vw_chd_reg where SYSTOLIC < 140 and DIASTOLIC <90  and BPDATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "' "

        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then cBP = ldr.Item(0)

        Dim drw As DataRow
        drw = dsstat.NewRow

        ' Positions follow the CHD_STAT column order: 0 and 1 are the register total and a fixed
        ' 100%, then each count is followed by its percentage text.
        drw(0) = cHD
        drw(1) = "100%"
        drw(2) = aspObt
        ' A zero count is written as "0%" directly, with no division performed.
        If aspObt = 0 Then
            drw(3) = "0%"
        Else
            ' Math.Round rounds halves to even, for example 5 of 40 patients gives 12.5, stored as
            ' "12%".
            drw(3) = CInt(Math.Round(aspObt / cHD * 100, 0)) & "%"
        End If

        drw(4) = ssObt
        If ssObt = 0 Then
            drw(5) = "0%"
        Else
            drw(5) = CInt(Math.Round(ssObt / cHD * 100, 0)) & "%"
        End If

        drw(6) = cBP
        If cBP = 0 Then
            drw(7) = "0%"
        Else
            drw(7) = CInt(Math.Round(cBP / cHD * 100, 0)) & "%"
        End If


        ' The MI register count takes slots 8 and 9, with a fixed 100%, and is the base for the
        ' beta-blocker share.
        drw(8) = miCount
        drw(9) = "100%"
        drw(10) = bbObt
        If bbObt = 0 Then
            drw(11) = "0%"
        Else
            ' The beta-blocker share is taken of MI patients, not of all CHD patients: 3 of 8
            ' gives 37.5, rounded to even as "38%".
            drw(11) = CInt(Math.Round(bbObt / miCount * 100, 0)) & "%"
        End If

        ' The normal-path release. The Finally frees with True only when an exception left nhdlr
        ' set.
        DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        nhdlr = Nothing

        dsstat.Rows.Add(drw)

        ds.Tables.Add(dsstat)

        Return ds

        Finally
            ' nhdlr is non-Nothing here only when an exception interrupted the method before the
            ' normal release.
            If Not nhdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, True)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the diabetes register report. It returns the tables DIABETES_LAST and DIABETES_DATA,
    ''' related on PATIENT_ID, plus a one-row DIABETES_STAT of control counts over the past year.
    ''' </summary>
    Public Shared Function GetDiabetesDS() As DataSet
        Dim ds As New DataSet
        Dim dst As New DataTable
        Dim nhdlr As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try

        nhdlr.fillDataTable(dst, "select * from PATIENT_LAST_DIABETES")
        dst.TableName = "DIABETES_LAST"
        ds.Tables.Add(dst)

        Dim dsd As New DataTable
        nhdlr.fillDataTable(dsd, "select * from VW_DIABETES_REG  order by PATIENT_LNAME, PATIENT_FNAME")
        dsd.TableName = "DIABETES_DATA"
        ds.Tables.Add(dsd)

        ' As in the CHD report, the relation adds a unique constraint on the parent column and a
        ' foreign key on the child column, and feeds the two expression columns that follow.
        ds.Relations.Add(New DataRelation("DIABETES_LAST2DATA", dst.Columns("PATIENT_ID"), dsd.Columns("PATIENT_ID")))
        dsd.Columns.Add(New DataColumn("LAST_DIABETES", GetType(String), "Parent.LAST_DIABETES_TEXT"))
        dsd.Columns.Add(New DataColumn("LAST_DIABETES_DATE", GetType(Date), "Parent.LAST_DIABETES_DATE"))



        Dim dsstat As New DataTable("DIABETES_STAT")
        dsstat.Columns.Add(New DataColumn("TOT_PATIENT", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("TOT_PATIENT_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_CHOL", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_CHOL_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_BP", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_BP_PER", GetType(String)))
        dsstat.Columns.Add(New DataColumn("PATIENT_SIP", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_SIP_PER", GetType(String)))

        'Hba1c7_8
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C7_8", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C7_8_PER", GetType(String)))
        'Hba1c8_10
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C8_10", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C8_10_PER", GetType(String)))
        'Hba1c10
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C10", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C10_PER", GetType(String)))
        'HbaNot
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C_NOT", GetType(Integer)))
        dsstat.Columns.Add(New DataColumn("PATIENT_HBA1C_NOT_PER", GetType(String)))


        ' The handler that filled the tables is returned, and a new one runs the count queries.
        DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        nhdlr = Nothing

        nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
        Dim Hba1c7, Hba1c7_8, Hba1c8_10, Hba1c10, HbaNot As Integer


        Dim ldr As IDataReader
        Dim strSql As String = "select count(*) from VW_DIABETES_REG "

        ldr = nhdlr.executeQry(strSql)
        Dim cDiabetics, cChol, cbp As Integer
        If ldr.Read Then cDiabetics = ldr.Item(0)

        ' The four HbA1c bands, up to 7, above 7 up to 8, above 8 below 10, and 10 or more, do not
        ' overlap. Each counts only results dated after the one-year cutoff.
        strSql = "select count(*) from VW_DIABETES_REG where HBA1C <= 7 and HBA1CDATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "' "
        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then Hba1c7 = ldr.Item(0)

        strSql = "select count(*) from VW_DIABETES_REG where HBA1C >7 and HBA1C <=8 and HBA1CDATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "' "
        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then Hba1c7_8 = ldr.Item(0)


        strSql = "select count(*) from VW_DIABETES_REG where HBA1C >8 and HBA1C <10 and HBA1CDATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "' "
        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then Hba1c8_10 = ldr.Item(0)

        strSql = "select count(*) from VW_DIABETES_REG where HBA1C >=10 and HBA1CDATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "' "
        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then Hba1c10 = ldr.Item(0)

        strSql = "select count(*) from VW_DIABETES_REG where  CHOLESTROL < 4 and CHOLDATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "' "
        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then cChol = ldr.Item(0)

        strSql = "select count(*) from VW_DIABETES_REG where  SYSTOLIC <= 130 and DIASTOLIC <=80 and BPDATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "' "
        ldr = nhdlr.executeQry(strSql)
        If ldr.Read Then cbp = ldr.Item(0)

        ' The remainder is diabetics outside every band, that is, with no HbA1c after the cutoff
        ' or a null value: 100 - 30 - 20 - 15 - 5 gives 30.
        HbaNot = cDiabetics - Hba1c7 - Hba1c7_8 - Hba1c8_10 - Hba1c10





        Dim drw As DataRow
        drw = dsstat.NewRow

        drw(0) = cDiabetics
        drw(1) = "100%"
        drw(2) = Hba1c7
        If Hba1c7 = 0 Then
            drw(3) = "0%"
        Else
            drw(3) = CInt(Math.Round(Hba1c7 / cDiabetics * 100, 0)) & "%"
        End If

        drw(4) = cChol
        If cChol = 0 Then
            drw(5) = "0%"
        Else
            drw(5) = CInt(Math.Round(cChol / cDiabetics * 100, 0)) & "%"
        End If

        drw(6) = cbp
        If cbp = 0 Then
            drw(7) = "0%"
        Else
            drw(7) = CInt(Math.Round(cbp / cDiabetics * 100, 0)) & "%"
        End If


        ' Slots 10 to 17 hold the band counts and their percentages in column order. This code
        ' assigns nothing to slots 8 and 9.
        drw(10) = Hba1c7_8
        If Hba1c7_8 = 0 Then
            drw(11) = "0%"
        Else
            drw(11) = CInt(Math.Round(Hba1c7_8 / cDiabetics * 100, 0)) & "%"
        End If

        drw(12) = Hba1c8_10
        If Hba1c8_10 = 0 Then
            drw(13) = "0%"
        Else
            drw(13) = CInt(Math.Round(Hba1c8_10 / cDiabetics * 100, 0)) & "%"
        End If

        drw(14) = Hba1c10
        If Hba1c10 = 0 Then
            drw(15) = "0%"
        Else
            drw(15) = CInt(Math.Round(Hba1c10 / cDiabetics * 100, 0)) & "%"
        End If

        drw(16) = HbaNot
        If HbaNot = 0 Then
            drw(17) = "0%"
        Else
            ' Every percentage is of the whole register; 30 of 100 gives "30%".
            drw(17) = CInt(Math.Round(HbaNot / cDiabetics * 100, 0)) & "%"
        End If

        DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        nhdlr = Nothing

        dsstat.Rows.Add(drw)

        ds.Tables.Add(dsstat)

        Return ds

        Finally
            ' Frees with True only when an exception occurred before the normal release cleared
            ' nhdlr.
            If Not nhdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, True)
            End If
        End Try
    End Function


#End Region

#Region "Search Functions"
    ''' <summary>
    ''' The primary key is the single integer column PAT_MEA_ID. GetMandatoryFields starts from this
    ''' list and adds patient_id.
    ''' </summary>
    Private Function getPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim fields As New Fields(), field As Field
        field = New Field()
        field.DBFieldName = ID_FIELD
        field.DefaultHeaderName = ""
        field.FieldType = FieldType.IntType
        field.TableName = Me.TableName
        field.XmlName = ID_FIELD
        field.XmlTableName = Me.TableName
        fields.Add(field)
        Return fields
    End Function

    ''' <summary>
    ''' Lists the columns a search can filter or show. With getChildren, it adds a Patient object
    ''' field that opens the Patient's own searchable fields.
    ''' </summary>
    Private Function getSearchableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSearchableFields
        Dim fields As New Fields(), field As Field
        field = New Field()
        field.DBFieldName = "PAT_MEA_DATE"
        field.DefaultHeaderName = "Date"
        field.DisplayName = "Date"
        field.FieldType = FieldType.DateType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_DATE"
        field.XmlTableName = Me.TableName
        fields.Add(field)

        field = New Field()
        field.DBFieldName = "PAT_MEA_RECDATE"
        field.DefaultHeaderName = "Rec Date"
        field.DisplayName = "Rec Date"
        field.FieldType = FieldType.DateType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_RECDATE"
        field.XmlTableName = Me.TableName
        fields.Add(field)

        field = New Field()
        field.DBFieldName = "PAT_MEA_GPCODE"
        field.DefaultHeaderName = "Type"
        field.DisplayName = "Type"
        field.FieldType = FieldType.EnumType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_GPCODE"
        field.XmlTableName = Me.TableName
        ' Type holds a code that is shown through the SMeasureEnum formatter rather than as raw
        ' text.
        field.EnumFormatter = New SMeasureEnum
        fields.Add(field)

        field = New Field()
        field.DBFieldName = "PAT_MEA_VALUE1"
        field.DefaultHeaderName = "Value 1"
        field.DisplayName = "Value 1"
        field.FieldType = FieldType.StringType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_VALUE1"
        field.XmlTableName = Me.TableName
        fields.Add(field)

        field = New Field()
        field.DBFieldName = "PAT_MEA_VALUE2"
        field.DefaultHeaderName = "Value 2"
        field.DisplayName = "Value 2"
        field.FieldType = FieldType.StringType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_VALUE2"
        field.XmlTableName = Me.TableName
        fields.Add(field)

        field = New Field()
        field.DBFieldName = "PAT_MEA_NUM1"
        field.DefaultHeaderName = "Numeric 1"
        field.DisplayName = "Numeric 1"
        field.FieldType = FieldType.DoubleType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_NUM1"
        field.XmlTableName = Me.TableName
        ' Both numeric values are displayed with the "#.##" format.
        field.ColFormat = "#.##"
        fields.Add(field)

        field = New Field()
        field.DBFieldName = "PAT_MEA_NUM2"
        field.DefaultHeaderName = "Numeric 2"
        field.DisplayName = "Numeric 2"
        field.FieldType = FieldType.DoubleType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_NUM2"
        field.XmlTableName = Me.TableName
        field.ColFormat = "#.##"
        fields.Add(field)


        field = New Field()
        field.DBFieldName = "PAT_MEA_LAST_MEASURE"
        field.DefaultHeaderName = "Last Measure"
        field.DisplayName = "Last Measure"
        field.FieldType = FieldType.BoolType
        field.TableName = Me.TableName
        field.XmlName = "PAT_MEA_LAST_MEASURE"
        field.XmlTableName = Me.TableName
        fields.Add(field)

        ' Callers pass False to get only the measurement's own columns, without the Patient child.
        If getChildren Then
            field = New Field()
            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Patient"
            field.FieldType = FieldType.ObjectType
            field.SubItemType = SubItemType.SingleObject
            field.TableName = "PATIENT"
            field.RelationName = "PATIENT"
            field.XmlName = "PATIENT"
            field.XmlTableName = Me.TableName
            field.MyJoinFields = New String() {"patient_id"}
            field.RelJoinFields = New String() {"patient_id"}
            ' The child joins this table's patient_id to the same column of PATIENT. Its fields
            ' come from the searchable object that Patient itself provides.
            field.SearchableObject = (New Patient).getSearchableObject(New Patient().GetType)

            fields.Add(field)
        End If

        Return fields
    End Function

    Private Function getSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSelectableFields
        ' The argument is passed on; the Patient child field is included only when asked for.
        Return Me.GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Delegates to a new DataSetCreator; building the report query is done there.
    ''' </summary>
    Private Function getDataSet(ByVal rpt As Report) As DataSet Implements ISearchableObject.GetDataSet
        Dim dataSetC As New DataSetCreator
        Return dataSetC.GetDataSet(rpt)
    End Function

    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            Return "Measurements"
        End Get
    End Property

    Private ReadOnly Property tableName() As String Implements ISearchableObject.TableName
        Get
            Return Me.TABLE_NAME
        End Get
    End Property

    ''' <summary>
    ''' The key field plus a hidden patient_id column; both carry no display name or header.
    ''' </summary>
    Public Function GetMandatoryFields() As Fields Implements ISearchableObject.GetMandatoryFields
        Dim pkfields As Fields = Me.getPkFields(), field As Field
        field = New Field()
        field.DBFieldName = "patient_id"
        field.DisplayName = ""
        field.FieldType = FieldType.HiddenType
        field.TableName = Me.TableName
        field.DefaultHeaderName = ""
        field.XmlName = "PATIENT_ID"
        field.TableName = Me.TableName
        field.XmlTableName = Me.TableName
        pkfields.Add(field)
        Return pkfields
    End Function

    ''' <summary>
    ''' Builds the WHERE clause through DataSetCreator for this object's table name.
    ''' </summary>
    Private Function getWhereCond(ByVal rpt As Report) As String Implements ISearchableObject.GetWhereCond
        Dim dataSetC As New DataSetCreator
        Return dataSetC.getWhereCond(rpt, Me.TableName)
    End Function

    ''' <summary>
    ''' Tells the search framework that result rows stand for PatientMeasure objects.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            Return GetType(PatientMeasure)
        End Get
    End Property
#End Region
End Class
