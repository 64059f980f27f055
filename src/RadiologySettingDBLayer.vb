' Loads and saves one RadiologySetting row, which holds print-layout integers and one printed
' flag. GetByID builds a select on the ID column and passes it to getSingle. getSingle borrows a
' pooled handler, reads the first row and fills either a new object or the caller's object through
' populateObject, then returns the handler. Save writes every field back through a stored
' procedure whose arguments are positional, then clears the object's dirty and new flags. The
' column names read in populateObject and the argument order in Save must both match the table and
' the procedure.
Imports System
Imports HWSCommon
Public Class RadiologySettingDBLayer
   Const TABLE_NAME As String = "RD_RADIOLOGY_PRINT"
   Const UPD_PROC As String = "RD_RADIOLOGY_PRINT_SAVE"
   Const ID_FIELD As String = "RD_RADIOLOGY_ID"

   ''' <summary>
   ''' Copies each column into the item between BeginEdit and EndEdit, and every column except the
   ''' printed flag goes through DBToInt. Clearing dirty and new at the end marks the freshly loaded
   ''' object as matching the stored row, so a later Save with no edits exits at its dirty check.
   ''' </summary>
   Private Shared Sub populateObject(ByVal item As RadiologySetting, ByVal reader As IDataReader)
      item.BeginEdit()
      item.RadiologyID = DBFunction.DBToInt(reader, ID_FIELD)
      item.PatientName = DBFunction.DBToInt(reader, "RD_RP_PATEINT_NAME")
      item.PatientAddress = DBFunction.DBToInt(reader, "RD_RP_PATIENT_ADDR")
      item.PatientDOB = DBFunction.DBToInt(reader, "RD_RP_PATIENT_DOB")
      item.PatientSex = DBFunction.DBToInt(reader, "RD_RP_PATIENT_SEX")
      item.PatientMedicare = DBFunction.DBToInt(reader, "RD_RP_PATIENT_MEDICARE")
      item.DatePrinted = DBFunction.DBToInt(reader, "RD_RP_DATEPRINTED")
      item.DoctorName = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_NAME")
      item.DoctorAddress = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_ADDR")
      item.DoctorProvider = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_PROVIDER")
      item.DoctorPhone = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_PHONE")
      item.CopyTo = DBFunction.DBToInt(reader, "RD_RP_COPY")
      item.Requests = DBFunction.DBToInt(reader, "RD_RP_REQUESTS")
      item.Notes = DBFunction.DBToInt(reader, "RD_RP_NOTES")
      item.RequestLines = DBFunction.DBToInt(reader, "RD_RP_REQUESTS_LINES")
      item.NotesLines = DBFunction.DBToInt(reader, "RD_RP_NOTES_LINES")
      ' Unlike the other columns, the printed flag is read from the reader's item as a string and
      ' converted with DBToBool, rather than by passing the reader and the column name.
      item.IsPrinted = DBFunction.DBToBool(reader.Item("RD_RP_IS_PRINTED").ToString)
      item.PatientNameLeft = DBFunction.DBToInt(reader, "RD_RP_PATEINT_NAME_LEFT")
      item.PatientAddressLeft = DBFunction.DBToInt(reader, "RD_RP_PATIENT_ADDR_LEFT")
      item.PatientDOBLeft = DBFunction.DBToInt(reader, "RD_RP_PATIENT_DOB_LEFT")
      item.PatientSexLeft = DBFunction.DBToInt(reader, "RD_RP_PATIENT_SEX_LEFT")
      item.PatientMedicareLeft = DBFunction.DBToInt(reader, "RD_RP_PATIENT_MEDICARE_LEFT")
      item.DatePrintedLeft = DBFunction.DBToInt(reader, "RD_RP_DATEPRINTED_LEFT")
      item.DoctorNameLeft = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_NAME_LEFT")
      item.DoctorAddressLeft = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_ADDR_LEFT")
      item.DoctorProviderLeft = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_PROVIDER_LEFT")
      item.DoctorPhoneLeft = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_PHONE_LEFT")
      item.CopyToLeft = DBFunction.DBToInt(reader, "RD_RP_COPY_LEFT")
      item.RequestLeft = DBFunction.DBToInt(reader, "RD_RP_REQUESTS_LEFT")
      item.NotesLeft = DBFunction.DBToInt(reader, "RD_RP_NOTES_LEFT")
      item.PatientPhone = DBFunction.DBToInt(reader, "RD_RP_PATIENT_PHONE")
      item.PatientPhoneLeft = DBFunction.DBToInt(reader, "RD_RP_PATIENT_PHONE_LEFT")
      item.PatientAddressLines = DBFunction.DBToInt(reader, "RD_RP_PATIENT_ADDRESS_LINES")
      item.DoctorAddressLines = DBFunction.DBToInt(reader, "RD_RP_DOCTOR_ADDRESS_LINES")
      item.CopyWidth = DBFunction.DBToInt(reader, "RD_RP_COPY_WIDTH")
      item.clearDirty()
      item.clearNew()
      item.EndEdit()
   End Sub

   ''' <summary>
   ''' Only the first row is read. If the query returns no row, the result is never assigned and the
   ''' function returns Nothing. When a row exists and i is supplied, i itself is filled and
   ''' returned, so the caller's existing object is refreshed in place.
   ''' </summary>
   Private Shared Function getSingle(ByVal str As String, Optional ByVal i As RadiologySetting = Nothing) As RadiologySetting
      Dim pool As IDBHandler

      Try
         pool = DBPoolHandlerFactory.GetInstance.getNewHandler
         Dim dataReader As IDataReader = pool.executeQry(str)
         If dataReader.Read Then
            If i Is Nothing Then
               getSingle = New RadiologySetting
            Else
               getSingle = i
            End If
            populateObject(getSingle, dataReader)
         End If

      Catch oExcept As Exception
         ' The error is logged and rethrown, and the Finally block still returns the handler to
         ' the pool.
         Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader RadiologySetting method getSingle:" & oExcept.Message)
         Throw oExcept
      Finally
         ' This runs after a loaded row, after no row and after a failure.
         DBPoolHandlerFactory.GetInstance.freeDBHandler(pool)
      End Try
   End Function

   Public Shared Function GetByID(ByVal id As Integer, Optional ByVal item As RadiologySetting = Nothing) As RadiologySetting
      ' The id is concatenated as a number. For example, id 5 gives "select * from
      ' RD_RADIOLOGY_PRINT where RD_RADIOLOGY_ID = 5".
      Return getSingle("select * from " & TABLE_NAME & " where " & ID_FIELD & " = " & id, item)
   End Function

   Public Shared Sub Save(ByVal item As RadiologySetting)
      Dim sSQL As String

      ' A new object that holds nothing, or any object without unsaved changes, returns here, so
      ' no command reaches the database in either case.
      If item.IsEmpty AndAlso item.IsNew Then Exit Sub
      If Not item.IsDirty Then Exit Sub
      sSQL = "execute procedure " & UPD_PROC & "("
      ' The first argument is RadiologyID, appended directly without IntToDB, unlike every value
      ' after it.
      sSQL &= item.RadiologyID & ","
      sSQL &= DBFunction.IntToDB(item.PatientName) & ","
      sSQL &= DBFunction.IntToDB(item.PatientAddress) & ","
      sSQL &= DBFunction.IntToDB(item.PatientDOB) & ","
      sSQL &= DBFunction.IntToDB(item.PatientSex) & ","
      sSQL &= DBFunction.IntToDB(item.PatientMedicare) & ","
      sSQL &= DBFunction.IntToDB(item.DatePrinted) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorName) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorAddress) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorProvider) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorPhone) & ","
      sSQL &= DBFunction.IntToDB(item.CopyTo) & ","
      sSQL &= DBFunction.IntToDB(item.Requests) & ","
      sSQL &= DBFunction.IntToDB(item.Notes) & ","
      sSQL &= DBFunction.IntToDB(item.RequestLines) & ","
      sSQL &= DBFunction.IntToDB(item.NotesLines) & ","
      ' IsPrinted is the seventeenth argument and the only one passed through BoolToDB.
      sSQL &= DBFunction.BoolToDB(item.IsPrinted) & ","
      sSQL &= DBFunction.IntToDB(item.PatientNameLeft) & ","
      sSQL &= DBFunction.IntToDB(item.PatientAddressLeft) & ","
      sSQL &= DBFunction.IntToDB(item.PatientDOBLeft) & ","
      sSQL &= DBFunction.IntToDB(item.PatientSexLeft) & ","
      sSQL &= DBFunction.IntToDB(item.PatientMedicareLeft) & ","
      sSQL &= DBFunction.IntToDB(item.DatePrintedLeft) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorNameLeft) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorAddressLeft) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorProviderLeft) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorPhoneLeft) & ","
      sSQL &= DBFunction.IntToDB(item.CopyToLeft) & ","
      sSQL &= DBFunction.IntToDB(item.RequestLeft) & ","
      sSQL &= DBFunction.IntToDB(item.NotesLeft) & ","
      sSQL &= DBFunction.IntToDB(item.PatientPhone) & ","
      sSQL &= DBFunction.IntToDB(item.PatientPhoneLeft) & ","
      sSQL &= DBFunction.IntToDB(item.PatientAddressLines) & ","
      sSQL &= DBFunction.IntToDB(item.DoctorAddressLines) & ","
      sSQL &= DBFunction.IntToDB(item.CopyWidth) & ","
      ' Each value is followed by a comma, so the comma after the last value is trimmed before the
      ' closing bracket. For example, "...,5," becomes "...,5" and then "...,5)".
      sSQL = sSQL.TrimEnd(","c)
      sSQL &= ")"
      Dim pool As IDBHandler
      Try
         pool = DBPoolHandlerFactory.GetInstance.getNewHandler
         pool.executeCmd(sSQL)

         ' The flags are cleared only after executeCmd returns, so a failed save leaves the object
         ' dirty and a retry will send the command again.
         item.clearDirty()
         item.clearNew()
         DBPoolHandlerFactory.GetInstance.freeDBHandler(pool)
      Catch oExcept As Exception
         ' On failure the handler is freed with True as a second argument, while the success path
         ' frees it with one argument.
         DBPoolHandlerFactory.GetInstance.freeDBHandler(pool, True)
         Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving RadiologySetting method save:" & oExcept.Message)
         Throw oExcept
      End Try
   End Sub
End Class
