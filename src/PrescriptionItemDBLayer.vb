' Loads and saves prescription item rows in a Firebird database, and describes the same table to a
' generic search framework. Saves go through stored procedures: insertItem selects from the insert
' procedure to get the new item ID back, and UpdateItem executes the update procedure. Both build
' a positional argument list in which simple values are embedded as text and the rest are bound as
' named parameters. Reads build plain SQL and pass each row to populateItem, which fills a
' PrescriptionItem inside BeginEdit/EndEdit and clears its new and dirty flags so a loaded item
' looks unchanged. Methods that take no handler, or are given Nothing, borrow one from the shared
' pool and hand it back on success and on failure, while a handler supplied by the caller stays
' with the caller. getPrescItemPatByCodeList merges patient rows for a set of pack sizes, keeping
' the latest prescription date, and GetNextAuthNo draws a sequence value and appends a check
' digit.
Option Strict Off
Option Explicit On 

''' <summary>
''' The data methods are Shared and work without an instance, while the search interface members are
''' instance members; the Shared fields below are the only state the two groups have in common.
''' </summary>
Public Class PrescriptionItemDBLayer
    Implements SearchObject.ISearchableObject

    ''' <summary>
    ''' These are Shared fields rather than constants, so assigning a new value at runtime changes
    ''' every statement built after that. TABLE_NAME is separate from the TableName property used by
    ''' the search members, which returns its own literal, so renaming the table means changing
    ''' both.
    ''' </summary>
    Public Shared INSERT_PROC As String = "MIMS_PRESCR_ITEM_INSERT"
    Public Shared UPDATE_PROC As String = "MIMS_PRESCR_ITEM_UPDATE"
    Public Shared TABLE_NAME As String = "MIMS_PRESCR_ITEM"

    ''' <summary>
    ''' Created once when the type is first used and shared by every call; only populateItem uses
    ''' it, to fill in a blank reference from the product, formulation and pack size codes.
    ''' </summary>
    Private Shared pft As MIMS.Abbreviated.FT.PackSizeFTLayer = New MIMS.Abbreviated.FT.PackSizeFTLayer()

    ''' <summary>
    ''' Inner join of item rows with their prescription. The text ends with the join condition and a
    ''' trailing space, so getPrescItemPatByCodeList can append " and (...)" directly. The selected
    ''' column names must stay in step with the names that populatePrescItemPat reads.
    ''' </summary>
    Private Shared PRESC_PAT_QRY As String = "select mims_pr_item_item_id,mims_prescription.mims_prescription_id,mims_product_code,mims_formulation_code,mims_ps_code,mims_pr_item_product_name,mims_pr_item_strength,mims_pr_item_is_regular,mims_pr_item_is_generic,mims_pr_item_ref,patient_id,staff_id,mims_prescription_date,mims_prescription_pat_title,mims_prescription_pat_fname,mims_prescription_pat_lname,mims_prescription_pat_mname from mims_prescr_item,mims_prescription where mims_prescr_item.MIMS_PRESCRIPTION_ID = mims_prescription.MIMS_PRESCRIPTION_ID "
    ''' <summary>
    ''' String.Format fills {0}, {1} and {2} with the product, formulation and pack size codes,
    ''' inserted as text without quotes. For example, codes 12, 3 and 4 give "(... MIMS_PRODUCT_CODE
    ''' = 12 and ... MIMS_FORMULATION_CODE = 3 and ... MIMS_PS_CODE= 4)".
    ''' </summary>
    Private Shared PRESC_PAT_WHR As String = "(mims_prescr_item.MIMS_PRODUCT_CODE = {0} and mims_prescr_item.MIMS_FORMULATION_CODE = {1} and mims_prescr_item.MIMS_PS_CODE= {2})"

    ''' <summary>
    ''' Takes the next value of the seq_authority_no generator, using gen_id with an increment of 1
    ''' against the one-row rdb$database table, and returns it with one check digit appended. Each
    ''' call uses up a generator value, even if the caller throws the result away.
    ''' </summary>
    Shared Function GetNextAuthNo() As Integer
        Dim retVal As Integer
        Dim sql As String = "select gen_id(seq_authority_no,1) from rdb$database"
        Dim authId As Integer
        Dim hdlr As HWSCommon.IDBHandler
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            ' If no row comes back, the exception thrown here goes to the Catch below, which frees
            ' the handler and rethrows it.
            If rdr.Read() Then
                authId = HWSCommon.DBFunction.DBToInt(rdr, 0)
            Else
                Throw New Exception("Could not read from database")
            End If
            ' The handler is handed back before the check digit is worked out, because the rest of
            ' the method does not touch the database.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            'database error - free handler and throw exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            ' The trace line is written only when the switch is enabled; the exception is rethrown
            ' either way.
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: PrescriptoinItemDbLayer; Method: GetNextAuthNo; Message:" + ex.Message)
            Throw ex
        End Try

        ' Sum of the decimal digits of the generator value. For 1234 this is 1+2+3+4 = 10.
        Dim sum As Integer = sumDigits(authId)
        ' Math.Floor returns a Double, which is narrowed to Integer here because Option Strict is
        ' Off. Continuing the example, 10*10/9 = 11.11, the floor is 11, and 11 Mod 10 gives 1, so
        ' the digit always lies between 0 and 9.
        retVal = Math.Floor(sum * 10 / 9)
        retVal = retVal Mod 10

        ' Shifts the value left one decimal place and appends the digit, so 1234 becomes 12341.
        ' With the default integer overflow checking, a generator value above 214748364 makes this
        ' multiplication throw an OverflowException.
        authId = authId * 10 + retVal


        Return authId

    End Function

    ''' <summary>
    ''' Removes the last decimal digit on each pass and adds it to the sum. For a non-negative i,
    ''' tracing 1234 gives: y=123, sum=4; y=12, sum=7; y=1, sum=9; y=0, sum=10, and the loop stops.
    ''' An input of 0 makes one pass and returns 0.
    ''' </summary>
    Private Shared Function sumDigits(ByVal i As Integer) As Integer
        Dim y As Integer
        Dim sum As Integer = 0
        Do
            ' y is worked out before i is replaced, and the loop tests y, not i, so the last digit
            ' has already been added when the loop exits.
            y = Math.Floor(i / 10)
            sum += (i Mod 10)
            i = y
        Loop While (y <> 0)

        Return sum
    End Function

    ''' <summary>
    ''' Writes every field of an existing item through the update procedure. It uses newHdlr when
    ''' one is given; when it is Nothing, it borrows a pool handler, held in ownHdlr, which is the
    ''' only handler this method frees. The item's new and dirty flags are cleared only after the
    ''' command has run.
    ''' </summary>
    Public Shared Sub UpdateItem(ByVal item As PrescriptionItem, ByVal newHdlr As HWSCommon.IDBHandler)
        Dim block As String
        Dim ownHdlr As HWSCommon.IDBHandler

        ' ownHdlr is set only in this branch, so a handler supplied by the caller is never passed
        ' to freeDBHandler, and the caller keeps control of it.
        If newHdlr Is Nothing Then
            ownHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            newHdlr = ownHdlr
        End If



        Try


            'get the command
            Dim ascii As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
            ' The arguments are positional, so their order must match the update procedure's
            ' parameter list exactly. The first argument is the item ID, which the insert call
            ' does not send.
            block = "EXECUTE PROCEDURE "
            block += UPDATE_PROC
            block += "("
            block += HWSCommon.DBFunction.IntToDB(item.PrescriptionItemID) + ","
            block += HWSCommon.DBFunction.IntToDB(item.PrescriptionID) + ","
            block += HWSCommon.DBFunction.IntToDB(item.MIMSProductCode) + ","
            block += HWSCommon.DBFunction.IntToDB(item.MIMSFormulationCode) + ","
            block += HWSCommon.DBFunction.IntToDB(item.MIMSPackSizeCode) + ","
            block += HWSCommon.DBFunction.StringToDB(item.Name) + ","
            block += HWSCommon.DBFunction.StringToDB(item.BrandName) + ","
            block += HWSCommon.DBFunction.StringToDB(item.FormulationType) + ","
            block += HWSCommon.DBFunction.StringToDB(item.Strength) + ","
            block += HWSCommon.DBFunction.StringToDB(item.Qty) + ","
            block += HWSCommon.DBFunction.StringToDB(item.Dosage) + ","
            block += HWSCommon.DBFunction.StringToDB(item.Frequency) + ","
            block += HWSCommon.DBFunction.StringToDB(item.Instructions) + ","
            block += HWSCommon.DBFunction.IntToDB(item.Repeats) + ","
            block += ConvertPBSTypeToDB(item.PBSType) + ","
            ' The Boolean goes through CStr first, so BoolToDB receives the text "True" or "False"
            ' rather than a Boolean.
            block += HWSCommon.DBFunction.BoolToDB(CStr(item.Regulation24)) + ","
            block += HWSCommon.DBFunction.StringToDB(item.AuthorityNo) + ","
            block += HWSCommon.DBFunction.StringToDB(item.ApprovalNo) + ","
            ' Placeholder for the authority indication, which is bound further down as a binary
            ' parameter and not embedded as text.
            block += "@AuthInd,"
            block += HWSCommon.DBFunction.BoolToDB(CStr(item.Regular)) + ","
            block += HWSCommon.DBFunction.StringToDB(item.PBSCat) + ","
            ' Molecule is written as 'M' and every other MedType as 'P'. populateItem reads 'M'
            ' back as Molecule and anything else as Product, so the value survives a save and
            ' reload.
            If item.MedType = MedType.Molecule Then
                block += "'M',"
            Else : block += "'P',"
            End If
            block += HWSCommon.DBFunction.StringToDB(item.Reference) + ","

            block += HWSCommon.DBFunction.IntToDB(item.OwnRxID) + ","


            ' These named placeholders continue the positional list. Their order here sets which
            ' procedure argument each one fills, and each name must match one of the
            ' Parameters.Add calls below.
            block += "@MPI_SCID," & _
                     "@MPI_ORIGINAL_SCID," & _
                     "@MPI_SEQUENCE_NO," & _
                     "@MPI_ORIGINAL_SEQUENCE_NO," & _
                    "@MPI_ITEM_UNIQUE_ID," & _
                    "@MPI_ITEM_GENERIC_NAME," & _
                    "@MPI_ITEM_GENERIC_INTENTION," & _
                    "@BRAND_SUB_NOT_ALLOW," & _
                    "@MPI_PBS_CODE," & _
                    "@MPI_PBS_MANUFACTURER_CODE," & _
                    "@UNUSUAL_QTY," & _
                    "@MPI_ITEM_BARCODE," & _
                    "@MPI_ROUTE_ADMINISTRATION," & _
                    "@MPI_SCHEDULE_NUMBER," & _
                    "@MPI_IS_EXTEMP," & _
                    "@EXTEMP_DESC," & _
                    "@UNLISTED_REPAT_AUTH," & _
                    "@MPI_ITEM_STATUS," & _
                    "@REPEAT_INTERVAL," & _
                    "@DOCTOR_NOTES," & _
                    "@MIMS_REASON_FOR_PRESC," & _
                    "@MIMS_PR_OWING," & _
                    "@AUTH_REF_NO," & _
                    "@ANNOTATION," & _
                    "@ISEPRESC," & _
                    "@PRESC_STATUS," & _
                    "@MAX_QTY_AUTH," & _
                    "@SPECIFIC_USE_TYPE, " & _
                    "@AMT_MPP, " & _
                    "@AMT_TPP, " & _
                    "@ISCONTROLLED, " & _
                    "@ACTIVE_COMP_NAME, " & _
                    "@PRINT_BRAND, " & _
                    "@UNUSUAL_DOSE, " & _
                    "@PRINT_NAME "


            block += ")"

            ' The command object comes from the handler, so it may still hold parameters from
            ' earlier use; clearing them first stops stale values from being bound.
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = newHdlr.getCommand

            cmd.Parameters.Clear()

            cmd.CommandText = block


            ' A blank or whitespace-only indication is sent as a null binary value. Otherwise the
            ' text is sent as ASCII bytes, and ASCIIEncoding replaces any character outside ASCII
            ' with "?".
            If (Microsoft.VisualBasic.Trim(item.AuthorityIndication) = "") Then
                cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = Nothing
            Else
                cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = ascii.GetBytes(item.AuthorityIndication)
            End If


            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SCID", FBDBFunction.StringToDBParam(item.SCID, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ORIGINAL_SCID", FBDBFunction.StringToDBParam(item.OriginalSCID, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SEQUENCE_NO", FBDBFunction.IntNullToDBParam(item.SequenceNo)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ORIGINAL_SEQUENCE_NO", FBDBFunction.IntNullToDBParam(item.OriginalSequenceNo)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_UNIQUE_ID", FBDBFunction.StringToDBParam(item.ItemUniqueID, True)))
            ' The generic name is the only value passed through MaxTruc, with 50 as its second
            ' argument, before it is converted to a parameter.
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_NAME", FBDBFunction.StringToDBParam(FBDBFunction.MaxTruc(item.ItemGenericName, 50), True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_INTENTION", FBDBFunction.StringToDBParam(item.ItemGenericIntention, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@BRAND_SUB_NOT_ALLOW", FBDBFunction.BoolToDBParam(item.BrandSubstitutionNotAllowed)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_CODE", FBDBFunction.StringToDBParam(item.PbsCode, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_MANUFACTURER_CODE", FBDBFunction.StringToDBParam(item.PbsManufacturerCode, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_QTY", FBDBFunction.BoolToDBParam(item.UnusualQtyFlag)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_BARCODE", FBDBFunction.StringToDBParam(item.ItemBarcode, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ROUTE_ADMINISTRATION", FBDBFunction.StringToDBParam(item.RouteAdministration, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SCHEDULE_NUMBER", FBDBFunction.StringToDBParam(item.ScheduleNumber, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_IS_EXTEMP", FBDBFunction.BoolToDBParam(item.IsExtemp)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EXTEMP_DESC", FBDBFunction.StringToDBParam(item.ExtemporaneousDescription, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNLISTED_REPAT_AUTH", FBDBFunction.BoolToDBParam(item.UnlistedItemRepatAuthority)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_STATUS", FBDBFunction.StringToDBParam(item.ItemStatus, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@REPEAT_INTERVAL", FBDBFunction.IntNullToDBParam(item.RepeatInterval)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@DOCTOR_NOTES", FBDBFunction.StringToDBParam(item.DoctorNotes, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_REASON_FOR_PRESC", FBDBFunction.StringToDBParam(item.ReasonForPrescription, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_PR_OWING", FBDBFunction.BoolToDBParam(item.ScriptOwing)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AUTH_REF_NO", FBDBFunction.StringToDBParam(item.AuthRefNumber, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ANNOTATION", FBDBFunction.StringToDBParam(item.Annotation, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ISEPRESC", FBDBFunction.BoolToDBParam(item.IsEPresc)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRESC_STATUS", FBDBFunction.IntToDBParam(item.EPrescStatus)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MAX_QTY_AUTH", FBDBFunction.StringToDBParam(item.MaxQtyAuth, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SPECIFIC_USE_TYPE", FBDBFunction.IntToDBParam(item.UseType)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_MPP", FBDBFunction.StringToDBParam(item.AMTMPP, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_TPP", FBDBFunction.StringToDBParam(item.AMTTPP, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ISCONTROLLED", FBDBFunction.BoolToDBParam(item.ControlledDrug)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ACTIVE_COMP_NAME", FBDBFunction.StringToDBParam(item.ActiveCompName, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_BRAND", FBDBFunction.BoolToDBParam(item.PrintBrandName)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_DOSE", FBDBFunction.BoolToDBParam(item.UnusualDoseFlag)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_NAME", FBDBFunction.StringToDBParam(item.PrintName, True)))
            ' The procedure runs on whichever handler is in use, so when the caller supplied the
            ' handler, it runs inside the caller's context on that handler.
            newHdlr.executeCmd(cmd)

            ' When the caller supplied the handler, ownHdlr is still Nothing at this point.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ownHdlr)
        Catch ex As Exception
            ' The failure path passes True as a second argument, unlike the success path; the bare
            ' Throw keeps the original stack trace.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ownHdlr, True)
            Throw
        End Try
        ' These lines are reached only when the command succeeded. After a failure, the item keeps
        ' its new and dirty flags, so it still shows as unsaved.
        item.clearNew()
        item.clearDirty()
    End Sub

    ''' <summary>
    ''' Inserts one item using the caller's handler, which must not be Nothing because getCommand is
    ''' called on it directly. The handler is neither borrowed nor freed here, so the caller owns it
    ''' for the whole call. On success the item gets the ID the database generated.
    ''' </summary>
    Friend Shared Sub insertItem(ByVal item As PrescriptionItem, ByVal newHdlr As HWSCommon.IDBHandler)
        Dim block As String


        Dim ascii As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
        'get the command
        block = "SELECT * FROM "
        ' The insert procedure is used as a selectable procedure: SELECT * FROM it returns a row
        ' whose first column is the new item ID, read below.
        block += INSERT_PROC
        block += "("
        ' Unlike the update call, this argument list starts at the prescription ID, because the
        ' database supplies the item ID.
        block += HWSCommon.DBFunction.IntToDB(item.PrescriptionID) + ","
        block += HWSCommon.DBFunction.IntToDB(item.MIMSProductCode) + ","
        block += HWSCommon.DBFunction.IntToDB(item.MIMSFormulationCode) + ","
        block += HWSCommon.DBFunction.IntToDB(item.MIMSPackSizeCode) + ","
        block += HWSCommon.DBFunction.StringToDB(item.Name) + ","
        block += HWSCommon.DBFunction.StringToDB(item.BrandName) + ","
        block += HWSCommon.DBFunction.StringToDB(item.FormulationType) + ","
        block += HWSCommon.DBFunction.StringToDB(item.Strength) + ","
        block += HWSCommon.DBFunction.StringToDB(item.Qty) + ","
        block += HWSCommon.DBFunction.StringToDB(item.Dosage) + ","
        block += HWSCommon.DBFunction.StringToDB(item.Frequency) + ","
        block += HWSCommon.DBFunction.StringToDB(item.Instructions) + ","
        block += HWSCommon.DBFunction.IntToDB(item.Repeats) + ","
        block += ConvertPBSTypeToDB(item.PBSType) + ","
        block += HWSCommon.DBFunction.BoolToDB(CStr(item.Regulation24)) + ","
        block += HWSCommon.DBFunction.StringToDB(item.AuthorityNo) + ","
        block += HWSCommon.DBFunction.StringToDB(item.ApprovalNo) + ","
        block += "@AuthInd,"
        block += HWSCommon.DBFunction.BoolToDB(CStr(item.Regular)) + ","
        block += HWSCommon.DBFunction.StringToDB(item.PBSCat) + ","
        If item.MedType = MedType.Molecule Then
            block += "'M',"
        Else : block += "'P',"
        End If
        block += HWSCommon.DBFunction.StringToDB(item.Reference) + ","
        block += HWSCommon.DBFunction.IntToDB(item.OwnRxID) + ","
        ' PrescribedByCode is sent only on insert. The update procedure call has no slot for it,
        ' so UpdateItem does not write a later change to this value.
        block += HWSCommon.DBFunction.StringToDB(item.PrescribedByCode) + ","


        block += "@MPI_SCID," & _
                 "@MPI_ORIGINAL_SCID," & _
                 "@MPI_SEQUENCE_NO," & _
                 "@MPI_ORIGINAL_SEQUENCE_NO," & _
                "@MPI_ITEM_UNIQUE_ID," & _
                "@MPI_ITEM_GENERIC_NAME," & _
                "@MPI_ITEM_GENERIC_INTENTION," & _
                "@BRAND_SUB_NOT_ALLOW," & _
                "@MPI_PBS_CODE," & _
                "@MPI_PBS_MANUFACTURER_CODE," & _
                "@UNUSUAL_QTY," & _
                "@MPI_ITEM_BARCODE," & _
                "@MPI_ROUTE_ADMINISTRATION," & _
                "@MPI_SCHEDULE_NUMBER," & _
                "@MPI_IS_EXTEMP," & _
                "@EXTEMP_DESC," & _
                "@UNLISTED_REPAT_AUTH," & _
                "@MPI_ITEM_STATUS," & _
                "@REPEAT_INTERVAL," & _
                "@DOCTOR_NOTES," & _
                "@MIMS_REASON_FOR_PRESC," & _
                "@MIMS_PR_OWING," & _
                "@AUTH_REF_NO," & _
                "@ANNOTATION," & _
                "@ISEPRESC," & _
                "@PRESC_STATUS," & _
                "@MAX_QTY_AUTH," & _
                "@SPECIFIC_USE_TYPE, " & _
                "@AMT_MPP, " & _
                "@AMT_TPP, " & _
                "@ISCONTROLLED, " & _
                "@ACTIVE_COMP_NAME, " & _
                "@PRINT_BRAND, " & _
                "@UNUSUAL_DOSE, " & _
                "@PRINT_NAME"


        block += ")"

        Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = newHdlr.getCommand

        cmd.Parameters.Clear()

        cmd.CommandText = block


        ' Same rule as in UpdateItem: blank text is sent as null, and anything else as ASCII
        ' bytes.
        If (Microsoft.VisualBasic.Trim(item.AuthorityIndication) = "") Then
            cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = Nothing
        Else
            cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = ascii.GetBytes(item.AuthorityIndication)
        End If


        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SCID", FBDBFunction.StringToDBParam(item.SCID, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ORIGINAL_SCID", FBDBFunction.StringToDBParam(item.OriginalSCID, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SEQUENCE_NO", FBDBFunction.IntNullToDBParam(item.SequenceNo)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ORIGINAL_SEQUENCE_NO", FBDBFunction.IntNullToDBParam(item.OriginalSequenceNo)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_UNIQUE_ID", FBDBFunction.StringToDBParam(item.ItemUniqueID, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_NAME", FBDBFunction.StringToDBParam(FBDBFunction.MaxTruc(item.ItemGenericName, 50), True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_INTENTION", FBDBFunction.StringToDBParam(item.ItemGenericIntention, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@BRAND_SUB_NOT_ALLOW", FBDBFunction.BoolToDBParam(item.BrandSubstitutionNotAllowed)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_CODE", FBDBFunction.StringToDBParam(item.PbsCode, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_MANUFACTURER_CODE", FBDBFunction.StringToDBParam(item.PbsManufacturerCode, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_QTY", FBDBFunction.BoolToDBParam(item.UnusualQtyFlag)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_BARCODE", FBDBFunction.StringToDBParam(item.ItemBarcode, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ROUTE_ADMINISTRATION", FBDBFunction.StringToDBParam(item.RouteAdministration, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SCHEDULE_NUMBER", FBDBFunction.StringToDBParam(item.ScheduleNumber, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_IS_EXTEMP", FBDBFunction.BoolToDBParam(item.IsExtemp)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EXTEMP_DESC", FBDBFunction.StringToDBParam(item.ExtemporaneousDescription, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNLISTED_REPAT_AUTH", FBDBFunction.BoolToDBParam(item.UnlistedItemRepatAuthority)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_STATUS", FBDBFunction.StringToDBParam(item.ItemStatus, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@REPEAT_INTERVAL", FBDBFunction.IntNullToDBParam(item.RepeatInterval)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@DOCTOR_NOTES", FBDBFunction.StringToDBParam(item.DoctorNotes, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_REASON_FOR_PRESC", FBDBFunction.StringToDBParam(item.ReasonForPrescription, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_PR_OWING", FBDBFunction.BoolToDBParam(item.ScriptOwing)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AUTH_REF_NO", FBDBFunction.StringToDBParam(item.AuthRefNumber, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ANNOTATION", FBDBFunction.StringToDBParam(item.Annotation, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ISEPRESC", FBDBFunction.BoolToDBParam(item.IsEPresc)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRESC_STATUS", FBDBFunction.IntToDBParam(item.EPrescStatus)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MAX_QTY_AUTH", FBDBFunction.StringToDBParam(item.MaxQtyAuth, True)))

        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SPECIFIC_USE_TYPE", FBDBFunction.IntToDBParam(item.UseType)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_MPP", FBDBFunction.StringToDBParam(item.AMTMPP, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_TPP", FBDBFunction.StringToDBParam(item.AMTTPP, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ISCONTROLLED", FBDBFunction.BoolToDBParam(item.ControlledDrug)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ACTIVE_COMP_NAME", FBDBFunction.StringToDBParam(item.ActiveCompName, True)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_BRAND", FBDBFunction.BoolToDBParam(item.PrintBrandName)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_DOSE", FBDBFunction.BoolToDBParam(item.UnusualDoseFlag)))
        cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_NAME", FBDBFunction.StringToDBParam(item.PrintName, True)))

        ' executeQry takes the prepared command, so the named parameters bound above go with the
        ' query.
        Dim rdr As IDataReader = newHdlr.executeQry(cmd)


        ' The first column of the first row becomes PrescriptionItemID, converted from Object to
        ' Integer because Option Strict is Off. If no row comes back, the exception leaves the
        ' item still marked new and dirty.
        If rdr.Read Then
            item.PrescriptionItemID = rdr(0)
            item.clearNew()
            item.clearDirty()
        Else : Throw New Exception("Item ID Expected")
        End If


    End Sub

    Friend Shared Sub deleteItems(ByVal prescriptionId As Integer, ByVal newHdlr As HWSCommon.IDBHandler)
        Dim block As String = "Delete from " + TABLE_NAME
        block += " where "
        block += " MIMS_PRESCRIPTION_ID = " & prescriptionId
        'if we get around to using subclassses, the delete
        'methods should be different for each
    End Sub

    ''' <summary>
    ''' Deletes one item row. The handler is borrowed and freed only when newHdlr is Nothing; a
    ''' handler supplied by the caller is used and left open.
    ''' </summary>
    Public Shared Sub DeleteItem(ByVal prescId As Integer, ByVal itemId As Integer, Optional ByVal newHdlr As HWSCommon.IDBHandler = Nothing)
        Dim block As String
        ' True when the caller supplied a handler, so the pool calls below are skipped and the
        ' handler's lifetime stays with the caller.
        Dim doNotFreeHandler As Boolean = Not (newHdlr Is Nothing)
        Try
            If Not doNotFreeHandler Then newHdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()

            'get the command
            block = "Delete from " + TABLE_NAME
            block += " where "
            ' Both IDs are in the WHERE clause, so the row is removed only if the item belongs to
            ' the given prescription. Mismatched IDs delete nothing.
            block += "MIMS_PRESCRIPTION_ID = " & prescId
            block += " and  MIMS_PR_ITEM_ITEM_ID = " & itemId
            newHdlr.executeCmd(block)

            If Not doNotFreeHandler Then HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr)

        Catch ex As Exception
            If Not doNotFreeHandler Then HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr)
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Replaces presc.PrescriptionItems with the rows stored for its PrescriptionID. Failures are
    ''' logged when the trace switch is on and are then rethrown to the caller.
    ''' </summary>
    Public Shared Sub SetItems(ByVal presc As Prescription)
        ' The prescription ID is added to the text with CStr, so the query covers every item row
        ' of that one prescription.
        Dim sql As String = "select * from " + TABLE_NAME
        sql += " where "
        sql += "MIMS_PRESCRIPTION_ID = "
        sql += CStr(presc.PrescriptionID)
        Dim hdlr As HWSCommon.IDBHandler
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            ' The list is cleared only after the query has run. If reading fails part way, the
            ' items loaded so far stay in the list and the error is rethrown.
            presc.PrescriptionItems.Clear()
            While rdr.Read
                Dim item As New PrescriptionItem
                ' populateItem reads columns by name, and select * supplies every column it
                ' expects.
                populateItem(item, rdr)
                presc.PrescriptionItems.Add(item)
            End While
            'set prescription as ok
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        Catch ex As Exception
            'free handler and rethrow
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class:PrescriptionItemDBLayer; Method: SetItems; " + ex.Message + ControlChars.NewLine + Environment.StackTrace)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies one reader row onto item. The reader must contain every column named below, including
    ''' ACK_UTC, so any query that feeds this method has to select the full item row. Reading a
    ''' missing column throws, and the item is then left in the middle of an edit.
    ''' </summary>
    Friend Shared Sub populateItem(ByVal item As PrescriptionItem, ByVal reader As IDataReader)
        ' BeginEdit opens an edit on the item, and EndEdit closes it once the flags have been
        ' cleared at the end of the method.
        item.BeginEdit()
        item.PrescriptionItemID = HWSCommon.DBFunction.DBToInt(reader, "MIMS_PR_ITEM_ITEM_ID")
        item.PrescriptionID = HWSCommon.DBFunction.DBToInt(reader, "MIMS_PRESCRIPTION_ID")
        item.MIMSProductCode = HWSCommon.DBFunction.DBToInt(reader, "MIMS_PRODUCT_CODE")
        item.MIMSFormulationCode = HWSCommon.DBFunction.DBToInt(reader, "MIMS_FORMULATION_CODE")
        item.MIMSPackSizeCode = HWSCommon.DBFunction.DBToInt(reader, "MIMS_PS_CODE")


        item.Name = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_PRODUCT_NAME"))
        item.BrandName = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_BRAND_NAME"))
        item.FormulationType = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_FORMULATION_TYPE"))
        item.Strength = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_STRENGTH"))
        item.Qty = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_QTY"))
        item.Dosage = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_DOSAGE"))
        item.Frequency = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_FREQUENCY"))
        item.Instructions = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_INSTRUCTIONS"))


        item.Repeats = HWSCommon.DBFunction.DBToInt(reader, "MIMS_PR_ITEM_REPEATS")
        ' A null column gives DBNull, and its ToString returns an empty string, which is what
        ' convertDBToPBSType receives in that case.
        item.PBSType = convertDBToPBSType(reader("MIMS_PR_ITEM_PBS_TYPE").ToString)
        item.Regulation24 = HWSCommon.DBFunction.DBToBool(reader("MIMS_PR_ITEM_REG_24"))
        item.AuthorityNo = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_AUTHORITY_NO"))
        item.ApprovalNo = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_APPROVAL_NO"))
        item.AuthorityIndication = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_AUTHORITY_IND"))
        ' Only "M" gives Molecule; null, empty or any other value gives Product.
        If HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_IS_GENERIC")) = "M" Then
            item.MedType = MedType.Molecule
        Else
            item.MedType = MedType.Product
        End If
        item.Reference = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_REF"))

        ' if the prescription is an old one and the reference column is empty,
        ' set the reference from the database and update the record
        If Trim(item.Reference) = "" Then
            ' The reference found here is set only on the in-memory item. Nothing in this method
            ' writes it to the database, and clearDirty further down means the item does not show
            ' as changed because of it.
            item.Reference = pft.GetReferenceByCode(item.MIMSProductCode, item.MIMSFormulationCode, item.MIMSPackSizeCode)
        End If
        item.OwnRxID = HWSCommon.DBFunction.DBToInt(reader, "MIMS_PR_ITEM_OWN_RX_ID")
        ' Read back here, but only insertItem writes this column, as noted there.
        item.PrescribedByCode = HWSCommon.DBFunction.DBtoString(reader("MIMS_PR_ITEM_BY_CODE"))

        item.SCID = FBDBFunction.DBtoString(reader("MPI_SCID"))
        item.OriginalSCID = FBDBFunction.DBtoString(reader("MPI_ORIGINAL_SCID"))
        ' The three nullable integers are read with DBToNullInt, which matches the
        ' IntNullToDBParam calls used when they are written.
        item.SequenceNo = FBDBFunction.DBToNullInt(reader, "MPI_SEQUENCE_NO")
        item.OriginalSequenceNo = FBDBFunction.DBToNullInt(reader, "MPI_ORIGINAL_SEQUENCE_NO")
        item.ItemUniqueID = FBDBFunction.DBtoString(reader("MPI_ITEM_UNIQUE_ID"))
        item.ItemGenericName = FBDBFunction.DBtoString(reader("MPI_ITEM_GENERIC_NAME"))
        item.ItemGenericIntention = FBDBFunction.DBtoString(reader("MPI_ITEM_GENERIC_INTENTION"))
        item.BrandSubstitutionNotAllowed = FBDBFunction.DBToBool(reader("BRAND_SUB_NOT_ALLOW"))
        item.PbsCode = FBDBFunction.DBtoString(reader("MPI_PBS_CODE"))
        item.PbsManufacturerCode = FBDBFunction.DBtoString(reader("MPI_PBS_MANUFACTURER_CODE"))
        item.UnusualQtyFlag = FBDBFunction.DBToBool(reader("UNUSUAL_QTY"))
        item.ItemBarcode = FBDBFunction.DBtoString(reader("MPI_ITEM_BARCODE"))
        item.RouteAdministration = FBDBFunction.DBtoString(reader("MPI_ROUTE_ADMINISTRATION"))
        item.ScheduleNumber = FBDBFunction.DBtoString(reader("MPI_SCHEDULE_NUMBER"))
        item.IsExtemp = FBDBFunction.DBToBool(reader("MPI_IS_EXTEMP"))
        item.ExtemporaneousDescription = FBDBFunction.DBtoString(reader("EXTEMP_DESC"))
        item.UnlistedItemRepatAuthority = FBDBFunction.DBToBool(reader("UNLISTED_REPAT_AUTH"))
        item.ItemStatus = FBDBFunction.DBtoString(reader("MPI_ITEM_STATUS"))
        item.RepeatInterval = FBDBFunction.DBToNullInt(reader, "REPEAT_INTERVAL")
        item.DoctorNotes = FBDBFunction.DBtoString(reader("DOCTOR_NOTES"))
        item.ReasonForPrescription = FBDBFunction.DBtoString(reader("MIMS_REASON_FOR_PRESC"))
        item.ScriptOwing = FBDBFunction.DBToBool(reader("MIMS_PR_OWING"))
        item.AuthRefNumber = FBDBFunction.DBtoString(reader("AUTH_REF_NO"))
        item.Annotation = FBDBFunction.DBtoString(reader("ANNOTATION"))
        item.IsEPresc = FBDBFunction.DBToBool(reader("ISEPRESC"))
        ' PRESC_STATUS and SPECIFIC_USE_TYPE use DBToIntZero here and IntToDBParam when written,
        ' unlike the nullable integers above.
        item.EPrescStatus = FBDBFunction.DBToIntZero(reader, "PRESC_STATUS")
        item.MaxQtyAuth = FBDBFunction.DBtoString(reader("MAX_QTY_AUTH"))
        item.UseType = FBDBFunction.DBToIntZero(reader, "SPECIFIC_USE_TYPE")
        item.AMTMPP = FBDBFunction.DBtoString(reader("AMT_MPP"))
        item.AMTTPP = FBDBFunction.DBtoString(reader("AMT_TPP"))
        item.ControlledDrug = FBDBFunction.DBToBool(reader("ISCONTROLLED"))
        item.ActiveCompName = FBDBFunction.DBtoString(reader("ACTIVE_COMP_NAME"))
        item.PrintBrandName = FBDBFunction.DBToBool(reader("PRINT_BRAND"))
        item.UnusualDoseFlag = FBDBFunction.DBToBool(reader("UNUSUAL_DOSE"))
        item.PrintName = FBDBFunction.DBtoString(reader("PRINT_NAME"))

        ' ACK_UTC is only read. Neither the insert nor the update call sends it, so its value
        ' comes from elsewhere in the database.
        item.AckUtc = FBDBFunction.DBToNullTimestamp(reader("ACK_UTC"))


        ' The flags are cleared after every field has been set and before EndEdit, so values just
        ' loaded are not treated as user changes.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()

    End Sub

    ''' <summary>
    ''' Loads every item for one patient, across all of that patient's prescriptions, and sets each
    ''' item's prescription date. When all is False, the rows are limited to prescriptions from the
    ''' last two years.
    ''' </summary>
    Public Shared Function getItemsbyPatientID(ByVal patID As Integer, Optional ByVal all As Boolean = True) As PrescriptionItems
        Dim sql As String = "select MIMS_PRESCR_ITEM.*, MIMS_PRESCRIPTION.MIMS_PRESCRIPTION_DATE "

        sql += " from " + TABLE_NAME & ", MIMS_PRESCRIPTION"
        sql += " where "

        sql += " MIMS_PRESCRIPTION.MIMS_PRESCRIPTION_ID = MIMS_PRESCR_ITEM.MIMS_PRESCRIPTION_ID and "
        sql += " MIMS_PRESCRIPTION.PATIENT_ID = "
        sql += CStr(patID)


        'if we only want recent prescriptions
        If Not all Then
            ' The cutoff is today's date minus two years, written as a quoted literal. The escaped
            ' "\/" puts a literal slash in the format, not the culture's date separator, so the
            ' text stays yyyy/MM/dd in any culture.
            sql += " and MIMS_PRESCRIPTION_DATE >= '" + Today.AddYears(-2).ToString("yyyy\/MM\/dd") + "'"
        End If

        Dim hdlr As HWSCommon.IDBHandler
        Dim presc As PrescriptionItems
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            ' The collection is created inside the Try, so a failed query or read leads to a
            ' rethrow and never returns a partly filled collection.
            presc = New PrescriptionItems
            While rdr.Read
                Dim item As New PrescriptionItem
                populateItem(item, rdr)
                'Note: The prescription date is at the end of the returned dataset - 
                'populateItem tries to read fields beyond this date too! We can set this date here!
                item.BeginEdit()
                ' The date column comes from the joined prescription row. It is set after
                ' populateItem inside a second edit bracket, because populateItem does not know
                ' about this column.
                item.setDate(HWSCommon.DBFunction.DBToDate(rdr("MIMS_PRESCRIPTION_DATE")))
                item.EndEdit()
                presc.Add(item)
            End While
            'set prescription as ok
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        Catch ex As Exception
            'free handler and rethrow
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class:PrescriptionItemDBLayer; Method: getItemsbyPatientID; " + ex.Message + ControlChars.NewLine + Environment.StackTrace)
            Throw
        End Try
        ' This is reached only when every row was read, so the collection is complete.
        Return presc
    End Function

    ''' <summary>
    ''' Returns Nothing when no item has this ID; query failures are rethrown. Only the first row is read. The
    ''' inner join means an item without a matching prescription row is not found.
    ''' </summary>
    Public Shared Function getItemsbyID(ByVal ID As Integer) As PrescriptionItem
        Dim item As PrescriptionItem
        Dim sql As String = "select MIMS_PRESCR_ITEM.*, MIMS_PRESCRIPTION.MIMS_PRESCRIPTION_DATE "
        sql += " from " + TABLE_NAME & ", MIMS_PRESCRIPTION"
        sql += " where "
        sql += " MIMS_PRESCRIPTION.MIMS_PRESCRIPTION_ID = MIMS_PRESCR_ITEM.MIMS_PRESCRIPTION_ID and "
        sql += " MIMS_PR_ITEM_ITEM_ID = "
        sql += CStr(ID)
        Dim hdlr As HWSCommon.IDBHandler
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            ' Only the first row is read, and with no match item stays Nothing, as the summary
            ' says.
            If rdr.Read Then
                item = New PrescriptionItem
                populateItem(item, rdr)
                'Set the prescription date on the prescription item
                item.BeginEdit()
                item.setDate(HWSCommon.DBFunction.DBToDate(rdr("MIMS_PRESCRIPTION_DATE")))
                item.EndEdit()

            End If
            'set prescription as ok
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        Catch ex As Exception
            'free handler and rethrow
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class:PrescriptionItemDBLayer; Method: getItemsbyID; " + ex.Message + ControlChars.NewLine + Environment.StackTrace)
            Throw
        End Try
        Return item
    End Function


#Region "Prescribed item patients"

    ''' <summary>
    ''' Builds one query that ORs together a product, formulation and pack size match for each
    ''' PackSize in list. It then merges rows that PrescItemPatient treats as equal, keeping the
    ''' latest prescription date in LastPrescribed. The result is the merged patients, in the order
    ''' given by their comparison.
    ''' </summary>
    Public Shared Function getPrescItemPatByCodeList(ByVal list As IList) As ICollection

        Dim nextItemPat As PrescItemPatient
        Dim prevItemPat As PrescItemPatient
        Dim hdlr As HWSCommon.IDBHandler
        Dim rdr As IDataReader

        Dim sptPkg As MIMS.Abbreviated.PackSize
        Dim items As Collections.SortedList = New Collections.SortedList()


        Dim first As Boolean = True

        Dim sql As String = PRESC_PAT_QRY

        ' An empty list returns at once with an empty collection and no query, so an empty "and
        ' ()" clause is never sent.
        If list.Count <= 0 Then
            Return items
        End If

        sql += " and ("
        Dim whr As String
        ' The loop variable is typed as PackSize, so any element of another type causes a cast
        ' failure before the query runs.
        For Each sptPkg In list
            whr = String.Format(PRESC_PAT_WHR, sptPkg.ProductCode, sptPkg.FormulationCode, sptPkg.PackSizeCode)
            If first Then
                first = False
                sql += whr
            Else : sql += " or " + whr
            End If
        Next
        ' For two packs with codes (1,2,3) and (4,5,6), the text added is " and ((... = 1 and ...
        ' = 2 and ... = 3) or (... = 4 and ... = 5 and ... = 6))".
        sql += ")"


        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            rdr = hdlr.executeQry(sql)
            While rdr.Read

                nextItemPat = New PrescItemPatient
                populatePrescItemPat(nextItemPat, rdr)
                ' SortedList finds keys by comparing them, so what counts as a duplicate depends
                ' on how PrescItemPatient compares instances, not on object identity. The first
                ' row of a group stays as the key, and later matching rows only update its date.
                If (items.ContainsKey(nextItemPat)) Then
                    prevItemPat = items.GetKey(items.IndexOfKey(nextItemPat))
                    ' A later row replaces LastPrescribed only when its ItemDate is strictly
                    ' later, so a row with an equal or earlier date changes nothing.
                    If Date.Compare(prevItemPat.LastPrescribed, nextItemPat.ItemDate) < 0 Then
                        prevItemPat.LastPrescribed = nextItemPat.ItemDate
                    End If
                Else
                    nextItemPat.LastPrescribed = nextItemPat.ItemDate
                    ' Only the keys matter; the value stored with each one is Nothing.
                    items.Add(nextItemPat, Nothing)
                End If

            End While


            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            ' Unlike the other read methods, this path frees the handler without the extra True
            ' argument, and it does not write a trace line.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Throw ex
        End Try
        ' Keys are returned in sorted order, as a view of the sorted list rather than a separate
        ' copy.
        Return items.Keys
    End Function


    ''' <summary>
    ''' These column names must match the PRESC_PAT_QRY select list. MIMS_PR_ITEM_IS_GENERIC holds
    ''' "M" for a molecule, which is read here as generic.
    ''' </summary>
    Private Shared Sub populatePrescItemPat(ByVal p As PrescItemPatient, ByVal reader As IDataReader)
        p.BeginEdit()
        p.ItemID = HWSCommon.DBFunction.DBToInt(reader, "mims_pr_item_item_id")
        p.PrescriptionID = HWSCommon.DBFunction.DBToInt(reader, "mims_prescription_id")
        p.ProdCode = HWSCommon.DBFunction.DBToInt(reader, "mims_product_code")
        p.FormCode = HWSCommon.DBFunction.DBToInt(reader, "mims_formulation_code")
        p.PSCode = HWSCommon.DBFunction.DBToInt(reader, "mims_ps_code")
        p.DrugName = HWSCommon.DBFunction.DBtoString(reader("mims_pr_item_product_name"))
        p.ItemStrength = HWSCommon.DBFunction.DBtoString(reader("mims_pr_item_strength"))
        p.IsRegular = HWSCommon.DBFunction.DBToBool(reader("mims_pr_item_is_regular"))
        p.IsGeneric = (HWSCommon.DBFunction.DBtoString(reader("mims_pr_item_is_generic")) = "M")
        p.Reference = HWSCommon.DBFunction.DBtoString(reader("mims_pr_item_ref"))
        p.PatientID = HWSCommon.DBFunction.DBToInt(reader, "patient_id")
        p.StaffID = HWSCommon.DBFunction.DBToInt(reader, "staff_id")
        ' ItemDate is the prescription's date; getPrescItemPatByCodeList uses it to set and update
        ' LastPrescribed.
        p.ItemDate = HWSCommon.DBFunction.DBToDate(reader("mims_prescription_date"))
        p.PatientTitle = HWSCommon.DBFunction.DBtoString(reader("mims_prescription_pat_title"))
        p.PatientFName = HWSCommon.DBFunction.DBtoString(reader("mims_prescription_pat_fname"))
        p.PatientLName = HWSCommon.DBFunction.DBtoString(reader("mims_prescription_pat_lname"))
        p.PatientMName = HWSCommon.DBFunction.DBtoString(reader("mims_prescription_pat_mname"))
        p.EndEdit()
    End Sub

#End Region

#Region "ISearchableObject Implementation"

    ''' <summary>
    ''' The key is a single numeric column, the item ID, with the same name used for the database
    ''' column and the XML element.
    ''' </summary>
    Private Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim retVal As New SearchObject.Fields
        Dim fld As SearchObject.Field
        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_ITEM_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = SearchObject.FieldType.NumType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_ITEM_ID"
        fld.XmlTableName = TableName
        retVal.Add(fld)
        Return retVal
    End Function

    ''' <summary>
    ''' Describes the item columns the search framework may filter on: eleven fixed fields (text,
    ''' numeric and one Boolean), each with the same name for the column and the XML element. When
    ''' getChildren is True, a related prescription entry is added as well.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim retVal As New SearchObject.Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_PRODUCT_NAME"
        fld.DefaultHeaderName = "Name"
        fld.DisplayName = "Name"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_PRODUCT_NAME"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_FORMULATION_TYPE"
        fld.DefaultHeaderName = "Formulation"
        fld.DisplayName = "Formulation"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_FORMULATION_TYPE"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_STRENGTH"
        fld.DefaultHeaderName = "Strength"
        fld.DisplayName = "Strength"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_STRENGTH"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_QTY"
        fld.DefaultHeaderName = "Qty"
        fld.DisplayName = "Qty"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_QTY"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_DOSAGE"
        fld.DefaultHeaderName = "Dosage"
        fld.DisplayName = "Dosage"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_DOSAGE"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_FREQUENCY"
        fld.DefaultHeaderName = "Frequency"
        fld.DisplayName = "Frequency"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_FREQUENCY"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_INSTRUCTIONS"
        fld.DefaultHeaderName = "Instruction"
        fld.DisplayName = "Instruction"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_INSTRUCTIONS"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_REPEATS"
        fld.DefaultHeaderName = "Repeats"
        fld.DisplayName = "Repeats"
        fld.FieldType = SearchObject.FieldType.NumType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_REPEATS"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_AUTHORITY_NO"
        fld.DefaultHeaderName = "Authority No"
        fld.DisplayName = "Authority No"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_AUTHORITY_NO"
        fld.XmlTableName = TableName
        retVal.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_APPROVAL_NO"
        fld.DefaultHeaderName = "Approval No"
        fld.DisplayName = "Approval No"
        fld.FieldType = SearchObject.FieldType.TextType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_APPROVAL_NO"
        fld.XmlTableName = TableName
        retVal.Add(fld)


        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PR_ITEM_IS_REGULAR"
        fld.DefaultHeaderName = "Is Regular"
        fld.DisplayName = "Is Regular"
        fld.FieldType = SearchObject.FieldType.BoolType
        fld.TableName = TableName
        fld.XmlName = "MIMS_PR_ITEM_IS_REGULAR"
        fld.XmlTableName = TableName
        retVal.Add(fld)


        ' Passing False leaves out the prescription relation, so the caller gets only this table's
        ' own columns.
        If getChildren Then

            'add the child that is related through the prescription
            fld = New SearchObject.Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Prescripton"
            fld.FieldType = SearchObject.FieldType.SearchableObject
            fld.SubItemType = SearchObject.SubItemType.RelatedItem
            fld.TableName = "MIMS_PRESCRIPTION"
            fld.RelationName = "MIMS_PRESCRIPTION"
            fld.XmlName = "MIMS_PRESCRIPTION"
            fld.XmlTableName = TableName
            ' The relation joins the item's prescription ID to the prescription's column of the
            ' same name; each join array holds one name, and the two arrays pair up by position.
            fld.MyJoinFields = New String() {"MIMS_PRESCRIPTION_ID"}
            fld.RelJoinFields = New String() {"MIMS_PRESCRIPTION_ID"}
            ' The related searchable object is obtained by creating a Prescription, treating it as
            ' an ISearchableObjectProvider, and asking it for the searchable object for
            ' Prescription's own type.
            fld.SearchableObject = CType(New Prescription, SearchObject.ISearchableObjectProvider).getSearchableObject((New Prescription).GetType())
            retVal.Add(fld)


        End If


        Return retVal
    End Function

    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        ' Every searchable field is also selectable, with the same getChildren handling.
        Return GetSearchableFields(getChildren)
    End Function


    ''' <summary>
    ''' A new DataSetCreator is made on each call, so no state carries over between reports.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim creator As DataSetCreator = New DataSetCreator
        Return creator.GetDataSet(rpt)
    End Function

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            ' A fixed label, independent of any item data.
            Return "Prescription Item"
        End Get
    End Property

    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            ' Returns its own literal rather than TABLE_NAME, so the two must be kept the same by
            ' hand.
            Return "MIMS_PRESCR_ITEM"
        End Get
    End Property

    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        ' Starts from a new key field list from GetPkFields, so adding the prescription ID here
        ' does not change what GetPkFields returns on later calls. The mandatory fields are the
        ' item ID and the prescription ID.
        Dim retVal As SearchObject.Fields = getPkFields()
        Dim fld As SearchObject.Field
        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_ID"
        fld.DisplayName = ""
        fld.FieldType = SearchObject.FieldType.NumType
        fld.TableName = TableName
        fld.DefaultHeaderName = ""
        fld.XmlName = "MIMS_PRESCRIPTION_ID"
        fld.TableName = TableName
        fld.XmlTableName = TableName
        retVal.Add(fld)
        Return retVal
    End Function

    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim retVal As String
        Dim creator As DataSetCreator = New DataSetCreator
        ' The condition is built by DataSetCreator for the report, scoped to this object's table
        ' name.
        retVal = creator.getWhereCond(rpt, TableName)
        Return retVal
    End Function

    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            ' Reports the entity type whose rows this layer reads and writes.
            Return GetType(PrescriptionItem)
        End Get
    End Property

#End Region

End Class
