' Maps Correspondence objects to and from the PATIENT_CORRESPONDENCE table in a Firebird database.
' Each method borrows a handler from DBPoolHandlerFactory, runs its SQL and hands the handler
' back, and every reader funnels rows through setCorrespondence. setCorrespondence clears the
' dirty and new flags, so save later writes only objects edited after loading. save chooses the
' insert procedure for new objects and the update procedure for dirty ones, and sends the text
' body as a binary @DATA parameter. UpdateOlDletters chains these steps: it loads rows, moves each
' body into DocumentStoreManager, and saves the row again.
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports FirebirdSql.Data.FirebirdClient

Imports System.IO.Path
Imports HWSCommon
Imports GPC.Application.Common.MModule

''' <summary>
''' All members are Shared and the class keeps no state between calls, so each call works only on
''' the objects and handlers passed to it or borrowed inside it.
''' </summary>
Public Class CorrespondenceDBLayer

    ''' <summary>
    ''' The name of the patient correspondence table
    ''' </summary>
    Public Const CORRESPONDENCE_TABLE_NAME As String = "PATIENT_CORRESPONDENCE"
    ''' <summary>
    ''' The insert procedure is run as "select * from", so it returns a row, and save reads its
    ''' first column as the new correspondence ID.
    ''' </summary>
    Public Const CORRESPONDENCE_INSERT_PROC As String = "PATIENT_CORRESPONDENCE_INSERT"
    ''' <summary>
    ''' The update procedure is run with "execute procedure", and nothing is read back from it.
    ''' </summary>
    Public Const CORRESPONDENCE_UPDATE_PROC As String = "PATIENT_CORRESPONDENCE_UPDATE"

    ''' <summary>
    ''' Returns the file name without directory or extension, so "C:\docs\12345.rtf" gives "12345".
    ''' If Path throws on a bad path, the result is Nothing. save writes this value into the
    ''' argument that follows DoctorID.
    ''' </summary>
    Public Shared Function GetFileNumber(ByVal filePath As String) As String
        Dim str As String = ""

        Try

            str = System.IO.Path.GetFileNameWithoutExtension(filePath)

        Catch ex As Exception
            Return Nothing
        End Try
        Return str
    End Function

    ''' <summary>
    ''' Appends " (Removed)" to the subject of every row that carries this document ID, so a second
    ''' call appends the text again. A Nothing docID is matched as an empty string. Any exception is
    ''' swallowed after the handler is returned with the True flag, so the caller never learns of a
    ''' failure.
    ''' </summary>
    Public Shared Sub PCEHRRemoved(ByVal docID As String)


        Dim dbHdler As IDBHandler
        Try
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler()

            Dim cmd As FbCommand = dbHdler.getCommand()
            cmd.Parameters.Clear()
            ' In Firebird, concatenating onto a NULL subject gives NULL, so rows with no subject
            ' stay NULL.
            cmd.CommandText = "Update PATIENT_CORRESPONDENCE set PATIENT_CORRESPONDENCE_SUBJECT = PATIENT_CORRESPONDENCE_SUBJECT || ' (Removed)' where PCEHR_DOC_ID = @PCEHR_DOC_ID"
            cmd.Parameters.Add("@PCEHR_DOC_ID", If(docID, ""))
            dbHdler.executeCmd(cmd)

            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler, True)
        End Try


    End Sub


    ''' <summary>
    ''' Writes corr through the insert procedure when IsNew is set and through the update procedure
    ''' when IsDirty is set. An object that is neither runs no SQL and still returns True. A caller
    ''' can pass iHdlr to share its own handler, for example inside a larger unit of work. save then
    ''' never frees that handler. On failure save traces and rethrows, so the only value it returns
    ''' is True.
    ''' </summary>
    Shared Function save(ByVal corr As Correspondence, _
                         Optional ByVal internal As Boolean = False, _
                         Optional ByVal iHdlr As IDBHandler = Nothing) As Boolean
        Dim sql As String = ""

        Dim fbCmd As FbCommand
        Dim asciiEncoding As New ASCIIEncoding
        Dim fpath As String = ""
        Dim dbHdler As IDBHandler

        Try

            ' Unless internal is True, the row is stamped with the logged-in staff member
            ' (MV_Staff.ID) and the stored StaffID is replaced.
            If Not internal Then
                corr.StaffID = MV_Staff.ID
            End If

            ' The bare file name is taken before the branch, because the insert and the update
            ' both send it.
            fpath = GetFileNumber(corr.FilePath)

            If corr.IsNew Then

                If Not iHdlr Is Nothing Then
                    dbHdler = iHdlr
                Else
                    dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler()
                End If

                ' The procedure arguments are positional, so this order must match the procedure's
                ' parameter list exactly. One added, dropped or reordered line shifts every later
                ' value into the wrong column.
                sql = "select * from "
                sql &= CORRESPONDENCE_INSERT_PROC
                sql &= "("

                sql &= DBFunction.IntToDB(corr.PatientID) & ","
                ' TrimMaxLength caps each text value at its length, here 50 for the type. A
                ' 60-character subject is cut to 50 characters rather than being rejected by the
                ' database.
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.CorrespondenceType, 50), False, True, True) & ","
                ' @DATA is the only bound parameter. Every other value is written into the SQL
                ' text as a literal formed by DBFunction.
                sql &= "@DATA,"
                sql &= DBFunction.IntToDB(corr.StaffID) & ","
                sql &= DBFunction.DateToDB(corr.CorrDate) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.CorrIsLetter, 1), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.Subject, 50), False, True, True) & ","
                sql &= DBFunction.StringToDB(corr.FilePath, False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.DocumentType, 40), False, True, True) & ","
                sql &= DBFunction.DateToDB(corr.DocumentDate) & ","
                sql &= DBFunction.StringToDB(corr.DocumentHash, False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientLastName, 40), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientFirstName, 40), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientMName, 30), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientTitle, 5), False, True, True) & ","
                sql &= DBFunction.DateToDB(corr.SeenDate) & ","
                sql &= DBFunction.TimeToDB(corr.SeenTime) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.SeenByStaffCode, 10), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.SeenByStaffKey, 10), False, True, True) & ","
                ' These two arguments are always sent as empty strings. They still hold their
                ' positions so the arguments after them line up.
                sql &= DBFunction.StringToDB("", False, True, True) & ","
                sql &= DBFunction.StringToDB("", False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.DocumentStatus, 1), False, True, True) & ","
                sql &= DBFunction.BoolToDB(corr.IsSent) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.DoctorCode, 10), False, True, True) & ","
                sql &= DBFunction.IntToDB(corr.DoctorID) & ","
                sql &= DBFunction.StringToDB(fpath, False, True, True) & ","
                sql &= DBFunction.StringToDB(corr.PCEHRDocID, False, True, True) & ","
                sql &= DBFunction.StringToDB(corr.PCEHRRepoID, False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PCEHRDocStatus, 1), False, True, True) & ","
                ' AppointmentID goes through FBDBFunction.IntNullToDB, so an appointment that is
                ' not set can reach the procedure as null rather than a number.
                sql &= FBDBFunction.IntNullToDB(corr.AppointmentID)


                sql &= ")"

                ' Parameters are cleared first because a shared iHdlr may hand back a command that
                ' still holds parameters from an earlier use.
                fbCmd = dbHdler.getCommand()

                fbCmd.Parameters.Clear()
                fbCmd.CommandType = CommandType.Text
                fbCmd.CommandText = sql

                ' A body that is blank or only whitespace is stored as a database null. Any other
                ' body is converted to ASCII bytes, so each non-ASCII character becomes "?".
                If Trim(corr.Data) = "" Then
                    fbCmd.Parameters.Add("@DATA", FbDbType.Binary).Value = Nothing
                Else
                    fbCmd.Parameters.Add("@DATA", FbDbType.Binary).Value = asciiEncoding.GetBytes(corr.Data)
                End If

                ' The first column of the first row is the new ID. Clearing dirty and new
                ' afterwards means a second save makes no call until the object is edited again.
                ' If no row comes back, the exception thrown here takes the catch path below and
                ' is rethrown.
                Dim sqlRdr As IDataReader = dbHdler.executeQry(fbCmd)
                If sqlRdr.Read() Then
                    corr.setId(sqlRdr(0))
                    corr.clearDirty()
                    corr.clearNew()
                Else
                    Throw New Exception("No Value In Reader")
                End If

            ElseIf corr.IsDirty Then

                ' The handler choice matches the insert branch: use the caller's handler if one
                ' was given, otherwise borrow one from the pool.
                If Not iHdlr Is Nothing Then
                    dbHdler = iHdlr
                Else
                    dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler()
                End If

                ' The update argument list differs from the insert list in two places. It begins
                ' with corr.ID, and it sends Active after Subject. Both must stay in step with the
                ' update procedure's parameters.
                sql = "execute procedure "
                sql &= CORRESPONDENCE_UPDATE_PROC
                sql &= "("

                sql &= DBFunction.IntToDB(corr.ID) & ","
                sql &= DBFunction.IntToDB(corr.PatientID) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.CorrespondenceType, 50), False, True, True) & ","
                sql &= "@DATA,"
                sql &= DBFunction.IntToDB(corr.StaffID) & ","
                sql &= DBFunction.DateToDB(corr.CorrDate) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.CorrIsLetter, 1), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.Subject, 50), False, True, True) & ","
                sql &= DBFunction.BoolToDB(corr.Active) & ","

                sql &= DBFunction.StringToDB(corr.FilePath, False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.DocumentType, 40), False, True, True) & ","
                sql &= DBFunction.DateToDB(corr.DocumentDate) & ","
                sql &= DBFunction.StringToDB(corr.DocumentHash, False, True, True) & ","

                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientLastName, 40), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientFirstName, 40), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientMName, 30), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PatientTitle, 5), False, True, True) & ","
                sql &= DBFunction.DateToDB(corr.SeenDate) & ","
                sql &= DBFunction.TimeToDB(corr.SeenTime) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.SeenByStaffCode, 10), False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.SeenByStaffKey, 10), False, True, True) & ","
                sql &= DBFunction.StringToDB("", False, True, True) & ","
                sql &= DBFunction.StringToDB("", False, True, True) & ","

                sql &= DBFunction.StringToDB(TrimMaxLength(corr.DocumentStatus, 1), False, True, True) & ","
                sql &= DBFunction.BoolToDB(corr.IsSent) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.DoctorCode, 10), False, True, True) & ","
                sql &= DBFunction.IntToDB(corr.DoctorID) & ","
                sql &= DBFunction.StringToDB(fpath, False, True, True) & ","
                sql &= DBFunction.StringToDB(corr.PCEHRDocID, False, True, True) & ","
                sql &= DBFunction.StringToDB(corr.PCEHRRepoID, False, True, True) & ","
                sql &= DBFunction.StringToDB(TrimMaxLength(corr.PCEHRDocStatus, 1), False, True, True) & ","
                sql &= FBDBFunction.IntNullToDB(corr.AppointmentID)

                sql &= ")"

                fbCmd = dbHdler.getCommand()

                fbCmd.Parameters.Clear()
                fbCmd.CommandType = CommandType.Text
                fbCmd.CommandText = sql

                If Trim(corr.Data) = "" Then
                    fbCmd.Parameters.Add("@DATA", FbDbType.Binary).Value = Nothing
                Else
                    fbCmd.Parameters.Add("@DATA", FbDbType.Binary).Value = asciiEncoding.GetBytes(corr.Data)
                End If

                ' executeCmd is used because this procedure returns nothing, and the object's
                ' dirty flag is left as it is.
                dbHdler.executeCmd(fbCmd)

            End If
            ' dbHdler is still Nothing when the object was neither new nor dirty, so this check
            ' stops a free call on a handler that was never borrowed. Only a handler this method
            ' borrowed itself goes back to the pool.
            If iHdlr Is Nothing AndAlso Not dbHdler Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
            End If


        Catch e As Exception
            ' On failure only a handler borrowed here is returned, with the True flag. A caller's
            ' iHdlr is left for the caller to handle. The error is then traced and rethrown.
            If iHdlr Is Nothing AndAlso Not dbHdler Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler, True)
            End If
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: Correspondence DB Layer Method: save" & _
                              " Error: " + e.Message + vbNewLine + e.StackTrace)
            Throw (e)
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Appends to corrs when one is passed in; corrs is not cleared first, so repeated calls gather
    ''' duplicates. donotloadmessage leaves out the MESSAGE and SMS types. incDownloads adds HL7
    ''' saved letters as extra items.
    ''' </summary>
    Shared Function getByPatientID(ByVal id As Integer, _
                                   Optional ByVal corrs As Correspondences = Nothing, _
                                   Optional ByVal donotloadmessage As Boolean = False, _
                                   Optional ByVal incDownloads As Boolean = True) As Correspondences
        If corrs Is Nothing Then
            corrs = New Correspondences
        End If

        Dim sql As String = "Select * from patient_correspondence where patient_id={0}"
        ' id is an Integer, so the formatted filter is always a plain number, for example "where
        ' patient_id=42".
        sql = String.Format(sql, id)

        If donotloadmessage Then
            sql &= " and PATIENT_CORRESPONDENCE_TYPE <> 'MESSAGE' and PATIENT_CORRESPONDENCE_TYPE <> 'SMS' "
        End If

        Dim dbHdler As IDBHandler
        Dim sqlRdr As IDataReader


        Try
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler
            sqlRdr = dbHdler.executeQry(sql)
            Do While sqlRdr.Read()
                setCorrespondence(corrs.AddNew(), sqlRdr)
            Loop

            If incDownloads Then
                Dim cld As HL7RequestDBObjectCollection = HL7MessageProcessDBLayer.getSavedLettersbyPatID(id, True)
                For Each t As HL7RequestDBObject In cld
                    ' Each HL7 record becomes an in-memory Correspondence built with the HL7
                    ' record's ID, type "REFERRAL", CorrIsLetter "4" and the source record kept in
                    ' PathResult. It is added with Add, not AddNew.
                    Dim c As New Correspondence(t.ID)
                    c.BeginEdit()
                    c.CorrespondenceType = "REFERRAL"
                    c.CorrDate = t.MessageDate
                    c.DocumentDate = t.MessageDate
                    c.DocumentType = t.UniversalSrvIDText
                    c.Subject = t.UniversalSrvIDText
                    c.CorrIsLetter = "4"
                    c.PathResult = t
                    c.EndEdit()
                    corrs.Add(c)
                Next
            End If

            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

        Catch ex As Exception
            ' If the query or the HL7 load fails, the handler is returned and the error traced and
            ' rethrown, so callers get no partial collection back.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, _
                              "CorrespondenceDBLayer Method getByPatientID " + ex.Message)
            Throw ex

        End Try
        Return corrs
    End Function

    ''' <summary>
    ''' Returns the rows for one doctor whose P_C_DOCUMENT_STATUS is '1' and whose
    ''' PATIENT_CORRESPOND_IS_LETTER is '2', each loaded through setCorrespondence.
    ''' </summary>
    Shared Function getDoctorsIntray(ByVal docid As Integer) As Correspondences
        Dim corrs As New Correspondences
        Dim sql As String = "Select * from patient_correspondence where doctor_id={0} and P_C_DOCUMENT_STATUS={1} and PATIENT_CORRESPOND_IS_LETTER='2'"
        ' The status value is passed already quoted, so {1} becomes '1' in the SQL text.
        sql = String.Format(sql, docid, "'1'")
        Dim dbHdler As IDBHandler
        Dim sqlRdr As IDataReader


        Try
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler
            sqlRdr = dbHdler.executeQry(sql)
            Do While sqlRdr.Read()
                setCorrespondence(corrs.AddNew(), sqlRdr)
            Loop

            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, _
                              "CorrespondenceDBLayer Method getAlldDocIntray " + ex.Message)
            Throw ex

        End Try
        Return corrs
    End Function

    ''' <summary>
    ''' Moves one saved correspondence row to another patient. Nothing happens when either argument
    ''' is Nothing or when corr.ID is zero or less.
    ''' </summary>
    Shared Sub changePatient(ByVal corr As Correspondence, ByVal patient As Patient)
        Dim sql As String = "update patient_correspondence set PATIENT_ID = {0} where PATIENT_CORRESPONDENCE_ID={1}"
        If corr Is Nothing OrElse patient Is Nothing Then
            Exit Sub
        End If
        sql = String.Format(sql, patient.ID, corr.ID)
        Dim dbHdler As IDBHandler
        If corr.ID > 0 Then
            Try
                dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler
                dbHdler.executeCmd(sql)
                ' The in-memory PatientID changes only after the update has run without error, so
                ' a failure leaves the object on its old patient.
                corr.PatientID = patient.ID

                DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler, True)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, _
                                  "CorrespondenceDBLayer Method changePatient " + ex.Message)
                Throw ex

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Uses the same status '1' and PATIENT_CORRESPOND_IS_LETTER '2' filter as getDoctorsIntray but
    ''' for all doctors. Like getByPatientID, it appends to any collection passed in.
    ''' </summary>
    Shared Function getAllReceptionistIntray(Optional ByVal corrs As Correspondences = Nothing) As Correspondences
        If corrs Is Nothing Then
            corrs = New Correspondences
        End If

        Dim sql As String = "Select * from patient_correspondence where P_C_DOCUMENT_STATUS={0} and PATIENT_CORRESPOND_IS_LETTER='2'"
        sql = String.Format(sql, "'1'")

        Dim dbHdler As IDBHandler
        Dim sqlRdr As IDataReader


        Try
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler
            sqlRdr = dbHdler.executeQry(sql)
            Do While sqlRdr.Read()
                setCorrespondence(corrs.AddNew(), sqlRdr)
            Loop

            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, _
                              "CorrespondenceDBLayer Method getAlldDocIntray " + ex.Message)
            Throw ex

        End Try
        Return corrs
    End Function

    ''' <summary>
    ''' Runs the PATCOR_DEL procedure as a select with the ID and the isintray flag, and turns its
    ''' first returned column into the result. If the procedure returns no row, the result stays
    ''' False.
    ''' </summary>
    Shared Function delete(ByVal corr As Correspondence, ByVal isintray As Boolean) As Boolean
        Dim sql As String = "select * from PATCOR_DEL({0}, {1})"
        sql = String.Format(sql, corr.ID, DBFunction.BoolToDB(isintray))
        Dim dbHdler As IDBHandler
        Dim sqlRdr As IDataReader
        Dim res As Boolean = False
        Try
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler
            sqlRdr = dbHdler.executeQry(sql)
            If sqlRdr.Read Then
                ' The first column is read as text, converted to Integer and passed through
                ' DBFunction.IntToDB. A value above zero, for example 1, gives False, and 0 gives
                ' True.
                If DBFunction.IntToDB(CType(sqlRdr(0).ToString, Integer)) > 0 Then
                    res = False
                Else
                    res = True
                End If
            End If

            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler, True)
            Throw ex
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Moves a row from PATIENT_CORRESPOND_IS_LETTER '3' to '1'. The where clause leaves rows
    ''' holding any other value untouched, yet the in-memory object is set to "1" whether or not a
    ''' row matched.
    ''' </summary>
    Public Shared Sub FinalizeDocument(ByVal corr As Correspondence)
        Dim dbHdler As IDBHandler = Nothing
        Try
            Dim strSQl As String = "update PATIENT_CORRESPONDENCE set PATIENT_CORRESPOND_IS_LETTER = '1'" & _
                                    " where PATIENT_CORRESPONDENCE_ID = @PATIENT_CORRESPONDENCE_ID" & _
                                    " and PATIENT_CORRESPOND_IS_LETTER = '3'"
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim cmd As FbCommand = dbHdler.getCommand()
            cmd.Parameters.Add("PATIENT_CORRESPONDENCE_ID", corr.ID)
            cmd.CommandText = strSQl
            dbHdler.executeCmd(cmd)
            corr.BeginEdit()
            corr.CorrIsLetter = "1"
            corr.EndEdit()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler, True)
            ' A bare Throw keeps the original stack trace after the handler is returned with the
            ' True flag.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Copies one reader row into corr by column name, so the query must select every column named
    ''' here. IDataReader throws on an unknown column name. Flags are cleared inside the
    ''' BeginEdit/EndEdit pair, so a loaded object counts as saved and save skips it until it is
    ''' edited.
    ''' </summary>
    Shared Private Sub setCorrespondence(ByVal corr As Correspondence, ByVal reader As IDataReader)
        corr.BeginEdit()
        corr.setId(DBFunction.DBToInt(reader, "PATIENT_CORRESPONDENCE_ID"))
        corr.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID")
        ' PATIENT_ID is read twice. SetDBPatientID keeps the value as loaded, next to the
        ' PatientID property that changePatient and the callers may change.
        corr.SetDBPatientID(DBFunction.DBToInt(reader, "PATIENT_ID"))
        corr.CorrespondenceType = DBFunction.DBtoString(reader("PATIENT_CORRESPONDENCE_TYPE"))
        ' The blob comes back as text through DBtoString, which is the form in which save writes
        ' it out as ASCII bytes.
        corr.Data = DBFunction.DBtoString(reader("PATIENT_CORRESPONDENCE_BLOB"))
        corr.StaffID = DBFunction.DBToInt(reader, "STAFF_ID")
        corr.CorrDate = DBFunction.DBToDate(reader("PATIENT_CORRESPONDENCE_DATE"))
        corr.CorrIsLetter = DBFunction.DBtoString(reader("PATIENT_CORRESPOND_IS_LETTER"))
        corr.SavedByCode = DBFunction.DBtoString(reader("P_C_SAVED_BY_CODE"))
        corr.Subject = DBFunction.DBtoString(reader("PATIENT_CORRESPONDENCE_SUBJECT"))
        corr.Active = DBFunction.DBToBool(reader("P_C_IS_ACTIVE"))
        corr.FilePath = DBFunction.DBtoString(reader("P_C_FILE_NAME"))

        corr.DocumentType = DBFunction.DBtoString(reader("P_C_DOCUMENT_TYPE"))
        corr.DocumentDate = DBFunction.DBToDate(reader("P_C_DOCUMENT_DATE"))
        corr.DocumentHash = DBFunction.DBtoString(reader("P_C_DOCUMENT_HASH"))
        corr.PatientLastName = DBFunction.DBtoString(reader("PATIENT_LNAME"))
        corr.PatientFirstName = DBFunction.DBtoString(reader("PATIENT_FNAME"))
        corr.PatientMName = DBFunction.DBtoString(reader("PATIENT_MI"))
        corr.PatientTitle = DBFunction.DBtoString(reader("PATIENT_TITLE"))

        corr.SeenDate = DBFunction.DBToDate(reader("P_C_DOCUMENT_SEEN_DATE"))
        corr.SeenTime = DBFunction.DBToTime(reader("P_C_DOCUMENT_SEEN_TIME"))
        corr.SeenByStaffCode = DBFunction.DBtoString(reader("P_C_DOCUMENT_SEEN_BY_CODE"))
        corr.SeenByStaffKey = DBFunction.DBtoString(reader("P_C_DOCUMENT_SEEN_BY_KEY"))

        corr.DocumentStatus = DBFunction.DBtoString(reader("P_C_DOCUMENT_STATUS"))
        corr.IsSent = DBFunction.DBToBool(reader("PAT_COR_IN"))

        corr.DoctorID = DBFunction.DBToInt(reader, "DOCTOR_ID")
        corr.DoctorCode = DBFunction.DBtoString(reader("DOCTOR_CODE"))

        corr.DT_DR_NAME = DBFunction.DBtoString(reader("DT_DR_NAME"))
        corr.DT_Settings = DBFunction.DBtoString(reader("DT_SETTINGS"))
        corr.DT_Spec = DBFunction.DBtoString(reader("DT_SPEC"))

        corr.PCEHRDocID = DBFunction.DBtoString(reader("PCEHR_DOC_ID"))
        corr.PCEHRRepoID = DBFunction.DBtoString(reader("PCEHR_REPO_ID"))
        corr.PCEHRDocStatus = DBFunction.DBtoString(reader("PCEHR_STATUS"))

        ' FBDBFunction.DBToNullInt keeps a null APPOINTMENT_ID as "no value" instead of a number.
        ' save sends it back with IntNullToDB.
        corr.AppointmentID = FBDBFunction.DBToNullInt(reader, "APPOINTMENT_ID")
        corr.EmailMessageCtrlID = DBFunction.DBtoString(reader("EMAIL_MESSGAE_CTRL_ID"))
        corr.EmailSentTo = DBFunction.DBtoString(reader("EMAIL_SENT_TO"))
        corr.EmailStatus = DBFunction.DBtoString(reader("EMAIL_STATUS"))
        corr.clearDirty()
        corr.clearNew()
        corr.EndEdit()
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row has this ID. It also returns Nothing when the query throws,
    ''' because the error is only traced and not rethrown.
    ''' </summary>
    Shared Function getByID(ByVal id As Integer) As Correspondence
        Dim corr As Correspondence
        Dim sql As String = "Select * from patient_correspondence where PATIENT_CORRESPONDENCE_ID={0}"
        sql = String.Format(sql, id)
        Dim dbHdler As IDBHandler
        Dim sqlRdr As IDataReader
        Try
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler
            sqlRdr = dbHdler.executeQry(sql)
            If sqlRdr.Read Then
                corr = New Correspondence
                setCorrespondence(corr, sqlRdr)
            End If

            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, _
                              "CorrespondenceDBLayer Method getByPatientID " + ex.Message)

        End Try
        Return corr
    End Function

    ''' <summary>
    ''' Builds a fixed list of five types on each call. The first entry is a single space, and the
    ''' others are Imaging, ECG, Specialist and Reports.
    ''' </summary>
    Public Shared Function getCorrespondenceTypes() As IList
        Dim types As New ArrayList

        Dim aType As New CorrespondenceType
        aType.Type = " "
        types.Add(aType)
        aType = New CorrespondenceType
        aType.Type = "Imaging"
        types.Add(aType)
        aType = New CorrespondenceType
        aType.Type = "ECG"
        types.Add(aType)

        aType = New CorrespondenceType
        aType.Type = "Specialist"
        types.Add(aType)

        aType = New CorrespondenceType
        aType.Type = "Reports"
        types.Add(aType)
        Return types
    End Function

    ''' <summary>
    ''' This only updates old letters. Which has data value and is letter stage 1.
    ''' This was developed to save space in the database
    ''' </summary>
    Public Shared Sub UpdateOlDletters()
        Dim fpath As String
        Dim corr As Correspondence
        Dim corrs As New Correspondences
        Dim rdr As IDataReader
        Dim strSQl As String
        Dim dbHdler As IDBHandler = Nothing


        Try
            ' Every matching row is read into memory, and the handler is freed before the loop.
            ' This is needed because each save inside the loop borrows its own pooled handler.
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler()

            strSQl = "select * from patient_correspondence where PATIENT_CORRESPOND_IS_LETTER='1' and PATIENT_CORRESPONDENCE_BLOB is not null"

            rdr = dbHdler.executeQry(strSQl)
            Do While rdr.Read
                setCorrespondence(corrs.AddNew(), rdr)
                ' DoEvents keeps the Windows Forms message loop running while a possibly long list
                ' of rows is read and processed.
                Application.DoEvents()
            Loop
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)

            For Each corr In corrs
                Application.DoEvents()
                If Trim(corr.Data) <> "" Then
                    ' The document store files by patient number, so rows whose patient number
                    ' lookup gives zero or less are skipped and keep their blob.
                    corr.PatientNumber = PatientDBLayer.getPatientNumber(corr.PatientID)
                    If corr.PatientNumber > 0 Then
                        Dim ms As New MemoryStream
                        ' The body is written as ASCII into a MemoryStream and rewound to position
                        ' 0, so storeDocument reads it from the start. Without the Seek the stream
                        ' would be at its end.
                        Dim buffer As Byte() = System.Text.Encoding.ASCII.GetBytes(corr.Data)
                        ms.Write(buffer, 0, buffer.Length)
                        ms.Seek(0, SeekOrigin.Begin)
                        ' The body is stored with an "rtf" extension, and the path returned
                        ' becomes FilePath in place of the inline Data.
                        fpath = DocumentStoreManager.storeDocument(ms, corr.PatientNumber, "rtf")
                        If Trim(fpath) <> "" Then
                            corr.FilePath = fpath
                            corr.Data = ""
                        End If
                        ' save is called with internal True, so each migrated row keeps its
                        ' original staff ID. If the store returns a blank path, Data is
                        ' kept.
                        save(corr, True)
                    End If
                End If
            Next
            ' When every row has been processed, a fresh handler clears SS_TEMP_CLIENT_VAL in
            ' SYSTEM_SETTINGS. If an exception leaves the loop early, this step is not reached.
            dbHdler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            strSQl = "UPDATE SYSTEM_SETTINGS SET SS_TEMP_CLIENT_VAL = ''"
            dbHdler.executeCmd(strSQl)
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdler)
            Throw (ex)

        End Try

    End Sub


End Class
