' Stores and loads patients' current-medication records in a Firebird database, and describes the
' same table to a search and reporting framework. save decides between insert, update and delete
' from the object's new, dirty and deleted flags. It builds a stored-procedure call in which older
' columns are written into the text as formatted literals and newer columns are bound as
' FbParameters. GetByID and GetCurrentMedications build SELECT text and pass it to private
' readers, which take a pooled handler, fill objects through populateCurrentMedication, and return
' the handler with a True flag when an exception occurs. UpdateAllEmptyRef fills in missing
' references in two passes, using two handlers one after the other, and the ISearchableObject
' region lists the key, searchable and mandatory fields plus a parent join to PATIENT.
Imports HWSCommon
Imports SearchObject
Imports System.Collections

''' <summary>
''' The Shared members need no instance. UpdateAllEmptyRef and the interface members run on an
''' instance, which the search framework uses as the descriptor for CurrentMedication.
''' </summary>
Public Class CurrentMedicationDBLayer
    Implements SearchObject.ISearchableObject
    ''' <summary>
    ''' This is a Public Shared field, not a constant, and GetByID and GetCurrentMedications read it
    ''' when they build their SELECT text. The TableName property further down returns its own copy
    ''' of the same literal, so changing one does not change the other.
    ''' </summary>
    Public Shared TABLE_NAME As String = "MIMS_CURRENT_MEDICATION"
    ''' <summary>
    ''' save calls the insert procedure with "Select * from", so it has to be a selectable procedure
    ''' whose first result column is the new record id. The update and delete procedures are run
    ''' with "execute procedure" and return nothing that save reads.
    ''' </summary>
    Public Shared INSERT_PROC As String = "MIMS_CURRENT_MED_INSERT"
    Public Shared UPDATE_PROC As String = "MIMS_CURRENT_MED_UPDATE"
    Public Shared DELETE_PROC As String = "MIMS_CURRENT_MED_DELETE"
    ''' <summary>
    ''' This one instance is shared by every call in the class. populateCurrentMedication and
    ''' UpdateAllEmptyRef use it to look up a reference from the product, formulation and pack-size
    ''' codes.
    ''' </summary>
    Private Shared pft As New MIMS.Abbreviated.FT.PackSizeFTLayer
    
    ''' <summary>
    ''' Writes one CurrentMedication according to its state flags. When the caller passes a handler,
    ''' the method neither takes nor releases one, so the caller can run several saves on one
    ''' handler and stays responsible for it. When no handler is passed, a pooled one is taken here
    ''' and released on both success and failure.
    ''' </summary>
    Public Shared Sub save(ByVal cm As CurrentMedication, Optional ByVal newHdlr As IDBHandler = Nothing)
        Dim cmdStr As String
        Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim ascii As New System.Text.ASCIIEncoding
        ' The name reads the other way round: it is True when the caller supplied the handler, and
        ' the pool calls further down run only when it is False.
        Dim boolOwnHdlr As Boolean = Not (newHdlr Is Nothing)

        If Not boolOwnHdlr Then
            newHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
        End If

        Try
            ' How the branch is chosen: new and not deleted gives an insert. Dirty, not deleted
            ' and not new (the ElseIf guarantees not new) gives an update. Deleted and not new
            ' gives a delete. An object that is both new and deleted never reaches the database,
            ' and one that is neither new, dirty nor deleted is skipped.
            If cm.IsNew AndAlso Not cm.IsDeleted Then

                ' Arguments bind by position. There are 25 inlined or @AuthInd positions followed
                ' by the 25 named placeholders on the line below, 50 in all. Their order must
                ' match the procedure's parameter list and the update call, which is the same list
                ' with the id prepended.
                cmdStr = "Select * from " + INSERT_PROC
                cmdStr += "("
                cmdStr += DBFunction.IntToDB(cm.PatientID) & ","
                cmdStr += DBFunction.IntToDB(cm.MIMSProductCode) & ","
                cmdStr += DBFunction.IntToDB(cm.MIMSFormulationCode) & ","
                cmdStr += DBFunction.IntToDB(cm.MIMSPackSizeCode) & ","
                ' On insert, both date positions receive today's date and the object's own dates
                ' are ignored.
                cmdStr += DBFunction.DateToDB(Today) & ","
                cmdStr += DBFunction.DateToDB(Today) & ","
                cmdStr += DBFunction.StringToDB(cm.Name, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.BrandName, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.FormulationType, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Strength, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Qty, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Dosage, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Frequency, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Instructions, False, True, True) & ","
                cmdStr += DBFunction.IntToDB(cm.Repeats) & ","
                cmdStr += modDeclare.ConvertPBSTypeToDB(cm.PBSType) & ","
                cmdStr += DBFunction.BoolToDB(cm.Regulation24) & ","
                cmdStr += DBFunction.StringToDB(cm.AuthorityNo, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.ApprovalNo, False, True, True) & ","
                ' The authority indication is the only older column sent as a parameter rather
                ' than as literal text, because it is bound as binary further down.
                cmdStr += "@AuthInd,"
                cmdStr += DBFunction.StringToDB(cm.PBSCat, False, True, True) & ","
                ' The medicine type is stored as one character. Molecule is written as 'M' and
                ' every other value as 'P'. populateCurrentMedication reads only 'M' back as
                ' Molecule, so any other stored value loads as Product.
                If cm.MedType = MedType.Molecule Then
                    cmdStr += "'M',"
                Else
                    cmdStr += "'P',"
                End If
                cmdStr += DBFunction.StringToDB(cm.Reference, False, True, True) & ","
                cmdStr += DBFunction.IntToDB(cm.OwnRxID) & ","
                cmdStr += DBFunction.BoolToDB(cm.IsS8) & ","
                ' Each placeholder in this list needs a parameter of the same name added to the
                ' command below. Positions follow this text order, so a new column has to be added
                ' here, in the Add calls, in the update branch and in the procedure.
                cmdStr += "@MPI_ITEM_GENERIC_NAME,@MPI_ITEM_GENERIC_INTENTION,@BRAND_SUB_NOT_ALLOW,@MPI_PBS_CODE,@MPI_PBS_MANUFACTURER_CODE,@UNUSUAL_QTY,@MPI_ITEM_BARCODE,@MPI_ROUTE_ADMINISTRATION,@MPI_SCHEDULE_NUMBER,@MPI_IS_EXTEMP,@EXTEMP_DESC,@UNLISTED_REPAT_AUTH,@REPEAT_INTERVAL,@DOCTOR_NOTES,@MIMS_REASON_FOR_PRESC,@AUTH_REF_NO,@MAX_QTY_AUTH,@SPECIFIC_USE_TYPE, @AMT_MPP, @AMT_TPP, @ISCONTROLLED, @ACTIVE_COMP_NAME, @PRINT_BRAND, @UNUSUAL_DOSE, @PRINT_NAME"
                cmdStr += ")"
                ' The command comes from the same handler that executes it further down.
                cmd = newHdlr.getCommand()
                cmd.CommandText = cmdStr

                ' Trim turns Nothing into an empty string, so a value that is Nothing, empty or
                ' only whitespace is sent as a null binary. Any other value is sent as its ASCII
                ' bytes, where each non-ASCII character becomes '?'; for example, "Chronic pain"
                ' becomes 12 bytes.
                If Trim(cm.AuthorityIndication) = "" Then
                    cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = Nothing
                Else
                    cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = ascii.GetBytes(cm.AuthorityIndication)
                End If
                ' ItemGenericName is the only value passed through MaxTruc, here with 50. All the
                ' other strings are bound as they are.
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_NAME", FBDBFunction.StringToDBParam(FBDBFunction.MaxTruc(cm.ItemGenericName, 50), True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_INTENTION", FBDBFunction.StringToDBParam(cm.ItemGenericIntention, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@BRAND_SUB_NOT_ALLOW", FBDBFunction.BoolToDBParam(cm.BrandSubstitutionNotAllowed)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_CODE", FBDBFunction.StringToDBParam(cm.PbsCode, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_MANUFACTURER_CODE", FBDBFunction.StringToDBParam(cm.PbsManufacturerCode, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_QTY", FBDBFunction.BoolToDBParam(cm.UnusualQtyFlag)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_BARCODE", FBDBFunction.StringToDBParam(cm.ItemBarcode, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ROUTE_ADMINISTRATION", FBDBFunction.StringToDBParam(cm.RouteAdministration, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SCHEDULE_NUMBER", FBDBFunction.StringToDBParam(cm.ScheduleNumber, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_IS_EXTEMP", FBDBFunction.BoolToDBParam(cm.IsExtemp)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EXTEMP_DESC", FBDBFunction.StringToDBParam(cm.ExtemporaneousDescription, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNLISTED_REPAT_AUTH", FBDBFunction.BoolToDBParam(cm.UnlistedItemRepatAuthority)))
                ' RepeatInterval goes through the nullable integer helper, while UseType uses the
                ' plain one. On load they are read with DBToNullInt and DBToIntZero, so the read
                ' and write helpers should be kept in matching pairs.
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@REPEAT_INTERVAL", FBDBFunction.IntNullToDBParam(cm.RepeatInterval)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@DOCTOR_NOTES", FBDBFunction.StringToDBParam(cm.DoctorNotes, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_REASON_FOR_PRESC", FBDBFunction.StringToDBParam(cm.ReasonForPrescription, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AUTH_REF_NO", FBDBFunction.StringToDBParam(cm.AuthRefNumber, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MAX_QTY_AUTH", FBDBFunction.StringToDBParam(cm.MaxQtyAuth, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SPECIFIC_USE_TYPE", FBDBFunction.IntToDBParam(cm.UseType)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_MPP", FBDBFunction.StringToDBParam(cm.AMTMPP, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_TPP", FBDBFunction.StringToDBParam(cm.AMTTPP, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ISCONTROLLED", FBDBFunction.BoolToDBParam(cm.ControlledDrug)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ACTIVE_COMP_NAME", FBDBFunction.StringToDBParam(cm.ActiveCompName, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_BRAND", FBDBFunction.BoolToDBParam(cm.PrintBrandName)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_DOSE", FBDBFunction.BoolToDBParam(cm.UnusualDoseFlag)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_NAME", FBDBFunction.StringToDBParam(cm.PrintName, True)))

                ' The procedure's first result column is taken as the new id. If no row comes
                ' back, the object stays new and dirty, and the next save will attempt another
                ' insert.
                Dim dr As IDataReader
                dr = newHdlr.executeQry(DirectCast(cmd, System.Data.IDbCommand))
                If dr.Read Then
                    ' The id is assigned and the new and dirty flags are cleared inside one edit
                    ' block. Once the new flag is cleared, a later save of this object goes to the
                    ' update or delete branch instead of inserting again.
                    cm.BeginEdit()
                    cm.CurrentMedicationID = CType(dr.Item(0), Integer)
                    cm.clearNew()
                    cm.clearDirty()
                    cm.EndEdit()
                End If
            ElseIf cm.IsDirty AndAlso Not cm.IsDeleted Then

                ' The argument layout is the same as the insert's with the record id first, 51
                ' positions in all. No result is read back.
                cmdStr = "execute procedure " + UPDATE_PROC
                cmdStr += "("
                cmdStr += DBFunction.IntToDB(cm.CurrentMedicationID) & ","
                cmdStr += DBFunction.IntToDB(cm.PatientID) & ","
                cmdStr += DBFunction.IntToDB(cm.MIMSProductCode) & ","
                cmdStr += DBFunction.IntToDB(cm.MIMSFormulationCode) & ","
                cmdStr += DBFunction.IntToDB(cm.MIMSPackSizeCode) & ","
                ' The first date position is set to today on every update, and the object's
                ' DateFrom is never sent. The second date position carries the object's DateTo.
                cmdStr += DBFunction.DateToDB(Today) & ","
                cmdStr += DBFunction.DateToDB(cm.DateTo) & ","
                cmdStr += DBFunction.StringToDB(cm.Name, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.BrandName, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.FormulationType, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Strength, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Qty, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Dosage, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Frequency, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.Instructions, False, True, True) & ","
                cmdStr += DBFunction.IntToDB(cm.Repeats) & ","
                cmdStr += modDeclare.ConvertPBSTypeToDB(cm.PBSType) & ","
                cmdStr += DBFunction.BoolToDB(cm.Regulation24) & ","
                cmdStr += DBFunction.StringToDB(cm.AuthorityNo, False, True, True) & ","
                cmdStr += DBFunction.StringToDB(cm.ApprovalNo, False, True, True) & ","
                cmdStr += "@AuthInd,"
                cmdStr += DBFunction.StringToDB(cm.PBSCat, False, True, True) & ","
                If cm.MedType = MedType.Molecule Then
                    cmdStr += "'M',"
                Else
                    cmdStr += "'P',"
                End If
                cmdStr += DBFunction.StringToDB(cm.Reference, False, True, True) & ","
                cmdStr += DBFunction.IntToDB(cm.OwnRxID) & ","
                cmdStr += DBFunction.BoolToDB(cm.IsS8) & ","

                cmdStr += "@MPI_ITEM_GENERIC_NAME,@MPI_ITEM_GENERIC_INTENTION,@BRAND_SUB_NOT_ALLOW,@MPI_PBS_CODE,@MPI_PBS_MANUFACTURER_CODE,@UNUSUAL_QTY,@MPI_ITEM_BARCODE,@MPI_ROUTE_ADMINISTRATION,@MPI_SCHEDULE_NUMBER,@MPI_IS_EXTEMP,@EXTEMP_DESC,@UNLISTED_REPAT_AUTH,@REPEAT_INTERVAL,@DOCTOR_NOTES,@MIMS_REASON_FOR_PRESC,@AUTH_REF_NO,@MAX_QTY_AUTH,@SPECIFIC_USE_TYPE, @AMT_MPP, @AMT_TPP, @ISCONTROLLED, @ACTIVE_COMP_NAME, @PRINT_BRAND, @UNUSUAL_DOSE, @PRINT_NAME"
                cmdStr += ")"
                cmd = newHdlr.getCommand()
                cmd.CommandText = cmdStr

                ' Same binding as in the insert branch: a blank authority indication becomes a
                ' null binary, anything else becomes ASCII bytes.
                If Trim(cm.AuthorityIndication) = "" Then
                    cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = Nothing
                Else
                    cmd.Parameters.Add("@AuthInd", FirebirdSql.Data.FirebirdClient.FbDbType.Binary).Value = ascii.GetBytes(cm.AuthorityIndication)
                End If

                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_NAME", FBDBFunction.StringToDBParam(FBDBFunction.MaxTruc(cm.ItemGenericName, 50), True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_GENERIC_INTENTION", FBDBFunction.StringToDBParam(cm.ItemGenericIntention, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@BRAND_SUB_NOT_ALLOW", FBDBFunction.BoolToDBParam(cm.BrandSubstitutionNotAllowed)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_CODE", FBDBFunction.StringToDBParam(cm.PbsCode, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_PBS_MANUFACTURER_CODE", FBDBFunction.StringToDBParam(cm.PbsManufacturerCode, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_QTY", FBDBFunction.BoolToDBParam(cm.UnusualQtyFlag)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ITEM_BARCODE", FBDBFunction.StringToDBParam(cm.ItemBarcode, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_ROUTE_ADMINISTRATION", FBDBFunction.StringToDBParam(cm.RouteAdministration, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_SCHEDULE_NUMBER", FBDBFunction.StringToDBParam(cm.ScheduleNumber, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MPI_IS_EXTEMP", FBDBFunction.BoolToDBParam(cm.IsExtemp)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EXTEMP_DESC", FBDBFunction.StringToDBParam(cm.ExtemporaneousDescription, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNLISTED_REPAT_AUTH", FBDBFunction.BoolToDBParam(cm.UnlistedItemRepatAuthority)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@REPEAT_INTERVAL", FBDBFunction.IntNullToDBParam(cm.RepeatInterval)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@DOCTOR_NOTES", FBDBFunction.StringToDBParam(cm.DoctorNotes, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_REASON_FOR_PRESC", FBDBFunction.StringToDBParam(cm.ReasonForPrescription, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AUTH_REF_NO", FBDBFunction.StringToDBParam(cm.AuthRefNumber, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MAX_QTY_AUTH", FBDBFunction.StringToDBParam(cm.MaxQtyAuth, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@SPECIFIC_USE_TYPE", FBDBFunction.IntToDBParam(cm.UseType)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_MPP", FBDBFunction.StringToDBParam(cm.AMTMPP, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@AMT_TPP", FBDBFunction.StringToDBParam(cm.AMTTPP, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ISCONTROLLED", FBDBFunction.BoolToDBParam(cm.ControlledDrug)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@ACTIVE_COMP_NAME", FBDBFunction.StringToDBParam(cm.ActiveCompName, True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_BRAND", FBDBFunction.BoolToDBParam(cm.PrintBrandName)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@UNUSUAL_DOSE", FBDBFunction.BoolToDBParam(cm.UnusualDoseFlag)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PRINT_NAME", FBDBFunction.StringToDBParam(cm.PrintName, True)))

                newHdlr.executeCmd(DirectCast(cmd, System.Data.IDbCommand))
                ' Only the dirty flag needs clearing here, because this branch is reached only
                ' when the object is not new.
                cm.clearDirty()
            ElseIf cm.IsDeleted AndAlso Not cm.IsNew Then
                ' The delete sends only the id, as literal text. The object's flags are left
                ' unchanged afterwards.
                cmdStr = "execute procedure " + DELETE_PROC
                cmdStr += "("
                cmdStr += DBFunction.IntToDB(cm.CurrentMedicationID)
                cmdStr += ")"
                newHdlr.executeCmd(cmdStr)
            End If

            ' On success a pooled handler goes back with False. A caller's handler is left open
            ' for the caller to reuse.
            If Not boolOwnHdlr Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, False)
            End If

        Catch ex As Exception
            ' On failure the pooled handler is released with True, the flag every catch block in
            ' this class uses. The trace line is written only when ErrorHandler.TraceBS is
            ' enabled, and the exception is then rethrown to the caller.
            If Not boolOwnHdlr Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, True)
            End If
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class CurrentMedicationDBLayer: Method: Save; Command: " + cmdStr + vbNewLine + System.Environment.StackTrace)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row has this id, because GetSingle then never assigns its result.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer) As CurrentMedication
        Dim cmdStr As String
        cmdStr = "SELECT * FROM " + TABLE_NAME
        cmdStr += " where MIMS_CUR_MED_ID = " & id

        Return GetSingle(cmdStr)
    End Function
    ''' <summary>
    ''' When onlyActive is True (the default), rows whose deleted column is set are excluded;
    ''' passing False returns them as well. A patient with no rows gets an empty collection rather
    ''' than Nothing.
    ''' </summary>
    Public Shared Function GetCurrentMedications(ByVal patientID As Integer, Optional ByVal onlyActive As Boolean = True) As CurrentMedications
        Dim cmdStr As String
        cmdStr = "SELECT * FROM " + TABLE_NAME
        cmdStr += " where MIMS_PATIENT_ID = " & patientID
        If onlyActive Then
            cmdStr += " AND MIMS_CUR_MED_IS_DELETED = " & DBFunction.BoolToDB(False)
        End If

        ' Because the argument is a String, this call goes to the private overload that runs the
        ' query, not back to this method.
        Return GetCurrentMedications(cmdStr)
    End Function

    ''' <summary>
    ''' Reads at most the first row and ignores any others. The function's name acts as its return
    ''' variable, so it returns Nothing when the reader has no row.
    ''' </summary>
    Private Shared Function GetSingle(ByVal cmd As String) As CurrentMedication
        Dim dbHdlr As IDBHandler
        Try
            dbHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As IDataReader = dbHdlr.executeQry(cmd)

            If dr.Read Then
                GetSingle = New CurrentMedication
                populateCurrentMedication(GetSingle, dr)
            End If

            ' The handler is returned only after the row has been copied into the object, because
            ' the reader depends on it.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class CurrentMedicationDBLayer: Method: GetCurrentMedications; Command: " + cmd + vbNewLine + System.Environment.StackTrace)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds one collection entry for each row, in the order the query returns them. The SELECT
    ''' text built above has no ORDER BY, so that order is not fixed.
    ''' </summary>
    Private Shared Function GetCurrentMedications(ByVal cmd As String) As CurrentMedications
        Dim cms As New CurrentMedications
        Dim dbHdlr As IDBHandler
        Try
            dbHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As IDataReader = dbHdlr.executeQry(cmd)

            While dr.Read
                ' AddNew creates the element inside the collection, and the DirectCast requires
                ' that element to be a CurrentMedication. The element is then filled in place.
                populateCurrentMedication(DirectCast(cms.AddNew(), CurrentMedication), dr)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class CurrentMedicationDBLayer: Method: GetCurrentMedications; Command: " + cmd + vbNewLine + System.Environment.StackTrace)
            Throw ex
        End Try
        Return cms
    End Function

    ''' <summary>
    ''' Copies every column into the object inside one edit block and then marks the object as not
    ''' new and not dirty. A loaded object therefore does nothing in save until it is changed. The
    ''' exception is a row whose deleted column is set: it loads with IsDeleted True and not new, so
    ''' passing it to save goes to the delete branch.
    ''' </summary>
    Private Shared Sub populateCurrentMedication(ByVal cm As CurrentMedication, ByVal reader As IDataReader)
        cm.BeginEdit()
        cm.CurrentMedicationID = DBFunction.DBToInt(reader, "MIMS_CUR_MED_ID", False)
        cm.MIMSProductCode = DBFunction.DBToInt(reader, "MIMS_PRODUCT_CODE", False)
        cm.MIMSFormulationCode = DBFunction.DBToInt(reader, "MIMS_FORMULATION_CODE", False)
        cm.MIMSPackSizeCode = DBFunction.DBToInt(reader, "MIMS_PS_CODE", False)
        cm.PatientID = DBFunction.DBToInt(reader, "MIMS_PATIENT_ID", False)
        cm.DateFrom = DBFunction.DBToDate(reader.Item("MIMS_CUR_MED_DATE_FROM"))
        cm.DateTo = DBFunction.DBToDate(reader.Item("MIMS_CUR_MED_DATE_TO"))
        cm.Name = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_PRODUCT_NAME"))
        cm.BrandName = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_BRAND_NAME"))
        cm.FormulationType = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_FORMULATION_TYPE"))
        cm.Strength = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_STRENGTH"))
        cm.Qty = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_QTY"))
        cm.Dosage = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_DOSAGE"))
        cm.Frequency = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_FREQUENCY"))
        cm.Instructions = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_INSTRUCTIONS"))
        cm.Repeats = DBFunction.DBToInt(reader, "MIMS_CUR_MED_REPEATS", False)
        ' The PBS type column is converted from its text form by modDeclare, the counterpart of
        ' ConvertPBSTypeToDB used in save.
        cm.PBSType = modDeclare.convertDBToPBSType(reader.Item("MIMS_CUR_MED_PBS_TYPE").ToString)
        cm.PBSCat = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_PBS_CAT").ToString)
        cm.Regulation24 = DBFunction.DBToBool(reader.Item("MIMS_CUR_MED_REG_24").ToString)
        cm.AuthorityNo = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_AUTHORITY_NO"))
        cm.ApprovalNo = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_APPROVAL_NO"))
        ' save writes this value as ASCII bytes and it is read back here through dbToString.
        cm.AuthorityIndication = DBFunction.dbToString(reader("MIMS_CUR_MED_AUTHORITY_IND"))
        cm.IsDeleted = DBFunction.DBToBool(reader.Item("MIMS_CUR_MED_IS_DELETED").ToString)
        If (DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_IS_GENERIC")) = "M") Then
            cm.MedType = MedType.Molecule
        Else
            cm.MedType = MedType.Product
        End If
        cm.Reference = DBFunction.DBtoString(reader.Item("MIMS_CUR_MED_REF"))
        ' A blank stored reference is looked up from the three codes, and any lookup exception is
        ' swallowed, leaving the reference blank. Because clearDirty runs afterwards, the
        ' looked-up value stays in memory only and does not by itself cause save to write it.
        If Trim(cm.Reference) = "" Then
            Try
                cm.Reference = pft.GetReferenceByCode(cm.MIMSProductCode, cm.MIMSFormulationCode, cm.MIMSPackSizeCode)
            Catch ex As Exception
            End Try

        End If
        cm.OwnRxID = DBFunction.DBToInt(reader, "MIMS_CUR_MED_OWN_RX_ID", False)
        cm.IsS8 = DBFunction.DBToBool(reader.Item("MIMS_CUR_MED_IS_S8"))

        ' The columns from here on use the FBDBFunction helpers, matching the FbParameters that
        ' save binds for the same columns.
        cm.ItemGenericName = FBDBFunction.DBtoString(reader.Item("MPI_ITEM_GENERIC_NAME"))
        cm.ItemGenericIntention = FBDBFunction.DBtoString(reader.Item("MPI_ITEM_GENERIC_INTENTION"))
        cm.BrandSubstitutionNotAllowed = FBDBFunction.DBToBool(reader.Item("BRAND_SUB_NOT_ALLOW"))
        cm.PbsCode = FBDBFunction.DBtoString(reader.Item("MPI_PBS_CODE"))
        cm.PbsManufacturerCode = FBDBFunction.DBtoString(reader.Item("MPI_PBS_MANUFACTURER_CODE"))
        cm.UnusualQtyFlag = FBDBFunction.DBToBool(reader.Item("UNUSUAL_QTY"))
        cm.ItemBarcode = FBDBFunction.DBtoString(reader.Item("MPI_ITEM_BARCODE"))
        cm.RouteAdministration = FBDBFunction.DBtoString(reader.Item("MPI_ROUTE_ADMINISTRATION"))
        cm.ScheduleNumber = FBDBFunction.DBtoString(reader.Item("MPI_SCHEDULE_NUMBER"))
        cm.IsExtemp = FBDBFunction.DBToBool(reader.Item("MPI_IS_EXTEMP"))
        cm.ExtemporaneousDescription = FBDBFunction.DBtoString(reader.Item("EXTEMP_DESC"))
        cm.UnlistedItemRepatAuthority = FBDBFunction.DBToBool(reader.Item("UNLISTED_REPAT_AUTH"))
        ' The repeat interval keeps a database null as null. The use type on the line with
        ' DBToIntZero goes through a different helper.
        cm.RepeatInterval = FBDBFunction.DBToNullInt(reader, "REPEAT_INTERVAL")
        cm.DoctorNotes = FBDBFunction.DBtoString(reader.Item("DOCTOR_NOTES"))
        cm.ReasonForPrescription = FBDBFunction.DBtoString(reader.Item("MIMS_REASON_FOR_PRESC"))
        cm.AuthRefNumber = FBDBFunction.DBtoString(reader.Item("AUTH_REF_NO"))
        cm.MaxQtyAuth = FBDBFunction.DBtoString(reader.Item("MAX_QTY_AUTH"))
        cm.UseType = FBDBFunction.DBToIntZero(reader, "SPECIFIC_USE_TYPE")
        cm.AMTMPP = FBDBFunction.DBtoString(reader.Item("AMT_MPP"))
        cm.AMTTPP = FBDBFunction.DBtoString(reader.Item("AMT_TPP"))
        cm.ControlledDrug = FBDBFunction.DBToBool(reader.Item("ISCONTROLLED"))
        cm.ActiveCompName = FBDBFunction.DBtoString(reader.Item("ACTIVE_COMP_NAME"))
        cm.PrintBrandName = FBDBFunction.DBToBool(reader.Item("PRINT_BRAND"))
        cm.UnusualDoseFlag = FBDBFunction.DBToBool(reader.Item("UNUSUAL_DOSE"))
        cm.PrintName = FBDBFunction.DBtoString(reader.Item("PRINT_NAME"))

        ' The flags are cleared only after every property has been assigned, so the object reads
        ' as unchanged.
        cm.clearNew()
        cm.clearDirty()
        cm.EndEdit()
    End Sub


    ''' <summary>
    ''' Fills in missing references in two phases. The first reads every candidate, drains the
    ''' reader and releases its handler. The second takes a new handler and runs one parameterized
    ''' update per collected row. Rows whose lookup throws or returns a blank reference are left out
    ''' of the list and never updated.
    ''' </summary>
    Public Sub UpdateAllEmptyRef()
        ' Only rows whose reference is null and whose three codes are all present are selected. A
        ' reference holding an empty string is not null and is skipped here, although
        ' populateCurrentMedication treats a blank reference as missing.
        Dim selCmd As String = "select MIMS_CURRENT_MEDICATION.MIMS_CUR_MED_ID, MIMS_CURRENT_MEDICATION.MIMS_PRODUCT_CODE, MIMS_CURRENT_MEDICATION.MIMS_FORMULATION_CODE, MIMS_CURRENT_MEDICATION.MIMS_PS_CODE " & _
                       " from MIMS_CURRENT_MEDICATION " & _
                       " where MIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REF is null" & _
                       " and MIMS_CURRENT_MEDICATION.MIMS_PRODUCT_CODE is not null" & _
                       " and MIMS_CURRENT_MEDICATION.MIMS_FORMULATION_CODE is not null" & _
                       " and  MIMS_CURRENT_MEDICATION.MIMS_PS_CODE is not null "
        Dim curMeds As New ArrayList
        Dim curMed As CurrentMedication
        Dim dbHdlr As IDBHandler
        Try
            dbHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As IDataReader = dbHdlr.executeQry(selCmd)
            Dim ref As String
            While dr.Read
                curMed = New CurrentMedication
                ' Raw column values are assigned here without helper conversion. The WHERE clause
                ' above keeps the three codes from being null; only the id column is left
                ' unchecked.
                curMed.CurrentMedicationID = dr.Item("MIMS_CUR_MED_ID")
                curMed.MIMSProductCode = dr.Item("MIMS_PRODUCT_CODE")
                curMed.MIMSFormulationCode = dr.Item("MIMS_FORMULATION_CODE")
                curMed.MIMSPackSizeCode = dr.Item("MIMS_PS_CODE")
                Try
                    ' Each row's lookup has its own Try, so one failing row does not stop the
                    ' scan. Trim turns a Nothing result into an empty string, and the row is then
                    ' skipped.
                    ref = pft.GetReferenceByCode(curMed.MIMSProductCode, curMed.MIMSFormulationCode, curMed.MIMSPackSizeCode)
                    If Trim(ref) <> "" Then
                        curMed.Reference = ref
                        curMeds.Add(curMed)
                    End If
                Catch ex As Exception
                End Try
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class CurrentMedicationDBLayer: Method: UpdateAllEmptyRef; Command: " + selCmd + vbNewLine + System.Environment.StackTrace)
            Throw ex
        End Try

        Try
            ' A second handler is taken for the writes, because the first one was already returned
            ' to the pool after reading.
            dbHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler


            For Each curMed In curMeds
                ' A new command with two parameters is built for each row. If an exception occurs,
                ' the loop stops at that row, later rows are not attempted, and the handler is
                ' released with True.
                Dim updCmd As FirebirdSql.Data.FirebirdClient.FbCommand = dbHdlr.getCommand()
                updCmd.CommandText = "update MIMS_CURRENT_MEDICATION set MIMS_CUR_MED_REF = @MIMS_CUR_MED_REF where MIMS_CUR_MED_ID = @MIMS_CUR_MED_ID"
                updCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_CUR_MED_REF", curMed.Reference))
                updCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@MIMS_CUR_MED_ID", curMed.CurrentMedicationID))
                dbHdlr.executeCmd(DirectCast(updCmd, System.Data.IDbCommand))
            Next

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class CurrentMedicationDBLayer: Method: UpdateAllEmptyRef; Command: " + selCmd + vbNewLine + System.Environment.StackTrace)
            Throw ex
        End Try

    End Sub

#Region " ISearchableObject "
    ''' <summary>
    ''' The key is the single integer column MIMS_CUR_MED_ID, with an empty header.
    ''' GetMandatoryFields starts from this list.
    ''' </summary>
    Private Function GetPkFields() As Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim pkFlds As New Fields
        Dim pkFld As SearchObject.Field

        pkFld = New SearchObject.Field
        pkFld.DBFieldName = "MIMS_CUR_MED_ID"
        pkFld.DefaultHeaderName = ""
        pkFld.FieldType = FieldType.IntType
        pkFld.TableName = Me.TableName
        pkFld.XmlName = "MIMS_CUR_MED_ID"
        pkFld.XmlTableName = Me.TableName
        pkFlds.Add(pkFld)
        Return pkFlds
    End Function

    ''' <summary>
    ''' Returns ten column fields in a fixed order, the deleted flag last, and then, when
    ''' getChildren is True, a parent link to PATIENT. Passing False leaves out the link and the
    ''' nested Patient descriptor it would create.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim flds As New Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_PRODUCT_NAME"
        fld.DefaultHeaderName = "Drug Name"
        fld.DisplayName = "Drug Name"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_PRODUCT_NAME"
        fld.XmlTableName = Me.TableName

        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_STRENGTH"
        fld.DefaultHeaderName = "Strength"
        fld.DisplayName = "Strength"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_STRENGTH"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_QTY"
        fld.DefaultHeaderName = "Qty"
        fld.DisplayName = "Qty"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_QTY"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_DOSAGE"
        fld.DefaultHeaderName = "Dosage"
        fld.DisplayName = "Dosage"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_DOSAGE"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_FREQUENCY"
        fld.DefaultHeaderName = "Frequency"
        fld.DisplayName = "Frequency"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_FREQUENCY"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_REPEATS"
        fld.DefaultHeaderName = "Repeats"
        fld.DisplayName = "Repeats"
        fld.FieldType = FieldType.IntType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_REPEATS"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_AUTHORITY_NO"
        fld.DefaultHeaderName = "Authority No"
        fld.DisplayName = "Authority No"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_AUTHORITY_NO"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_APPROVAL_NO"
        fld.DefaultHeaderName = "Approval No"
        fld.DisplayName = "Approval No"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_APPROVAL_NO"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_INSTRUCTIONS"
        fld.DefaultHeaderName = "Instruction"
        fld.DisplayName = "Instruction"
        fld.FieldType = FieldType.StringType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_INSTRUCTIONS"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_CUR_MED_IS_DELETED"
        fld.DefaultHeaderName = "Deleted"
        fld.DisplayName = "Deleted"
        fld.FieldType = FieldType.BooleanType
        fld.TableName = Me.TableName
        fld.XmlName = "MIMS_CUR_MED_IS_DELETED"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        ' The parent link has no column of its own. It joins MIMS_PATIENT_ID to patient_id, the
        ' two join arrays pairing up by position. Its nested descriptor is obtained from a new
        ' Patient through ISearchableObjectProvider.
        If getChildren Then
            fld = New SearchObject.Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Patient"
            fld.FieldType = FieldType.ParentType
            fld.SubItemType = SubItemType.Parent
            fld.TableName = "PATIENT"
            fld.RelationName = "PATIENT"
            fld.XmlName = "PATIENT"
            fld.XmlTableName = Me.TableName
            fld.MyJoinFields = New String() {"MIMS_PATIENT_ID"}
            fld.RelJoinFields = New String() {"patient_id"}
            fld.SearchableObject = DirectCast(New Patient(), SearchObject.ISearchableObjectProvider).getSearchableObject(New Patient().GetType)
            flds.Add(fld)
        End If

        Return flds
    End Function

    ''' <summary>
    ''' Selectable fields are exactly the searchable ones, including the optional patient link.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)

    End Function

    ''' <summary>
    ''' Report data is produced by a new DataSetCreator on each call, and no state is kept on this
    ''' object.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As Report) As DataSet Implements ISearchableObject.GetDataSet
        Dim objDataSet As New DataSetCreator
        GetDataSet = objDataSet.GetDataSet(rpt)
    End Function

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Current Medication"
        End Get
    End Property

    ''' <summary>
    ''' The search framework receives this literal, which matches TABLE_NAME but is a separate
    ''' string.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "MIMS_CURRENT_MEDICATION"
        End Get
    End Property

    ''' <summary>
    ''' Starts from the key field list and adds the patient id. The patient id's XmlName is
    ''' PATIENT_ID, while its database column is MIMS_PATIENT_ID.
    ''' </summary>
    Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim mFlds As SearchObject.Fields = getPkFields()
        Dim mFld As SearchObject.Field

        mFld = New SearchObject.Field
        mFld.DBFieldName = "MIMS_PATIENT_ID"
        mFld.DisplayName = ""
        mFld.FieldType = FieldType.IntType
        mFld.TableName = Me.TableName
        mFld.DefaultHeaderName = ""
        mFld.XmlName = "PATIENT_ID"
        mFld.TableName = Me.TableName
        mFld.XmlTableName = Me.TableName
        mFlds.Add(mFld)

        Return mFlds
    End Function


    ''' <summary>
    ''' The WHERE text is built by DataSetCreator, scoped to this object's table name.
    ''' </summary>
    Private Function GetWhereCond(ByVal rpt As Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim objDataSet As New DataSetCreator
        GetWhereCond = objDataSet.getWhereCond(rpt, Me.TableName)

    End Function

    ''' <summary>
    ''' Ties this descriptor to CurrentMedication, the type that save and the loaders work with.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(CurrentMedication)
        End Get
    End Property

#End Region
End Class
