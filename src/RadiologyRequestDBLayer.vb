' Maps radiology requests between RadiologyRequest objects and the RD_REQUEST table and its
' related tables, and describes that table to the search framework. Save inserts a new request
' through a selectable stored routine, reads back the generated ID, then writes request items,
' observation items and copy recipients through the same pooled handler. The read methods build
' SQL, borrow a handler from DBPoolHandlerFactory, turn each row into a RadiologyRequest through
' PopulateObject, and return the handler to the pool. Two string helpers flatten issued items and
' observations into semicolon-separated text. The ISearchableObject members list the columns, keys
' and joins that the search and report code works from.
Imports System.Resources
Imports System.Data
Imports hwscommon
Imports SearchObject

''' <summary>
''' This class takes care of the database communication for radiology objects.
''' </summary>
''' <remarks></remarks>


Public Class RadiologyRequestDBLayer
    Implements ISearchableObject

#Region "Public methods"

    ''' <summary>
    ''' Used to save Radiology Request
    ''' </summary>
    ''' <param name="rdreq"></param>
    ''' <param name="addrs"></param>
    ''' <remarks></remarks>
    Public Shared Sub Save(ByVal rdreq As RadiologyRequest, _
           ByVal addrs As AddBooks)
        Dim qry As String
        Dim hdlr As IDBHandler
        Dim cpy As RequestCopy
        Dim rdr As IDataReader
        Dim cpys As RequestCopies
        ' Only requests still flagged as new are written. For any other request the whole body is
        ' skipped and nothing reaches the database.
        If rdreq.IsNew Then
            ' The insert routine takes positional arguments, so the values appended below must
            ' follow its parameter list exactly. Each value is formatted into the SQL text by a
            ' DBFunction helper, and adding a field means adding it at the matching position.
            qry = "select * from RD_REQUEST_INSERT("
            qry = qry & DBFunction.IntToDB(rdreq.PatientID) & ","
            qry = qry & DBFunction.StringToDB(rdreq.PatientTitle) & ","
            qry = qry & DBFunction.StringToDB(rdreq.PatientLName) & ","
            qry = qry & DBFunction.StringToDB(rdreq.PatientFName) & ","
            qry = qry & DBFunction.StringToDB(rdreq.PatientMName) & ","
            qry = qry & DBFunction.StringToDB(rdreq.Notes) & ","
            qry = qry & DBFunction.StringToDB(rdreq.DocCode) & ","
            qry = qry & DBFunction.StringToDB(rdreq.DocTitle) & ","
            qry = qry & DBFunction.StringToDB(rdreq.DocLName) & ","
            qry = qry & DBFunction.StringToDB(rdreq.DocFName) & ","
            qry = qry & DBFunction.StringToDB(rdreq.DocMName) & ","
            qry = qry & DBFunction.IntToDB(rdreq.RadiologyID) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyCode) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyName) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyAddress1) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyAddress2) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologySuburb) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyState) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyPCode) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyCountry) & ","
            qry = qry & DBFunction.StringToDB(rdreq.RadiologyPhone) & ","
            qry = qry & DBFunction.StringToDB(rdreq.PatientMedicare) & ","
            qry = qry & DBFunction.StringToDB(rdreq.PatientMedicareExt) & ","
            qry = qry & DBFunction.BoolToDB(rdreq.IsUrgent) & ","
            qry = qry & DBFunction.IntToDB(rdreq.DocID) & ","
            ' This last argument gets StringToDB with an extra True flag, unlike every other
            ' string here. It has no trailing comma because the closing parenthesis follows it.
            qry = qry & DBFunction.StringToDB(rdreq.TextRequest, True)
            qry = qry & ")"
            Try
                ' One handler is taken from the pool for the whole save. The header insert, child
                ' items, observation items and copy rows all run through it, and it is released
                ' once at the end.
                hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
                rdr = hdlr.executeQry(qry)
                ' The routine's first result column is taken as the new request's ID. It is
                ' written back onto rdreq before any child is saved, so the later steps can use
                ' it. If no row comes back, the ID keeps its previous value.
                If rdr.Read Then
                    rdreq.ID = rdr.Item(0)

                End If

                ' Request items are optional, and a Nothing collection skips this loop. Each item
                ' is saved through the shared handler rather than through a handler of its own.
                If Not rdreq.ReqItems Is Nothing Then
                    For Each rci As RDReqItem In rdreq.ReqItems
                        RDReqItemDBLayer.Save(rci, hdlr)
                    Next
                End If
                ' Observation items are saved the same way, after the request items, each through
                ' the shared handler.
                For Each rci As RDReqObsItem In rdreq.ReqObsItems
                    RDReqObsItemDBLayer.Save(rci, hdlr)
                Next
                ' A fresh RequestCopies collection is built next to the database rows. After the
                ' loop it holds exactly one RequestCopy per entry in addrs, each carrying the new
                ' request ID, the entry's ID and its display name. An empty addrs gives an empty
                ' collection and no copy rows.
                cpys = New RequestCopies
                For Each abk As AddBook In addrs
                    insertAddrCopy(rdreq.ID, abk.ID, abk.DisplayName, hdlr)
                    cpy = New RequestCopy
                    cpy.AddBookID = abk.ID
                    cpy.RequestID = rdreq.ID
                    cpy.DisplayName = abk.DisplayName
                    cpys.Add(cpy)
                Next
                ' This replaces any copies the request held before rather than merging with them.
                rdreq.Copies = cpys

                ' Reached only when every insert above has succeeded.
                DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Catch ex As Exception
                ' On any failure the handler goes back to the pool with the extra True argument,
                ' and the exception is then rethrown to the caller.
                DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
                Throw ex
            End Try

        End If
    End Sub


    ''' <summary>
    ''' Function gets all the radiology requets that
    ''' belong a patient
    ''' </summary>
    ''' <param name="id">patient id</param>
    ''' <param name="items">the RadiologyRequests object to populate</param>
    ''' <returns>radiology request objects</returns>
    ''' <remarks></remarks>
    Public Shared Function GetByPatientID(ByVal id As Int32, Optional ByVal items As RadiologyRequests = Nothing) As RadiologyRequests
        ' The patient ID is an Int32 concatenated straight into the SQL text. Rows are read
        ' through GetCollection, so a supplied items collection gets the matches appended and is
        ' returned itself. Otherwise a new collection is returned, which is empty if the patient
        ' has no requests.
        Dim sql As String = "select * from RD_REQUEST where PATIENT_ID=" & id
        Return GetCollection(sql, items)
    End Function

    ''' <summary>
    ''' Function gets a radilogy request based on provided ID
    ''' </summary>
    ''' <param name="id">Radilogy Request id</param>
    ''' <returns>Radiology Request Object</returns>
    ''' <remarks></remarks>
    Public Shared Function GetByID(ByVal id As Int32) As RadiologyRequest
        ' Returns Nothing when no request has that ID. It also returns Nothing when the query
        ' fails, because GetSingleRow traces the error and does not rethrow it.
        Dim sql As String = "select * from RD_REQUEST where RD_REQUEST_ID=" & id
        Return GetSingleRow(sql)
    End Function

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Reads only the first row of the result and ignores any further rows. obj stays Nothing
    ''' unless a row was read, so callers must check for Nothing. Errors go to the trace switch and
    ''' are not rethrown, and the Finally block frees the handler on every path.
    ''' </summary>
    Private Shared Function GetSingleRow(ByVal sql As String) As RadiologyRequest
        Dim hdlr As IDBHandler
        Dim rdr As IDataReader
        Dim obj As RadiologyRequest

        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
            rdr = hdlr.executeQry(sql)

            If rdr.Read Then
                obj = New RadiologyRequest
                PopulateObject(rdr, obj)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "RadiologyRequestDBLayer GetSingleRow  :" & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return obj
    End Function

    ''' <summary>
    ''' Rows are appended to the given collection, and its existing entries are kept. If the
    ''' query fails, the error is traced and rethrown.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, ByVal items As RadiologyRequests) As RadiologyRequests
        Dim hdlr As IDBHandler
        Dim rdr As IDataReader
        Dim obj As RadiologyRequest
        Dim col As RadiologyRequests

        ' Example: a supplied collection that already holds two requests, plus a query that
        ' returns three rows, gives back that same collection with five entries.
        If items Is Nothing Then
            col = New RadiologyRequests()
        Else
            col = items
        End If

        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
            rdr = hdlr.executeQry(sql)

            ' Each row gets its own new RadiologyRequest. Reusing one instance would add the same
            ' object to the collection again and again.
            While rdr.Read
                obj = New RadiologyRequest
                PopulateObject(rdr, obj)
                col.Add(obj)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "RadiologyRequestDBLayer GetCollection  :" & ex.Message)
            ' A plain Throw keeps the original exception and its stack. The Finally block still
            ' returns the handler to the pool before the exception leaves the method.
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Copies one reader row into obj. Integer IDs are read by column name through DBToInt with a
    ''' False flag. The other columns use the reader's bang syntax, which looks a column up by name,
    ''' so renaming a column in RD_REQUEST means changing the matching literal here. All assignments
    ''' run between BeginEdit and EndEdit.
    ''' </summary>
    Private Shared Sub PopulateObject(ByVal reader As IDataReader, ByVal obj As RadiologyRequest)
        Dim tmpDate As Date
        Dim tmpTime As Date
        Dim retTime As Date
        obj.BeginEdit()
        obj.ID = DBFunction.DBToInt(reader, "RD_REQUEST_ID", False)
        ' Date and time are stored in separate columns and rebuilt into one value. Year, month and
        ' day come from RD_REQUEST_DATE, and hour, minute and second come from RD_REQUEST_TIME.
        ' For example, a date column holding some day at midnight plus a time of 14:30:05 gives
        ' that day at 14:30:05, and any fraction of a second is dropped.
        tmpDate = DBFunction.DBToDate(reader!RD_REQUEST_DATE)
        tmpTime = DBFunction.DBToTime(reader!RD_REQUEST_TIME)
        retTime = New Date(tmpDate.Year, tmpDate.Month, tmpDate.Day, tmpTime.Hour, tmpTime.Minute, tmpTime.Second)
        obj.ReqDate = retTime
        obj.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        obj.PatientTitle = DBFunction.DBtoString(reader!RD_REQUEST_PATIENT_TITLE)
        obj.PatientLName = DBFunction.DBtoString(reader!RD_REQUEST_PATIENT_LNAME)
        obj.PatientFName = DBFunction.DBtoString(reader!RD_REQUEST_PATIENT_FNAME)
        obj.PatientMName = DBFunction.DBtoString(reader!RD_REQUEST_PATIENT_MNAME)
        obj.PatientMedicare = DBFunction.DBtoString(reader!RD_REQUEST_PATIENT_MEDICARE)
        obj.PatientMedicareExt = DBFunction.DBtoString(reader!RD_REQUEST_PATIENT_MEDICARE_EXT)
        obj.Notes = DBFunction.DBtoString(reader!RD_REQUEST_NOTES)
        obj.DocCode = DBFunction.DBtoString(reader!RD_REQUEST_DOCTOR_CODE)
        obj.DocTitle = DBFunction.DBtoString(reader!RD_REQUEST_DOCTOR_TITLE)
        obj.DocLName = DBFunction.DBtoString(reader!RD_REQUEST_DOCTOR_LNAME)
        obj.DocFName = DBFunction.DBtoString(reader!RD_REQUEST_DOCTOR_FNAME)
        obj.DocMName = DBFunction.DBtoString(reader!RD_REQUEST_DOCTOR_MNAME)
        obj.RadiologyID = DBFunction.DBToInt(reader, "RD_REQUEST_RADIOLOGY_ID", False)
        obj.RadiologyCode = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_CODE)
        obj.RadiologyName = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_NAME)
        obj.RadiologyAddress1 = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_ADDRESS1)
        obj.RadiologyAddress2 = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_ADDRESS2)
        obj.RadiologySuburb = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_SUBURB)
        obj.RadiologyState = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_STATE)
        obj.RadiologyPCode = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_PCODE)
        obj.RadiologyCountry = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_COUNTRY)
        obj.RadiologyPhone = DBFunction.DBtoString(reader!RD_REQUEST_RADIOLOGY_PHONE1)
        obj.IsUrgent = DBFunction.DBToBool(reader!RD_REQUEST_IS_URGENT)
        obj.DocID = DBFunction.DBToInt(reader, "RD_REQUEST_DOCTOR_ID", False)
        obj.TextRequest = DBFunction.DBtoString(reader!RD_REQUEST_TEXT_REQUEST)
        ' Copies are fetched with a separate call for each request, keyed by the ID set above, so
        ' this line must stay after obj.ID is assigned. In GetCollection this call runs once per
        ' row while the outer reader is still open.
        obj.Copies = RequestCopyDBLayer.getCopiesbyRadiologyID(obj.ID)
        ' Called after every assignment, so all the setters above have run before the dirty and
        ' new flags are reset.
        obj.clearDirty()
        obj.clearNew()
        obj.EndEdit()
    End Sub

    ''' <summary>
    ''' Adds one copy-recipient row for a request through the RD_REQUEST_COPIED_INSERT routine. It
    ''' uses the caller's handler, so it runs in the same sequence of statements as Save. The single
    ''' Read steps through the result once, and the value it returns is not used.
    ''' </summary>
    Private Shared Sub insertAddrCopy(ByVal reqId As Integer, ByVal abId As Integer, ByVal abName As String, ByVal hdlr As IDBHandler)
        Dim rdr As IDataReader
        Dim qry As String
        qry = "select * from RD_REQUEST_COPIED_INSERT("
        qry = qry & DBFunction.IntToDB(reqId) & ","
        qry = qry & DBFunction.IntToDB(abId) & ","
        qry = qry & DBFunction.StringToDB(abName)
        qry = qry & ")"
        rdr = hdlr.executeQry(qry)
        rdr.Read()
    End Sub

    ''' <summary>
    ''' this method gets the master names of all the issued items of 
    ''' a radiology request
    ''' </summary>
    ''' <param name="id">id of the request</param>
    ''' <returns>a string containing master names of all requests</returns>
    ''' <remarks></remarks>
    Public Shared Function getRequestString(ByVal id As Int32) As String
        Dim hdlr As IDBHandler
        Dim qry As String
        Dim ret As String
        Dim rdr As IDataReader
        qry = "select RD_REQUEST_MASTER_NAME,RD_REQUEST_ISSUED_SIDE from RD_REQUEST_ISSUED where RD_REQUEST_ID = " & id
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            rdr = hdlr.executeQry(qry)
            ' Example: two rows, one with master name A and side Left and one with master name B
            ' and side None, give "A(Left); B; ". No space comes before the parenthesis, and the
            ' trailing "; " is kept.
            While rdr.Read
                ' The side column is read as text, turned into a Side value by
                ' DBFunction.dbToSide, and then formatted by sideToStr.
                ret = ret & rdr("RD_REQUEST_MASTER_NAME") & sideToStr(DBFunction.dbToSide(rdr("RD_REQUEST_ISSUED_SIDE").ToString)) & "; "
            End While
        Catch ex As Exception
            ' On failure the handler is freed here and hdlr is set to Nothing, so the Finally
            ' block's Nothing check keeps it from being freed a second time. The original
            ' exception is traced, and the caller receives a new generic Exception in its place.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            hdlr = Nothing
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyRequestFactory Method: getRequestString " & ex.Message)
            Throw New Exception("Could not get Requests! (PathologyRequestFactory)")
        Finally
            ' On success, this is the only place the handler is released.
            If Not hdlr Is Nothing Then DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        ' Returns Nothing rather than an empty string when the request has no issued items,
        ' because the loop never assigns ret.
        Return ret

    End Function

    ''' <summary>
    ''' this method gets the names of all the requested observations of a radiology request
    ''' </summary>
    ''' <param name="id">id of the request</param>
    ''' <returns>a string with observations names in it</returns>
    ''' <remarks></remarks>
    Public Shared Function getObservationString(ByVal id As Int32) As String
        Dim hdlr As IDBHandler
        Dim qry As String
        Dim ret As String
        Dim rdr As IDataReader
        ' Builds the same kind of text as getRequestString, but from RD_OBSERVATION_ISSUED and
        ' without side information. For example, observations named A and B give "A; B; ".
        qry = "select RD_OBSERVATION_MASTER_NAME from RD_OBSERVATION_ISSUED where RD_REQUEST_ID = " & id
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            rdr = hdlr.executeQry(qry)
            While rdr.Read
                ret = ret & rdr("RD_OBSERVATION_MASTER_NAME") & "; "
            End While
        Catch ex As Exception
            ' Follows the same release-once pattern as getRequestString. The handler is freed here
            ' and hdlr is cleared so Finally skips its own free, then a new generic exception
            ' replaces the traced one.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            hdlr = Nothing
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PathologyRequestFactory Method: getObservationString " & ex.Message)
            Throw New Exception("Could not get Observations! (PathologyRequestFactory)")
        Finally
            If Not hdlr Is Nothing Then DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        ' Returns Nothing when the request has no observation rows.
        Return ret
    End Function

    ''' <summary>
    ''' FOR INTERNAL USE ONLY, this method helps convert side enums into strings
    ''' </summary>
    ''' <param name="mside">the side to be converted</param>
    ''' <returns>a string D'oh!</returns>
    ''' <remarks></remarks>
    Private Shared Function sideToStr(ByVal mside As hwscommon.Enums.Side) As String
        ' Side is treated as a bit-flag enum. Left and Right are tested independently with And, so
        ' a value holding both bits yields both names.
        Dim ret As String = ""
        ' None returns the empty string, so items without a side get no parentheses at all.
        If mside = hwscommon.Enums.Side.None Then
        Else
            ret = ret & "("
            If ((mside And hwscommon.Enums.Side.Left) = hwscommon.Enums.Side.Left) Then
                ret = ret & "Left,"
            End If
            If ((mside And hwscommon.Enums.Side.Right) = hwscommon.Enums.Side.Right) Then
                ret = ret & "Right,"
            End If
            ' Each name is appended with a trailing comma, and only the last comma is trimmed.
            ' Left gives "(Left," then "(Left" then "(Left)", and Left plus Right gives
            ' "(Left,Right)". A value that is not None but holds neither bit gives "()".
            ret = ret.TrimEnd(",")
            ret = ret & ")"
        End If

        Return ret
    End Function

#End Region

#Region " Search Methods "

    ''' <summary>
    ''' The primary key is RD_REQUEST_ID on this object's own table. It has no header name and is a
    ''' bound field rather than a displayed one, and GetMandatoryFields builds on this list.
    ''' </summary>
    Private Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim sf As New Fields
        Dim field As Field
        field = New Field
        field.DBFieldName = "RD_REQUEST_ID"
        field.DefaultHeaderName = ""
        field.FieldType = FieldType.BindedField
        ' Me.TableName and the tableName property below are the same member, because Visual Basic
        ' names are not case-sensitive. Every field of this table takes its table name from that
        ' one property.
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_ID"
        field.XmlTableName = TableName
        sf.Add(field)
        Return sf
    End Function

    ''' <summary>
    ''' Returns the flat RD_REQUEST columns, each with matching database and XML names and a display
    ''' label. When getChildren is True, five object fields that link to related searchable objects
    ''' follow them. Only the date column is listed, not the time column, and none of the ID columns
    ''' appear in the flat list.
    ''' </summary>
    Private Shadows Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSearchableFields
        Dim sf As New Fields
        Dim field As Field

        field = New Field
        field.DBFieldName = "RD_REQUEST_DATE"
        field.DefaultHeaderName = "Date"
        field.DisplayName = "Date"
        field.FieldType = FieldType.DateField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_DATE"
        field.XmlTableName = TableName
        sf.Add(field)


        field = New Field
        field.DBFieldName = "RD_REQUEST_PATIENT_TITLE"
        field.DefaultHeaderName = "Patient Title"
        field.DisplayName = "Patient Title"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_PATIENT_TITLE"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_PATIENT_LNAME"
        field.DefaultHeaderName = "Patient Last Name"
        field.DisplayName = "Patient L Name"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_PATIENT_LNAME"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_PATIENT_FNAME"
        field.DefaultHeaderName = "Patient First Name"
        field.DisplayName = "Patient F Name"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_PATIENT_FNAME"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_PATIENT_MNAME"
        field.DefaultHeaderName = "Patient Middle Name"
        field.DisplayName = "Patient M Name"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_PATIENT_MNAME"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_PATIENT_MEDICARE"
        field.DefaultHeaderName = "Patient Medicare"
        field.DisplayName = "Patient Medicare"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_PATIENT_MEDICARE"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_PATIENT_MEDICARE_EXT"
        field.DefaultHeaderName = "Medicare Ext"
        field.DisplayName = "Medicare Ext"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_PATIENT_MEDICARE_EXT"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_NOTES"
        field.DefaultHeaderName = "Notes"
        field.DisplayName = "Notes"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_NOTES"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_DOCTOR_CODE"
        field.DefaultHeaderName = "Doc Code"
        field.DisplayName = "Doc Code"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_DOCTOR_CODE"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_DOCTOR_TITLE"
        field.DefaultHeaderName = "Doc Title"
        field.DisplayName = "Doc Title"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_DOCTOR_TITLE"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_DOCTOR_LNAME"
        field.DefaultHeaderName = "Doc L Name"
        field.DisplayName = "Doc L Name"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_DOCTOR_LNAME"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_DOCTOR_FNAME"
        field.DefaultHeaderName = "Doc F Name"
        field.DisplayName = "Doc F Name"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_DOCTOR_FNAME"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_DOCTOR_MNAME"
        field.DefaultHeaderName = "Doc M Name"
        field.DisplayName = "Doc M Name"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_DOCTOR_MNAME"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_CODE"
        field.DefaultHeaderName = "Radiology Code"
        field.DisplayName = "Rad. Code"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_CODE"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_NAME"
        field.DefaultHeaderName = "Radiology Name"
        field.DisplayName = "Rad. Name"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_NAME"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_ADDRESS1"
        field.DefaultHeaderName = "Rad. Address 1"
        field.DisplayName = "Rad. Address 1"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_ADDRESS1"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_ADDRESS2"
        field.DefaultHeaderName = "Rad. Address 2"
        field.DisplayName = "Rad. Address 2"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_ADDRESS2"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_SUBURB"
        field.DefaultHeaderName = "Rad. Suburb"
        field.DisplayName = "Rad. Suburb"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_SUBURB"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_STATE"
        field.DefaultHeaderName = "Rad. State"
        field.DisplayName = "Rad. State"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_STATE"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_PCODE"
        field.DefaultHeaderName = "Rad. Pcode"
        field.DisplayName = "Rad. Pcode"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_PCODE"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_COUNTRY"
        field.DefaultHeaderName = "Rad. Country"
        field.DisplayName = "Rad. Country"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_COUNTRY"
        field.XmlTableName = TableName
        sf.Add(field)

        ' The column is RD_REQUEST_RADIOLOGY_PHONE1, the same one PopulateObject reads into
        ' RadiologyPhone.
        field = New Field
        field.DBFieldName = "RD_REQUEST_RADIOLOGY_PHONE1"
        field.DefaultHeaderName = "Rad. Phone"
        field.DisplayName = "Rad. Phone"
        field.FieldType = FieldType.CharacterField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_RADIOLOGY_PHONE1"
        field.XmlTableName = TableName
        sf.Add(field)

        field = New Field
        ' Urgency is the only BooleanField in the list.
        field.DBFieldName = "RD_REQUEST_IS_URGENT"
        field.DefaultHeaderName = "Urgent"
        field.DisplayName = "Urgent"
        field.FieldType = FieldType.BooleanField
        field.TableName = Me.TableName
        field.XmlName = "RD_REQUEST_IS_URGENT"
        field.XmlTableName = TableName
        sf.Add(field)

        ' Each child field has an empty DBFieldName and names another table. It pairs MyJoinFields
        ' on this table with RelJoinFields on that table, position by position. The child's own
        ' columns come from its searchable object.
        If getChildren Then

            field = New Field()
            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Patient"
            field.FieldType = FieldType.ObjectField
            field.SubItemType = SubItemType.Item
            field.TableName = "PATIENT"
            field.RelationName = field.TableName
            field.XmlName = field.TableName
            field.XmlTableName = TableName
            ' New String(0) {} creates a one-element array because Visual Basic gives the upper
            ' bound, so each join here uses exactly one column pair. A composite join would need a
            ' larger bound and more entries.
            field.MyJoinFields = New String(0) {}
            field.MyJoinFields(0) = "patient_id"
            field.RelJoinFields = New String(0) {}
            field.RelJoinFields(0) = "patient_id"
            ' The child's searchable object comes from casting a new Patient to
            ' ISearchableObjectProvider, and the cast throws if the type does not implement that
            ' interface. Each child below uses the same pattern.
            field.SearchableObject = CType(New Patient(), ISearchableObjectProvider).getSearchableObject(GetType(Patient))
            sf.Add(field)

            'radiology object
            field = New Field()
            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Radiology"
            field.FieldType = FieldType.ObjectField
            field.SubItemType = SubItemType.Item
            field.TableName = "RD_RADIOLOGY"
            field.RelationName = field.TableName
            field.XmlName = field.TableName
            field.XmlTableName = TableName
            field.MyJoinFields = New String(0) {}
            ' The radiology link joins this table's RD_REQUEST_RADIOLOGY_ID to RD_RADIOLOGY_ID.
            ' PopulateObject reads that same column into RadiologyID.
            field.MyJoinFields(0) = "RD_REQUEST_RADIOLOGY_ID"
            field.RelJoinFields = New String(0) {}
            field.RelJoinFields(0) = "RD_RADIOLOGY_ID"
            field.SearchableObject = CType(New Radiology(), ISearchableObjectProvider).getSearchableObject(GetType(Radiology))
            sf.Add(field)

            'doc object
            field = New Field()
            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Doctor"
            field.FieldType = FieldType.ObjectField
            field.SubItemType = SubItemType.Item
            field.TableName = "STAFF"
            field.RelationName = field.TableName
            field.XmlName = field.TableName
            field.XmlTableName = TableName
            field.MyJoinFields = New String(0) {}
            ' The doctor is found in STAFF by joining RD_REQUEST_DOCTOR_ID to STAFF_ID.
            ' PopulateObject maps that column to DocID.
            field.MyJoinFields(0) = "RD_REQUEST_DOCTOR_ID"
            field.RelJoinFields = New String(0) {}
            field.RelJoinFields(0) = "STAFF_ID"
            field.SearchableObject = CType(New Staff(), ISearchableObjectProvider).getSearchableObject(GetType(Staff))
            sf.Add(field)

            'request items
            field = New Field()
            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Request Items"
            field.FieldType = FieldType.ObjectField
            ' The two issued tables are marked Collection, because many of their rows can share
            ' one RD_REQUEST_ID, as the loops in getRequestString and getObservationString show.
            ' Patient, radiology and doctor are marked Item.
            field.SubItemType = SubItemType.Collection
            field.TableName = "RD_REQUEST_ISSUED"
            field.RelationName = field.TableName
            field.XmlName = field.TableName
            field.XmlTableName = TableName
            field.MyJoinFields = New String(0) {}
            field.MyJoinFields(0) = "RD_REQUEST_ID"
            field.RelJoinFields = New String(0) {}
            field.RelJoinFields(0) = "RD_REQUEST_ID"
            field.SearchableObject = CType(New RDReqItem(), ISearchableObjectProvider).getSearchableObject(GetType(RDReqItem))
            sf.Add(field)

            'observation items
            field = New Field()
            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Observations"
            field.FieldType = FieldType.ObjectField
            field.SubItemType = SubItemType.Collection
            field.TableName = "RD_OBSERVATION_ISSUED"
            field.RelationName = field.TableName
            field.XmlName = field.TableName
            field.XmlTableName = TableName
            field.MyJoinFields = New String(0) {}
            field.MyJoinFields(0) = "RD_REQUEST_ID"
            field.RelJoinFields = New String(0) {}
            field.RelJoinFields(0) = "RD_REQUEST_ID"
            field.SearchableObject = CType(New RDReqObsItem(), ISearchableObjectProvider).getSearchableObject(GetType(RDReqObsItem))
            sf.Add(field)


        End If

        Return sf
    End Function

    ''' <summary>
    ''' Selectable columns are the same list as the searchable ones, including the child object
    ''' fields when getChildren is True.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Both report members, this one and GetWhereCond, hand their work to a new DataSetCreator, and
    ''' this class adds no logic of its own.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As Report) As DataSet Implements ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator
        Return dsc.GetDataSet(rpt)
    End Function

    ''' <summary>
    ''' A fixed label, the same for every instance.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            Return "Radiology Request"
        End Get
    End Property

    ''' <summary>
    ''' Every Field of this table copies this name, so renaming the table changes it in all of them
    ''' at once. The SQL in the data methods above spells the name out separately.
    ''' </summary>
    Private ReadOnly Property tableName() As String Implements ISearchableObject.TableName
        Get
            Return "RD_REQUEST"
        End Get
    End Property

    ''' <summary>
    ''' Starts from the primary-key list and adds the patient and radiology keys. The returned list
    ''' holds exactly three bound fields: RD_REQUEST_ID, patient_id and RD_REQUEST_RADIOLOGY_ID. The
    ''' last two are the columns the Patient and Radiology child fields join on.
    ''' </summary>
    Public Function GetMandatoryFields() As Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim cols As Fields
        Dim col As Field

        cols = getPkFields()

        col = New Field
        ' The database name is lower case while XmlName is upper case. The Patient child field
        ' uses the same lower-case name in its join.
        col.DBFieldName = "patient_id"
        col.DisplayName = ""
        col.FieldType = FieldType.BindedField
        col.TableName = Me.tableName
        col.DefaultHeaderName = ""
        col.XmlName = "PATIENT_ID"
        col.TableName = Me.tableName
        col.XmlTableName = Me.tableName
        cols.Add(col)

        col = New Field
        col.DBFieldName = "RD_REQUEST_RADIOLOGY_ID"
        col.DisplayName = ""
        col.FieldType = FieldType.BindedField
        col.TableName = Me.tableName
        col.DefaultHeaderName = ""
        col.XmlName = "RD_REQUEST_RADIOLOGY_ID"
        col.TableName = Me.tableName
        col.XmlTableName = Me.tableName
        cols.Add(col)

        Return cols
    End Function


    ''' <summary>
    ''' DataSetCreator builds the where clause from the report, using this object's table name.
    ''' </summary>
    Private Function GetWhereCond(ByVal rpt As Report) As String Implements ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator
        Return dsc.getWhereCond(rpt, Me.tableName)
    End Function

    ''' <summary>
    ''' The business type this layer maps, and the type PopulateObject fills.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            Return GetType(RadiologyRequest)
        End Get
    End Property

#End Region


End Class
