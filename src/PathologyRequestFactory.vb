' Reads and writes pathology request records through pooled database handlers, and describes the
' PD_REQUEST table to a generic search and report engine. saveRequest inserts the header row
' through a stored procedure and takes the new key from the first column of its result. It then
' runs one child insert per selected request and per selected observation on the same handler
' before releasing it, and saves request copies last. The loading methods run a query and pass
' each row to setPathologyRequest, which fills the object and fetches its patient, doctor,
' pathology and copies through other factories. The ISearchableObject members build Field lists
' that the search layer uses to pick, join and show columns.
Imports SearchObject
Imports System.text
Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports System.Diagnostics


''' <summary>
''' Combines two roles: shared methods that load and save PathologyRequest objects, and instance
''' members that implement ISearchableObject. Those members are declared Private but can still be
''' reached through the interface. They work only with the table name and the Field lists, so their
''' results do not depend on instance state.
''' </summary>
Public Class PathologyRequestFactory
    Implements ISearchableObject

    ''' <summary>
    ''' Saves a request and its children in a fixed order: the header insert, then the issued
    ''' requests, then the issued observations, all on one handler, then request copies after that
    ''' handler has been released. The order matters because each child command embeds pr.ID, which
    ''' is only known once the insert returns.
    ''' </summary>
    Public Shared Sub saveRequest(ByVal pr As PathologyRequest, _
                        Optional ByVal selItems As AddBooks = Nothing)
        ' A Nothing request is ignored without error, so the caller gets no sign that nothing was
        ' saved.
        If pr Is Nothing Then
            Exit Sub
        End If

        Dim db As IDBHandler
        Dim rq As RequestCopy
        Dim rs As IDataReader
        ' The procedure is queried with select so it can return the generated id as a row. The 27
        ' arguments below are positional and must stay in the procedure's parameter order: patient
        ' id and name parts, notes, doctor key and name parts, pathology id, code and name, six
        ' address parts, phone, medicare and extension, three flags, then the text request, which
        ' is the only one without a trailing comma.
        Dim query As String = "select * from PD_REQUEST_INSERT("

        ' RequestedPatient, RequestingDoctor and RequestPathology are dereferenced here, before
        ' the Try. If any of them is Nothing, the NullReferenceException reaches the caller
        ' directly instead of being replaced by the generic save error.
        query += DBFunction.IntToDB(pr.RequestedPatient.ID) & ","
        query += DBFunction.StringToDB(pr.RequestedPatient.name.title, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestedPatient.name.lastName, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestedPatient.name.firstName, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestedPatient.name.middleInitial, True, True, True) & ","
        query += DBFunction.StringToDB(pr.Notes, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestingDoctor.Key, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestingDoctor.Name.title, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestingDoctor.Name.lastName, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestingDoctor.Name.firstName, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestingDoctor.Name.middleInitial, True, True, True) & ","

        query += DBFunction.IntToDB(pr.RequestPathology.ID) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.Code, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.Name, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.address.addr1, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.address.addr2, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.address.suburb, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.address.state, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.address.pCode, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.address.country, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestPathology.Phone1, True, True, True) & ","
        ' The patient's medicare values come after the pathology phone rather than beside the
        ' other patient fields, because the position follows the procedure signature and not the
        ' object layout.
        query += DBFunction.StringToDB(pr.RequestedPatient.medicare, True, True, True) & ","
        query += DBFunction.StringToDB(pr.RequestedPatient.medicareExt, True, True, True) & ","

        ' The three flags are converted by BoolToDB, while every text value uses StringToDB with
        ' the same three True options.
        query += DBFunction.BoolToDB(pr.isUrgent) & ","
        query += DBFunction.BoolToDB(pr.IsRule3Exempt) & ","
        query += DBFunction.BoolToDB(pr.IsDB) & ","
        query += DBFunction.StringToDB(pr.TextRequest, True, True, True)

        query += ")"


        Try
            ' The handler is taken inside the Try so that the catch can release it with True. On
            ' success it is released with False.
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            rs = db.executeQry(query)

            ' The id, the new flag and the dirty flag are changed only if the procedure returns a
            ' row. Without a row, pr keeps its previous ID, and that ID is then used for the child
            ' commands below.
            If rs.Read Then
                pr.setId(rs.GetInt32(0))
                pr.clearNew()
                pr.clearDirty()
            End If

            ' Both command lists are built only after the insert has set pr.ID, because that value
            ' becomes the first argument of each child procedure call.
            Dim cmds As Collection
            Dim cmdo As Collection

            'save pathology's issued 
            cmds = PathologyRequestFactory.getCommandRequests(pr.ID, pr.SelectedRequests)

            ''save observation's issued
            cmdo = PathologyRequestFactory.getCommandObservations(pr.ID, pr.SelectedObservations)

            Dim i As Integer
            'save issued requests
            For i = 1 To cmds.Count
                ' The commands run on the same handler as the insert, before it is released, so
                ' they share the outcome described by the commit comment below. Collection items
                ' are read from index 1 because Visual Basic Collection is one-based.
                db.executeCmd(cmds.Item(i).ToString)
            Next

            'save issued observations
            For i = 1 To cmdo.Count
                db.executeCmd(cmdo.Item(i).ToString)
            Next

            'commit transaction and return db to pool
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
            ' Setting db to Nothing stops the catch from releasing the handler a second time if
            ' saving the copies fails after the commit.
            db = Nothing

            'save requestCopies
            If Not selItems Is Nothing Then
                ' Copies are written one at a time through RequestCopyDBLayer and not through db.
                ' pr.Copies is replaced only when selItems has at least one entry, so a Nothing or
                ' empty selItems leaves the existing Copies unchanged. selItems is indexed from 0,
                ' unlike the Collections above.
                If selItems.Count > 0 Then
                    Dim rqc As New RequestCopies
                    For i = 0 To selItems.Count - 1
                        rq = New RequestCopy
                        rq.AddBookID = selItems(i).ID
                        rq.RequestID = pr.ID
                        rq.DisplayName = selItems(i).DisplayName
                        RequestCopyDBLayer.saveRequestCopy(rq)
                        rqc.Add(rq)
                    Next
                    pr.Copies = rqc
                End If
            End If

        Catch ex As Exception
            ' The original message goes only to the trace, and only when TraceBS is enabled. The
            ' caller receives a new exception with a fixed message and no inner exception.
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PathologyRequestFactory Method: saveRequest " & ex.Message)
            If Not db Is Nothing Then DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw New Exception("Could not save new Pathology Request! ")
        End Try

    End Sub

    ''' <summary>
    ''' Turns each selected request into one execute procedure string with five arguments: the
    ''' parent id, then the item's ID, Name, Code and CodeType. For example, id 42 with two selected
    ''' items gives two strings, each starting with IntToDB(42). A Nothing collection gives an empty
    ''' Collection, so saveRequest runs no request commands.
    ''' </summary>
    Private Shared Function getCommandRequests(ByVal id As Integer, _
                            ByVal sr As RequestsCollection) As Collection
        Dim c As String
        Dim cmds As New Collection
        Dim i As Integer
        If Not sr Is Nothing Then
            For i = 0 To sr.Count - 1
                c = "execute procedure PD_REQUEST_ISSUED_INSERT("
                c += DBFunction.IntToDB(id) & ","
                c += DBFunction.IntToDB(sr.Item(i).ID) & ","
                ' The string fields here use False as the first StringToDB option, while the
                ' header insert uses True.
                c += DBFunction.StringToDB(sr.Item(i).Name, False, True, True) & ","
                c += DBFunction.StringToDB(sr.Item(i).Code, False, True, True) & ","
                c += DBFunction.StringToDB(sr.Item(i).CodeType, False, True, True)
                c += ")"
                cmds.Add(c)
            Next
        End If
        Return cmds
    End Function

    ''' <summary>
    ''' Builds one three-argument command per observation: parent id, observation ID and Name. There
    ''' is no Nothing check on so, so callers must pass a collection, even an empty one.
    ''' </summary>
    Private Shared Function getCommandObservations(ByVal id As Integer, _
                            ByVal so As ObservationsCollection) As Collection
        Dim c As String
        Dim cmdo As New Collection
        Dim i As Integer
        For i = 0 To so.Count - 1
            c = "execute procedure PD_OBSERVATION_ISSUED_INSERT("
            c += DBFunction.IntToDB(id) & ","
            c += DBFunction.IntToDB(so.Item(i).ID) & ","
            c += DBFunction.StringToDB(so.Item(i).Name, False, True, True)
            c += ")"
            cmdo.Add(c)
        Next
        Return cmdo
    End Function

    ''' <summary>
    ''' Loads every request whose PD_REQUEST_IDENTIFIED column holds the text '0'. Each row is
    ''' filled by setPathologyRequest, then marked as not new but dirty, unlike GetRequestByID,
    ''' which clears the dirty flag.
    ''' </summary>
    Public Shared Function getUnidentifiedRequests() As PathologyRequestCollection
        Dim col As New PathologyRequestCollection
        Dim p As PathologyRequest
        Dim db As IDBHandler
        Dim rs As IDataReader
        Dim query As String = "select * from PD_REQUEST where PD_REQUEST_IDENTIFIED = '0'"

        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            rs = db.executeQry(query)
            Do While rs.Read
                p = New PathologyRequest
                ' setId must come before setPathologyRequest, because that method loads the copies
                ' by p.ID.
                p.setId(rs("PD_REQUEST_ID"))
                PathologyRequestFactory.setPathologyRequest(rs, p)
                p.clearNew()
                p.makeDirty()
                col.Add(p)
            Loop

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PathologyRequestFactory Method: getUnidentifiedRequests " & ex.Message)
            Throw New Exception("Could not get Requests! (PathologyRequestFactory)")
        Finally
            ' The handler is released with False in Finally on both the success and the error
            ' path, and the loaded list is returned only after that.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return col
    End Function

    'all = false -> returns requests for the patient for the last year
    'all = true -> returns requests for the patient for all
    Public Shared Function getPastRequests(ByVal id As Integer, Optional ByVal all As Boolean = True) As PathologyRequestCollection
        Dim col As New PathologyRequestCollection
        Dim p As PathologyRequest
        Dim db As IDBHandler
        Dim rs As IDataReader
        ' The integer id is appended as plain text.
        Dim query As String = "select * from PD_REQUEST where PATIENT_ID = " & id
        If Not all Then
            ' The cutoff is today minus one year. The escaped slashes in the format are always
            ' written as "/" whatever the current culture, so a day in month 3 of year N gives a
            ' cutoff string for month 03 of year N-1. On a leap day, AddYears clamps to the end of
            ' February. Because of the >= comparison, requests made exactly on the cutoff day are
            ' included.
            query &= " and PD_REQUEST_DATE >= '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "'"
        End If

        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            rs = db.executeQry(query)
            Do While rs.Read
                p = New PathologyRequest
                p.setId(rs("PD_REQUEST_ID"))
                PathologyRequestFactory.setPathologyRequest(rs, p)
                p.clearNew()
                p.makeDirty()
                col.Add(p)
            Loop

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PathologyRequestFactory Method: getPastRequests " & ex.Message)
            Throw New Exception("Could not get past Requests! (PathologyRequestFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return col
    End Function

    'Shown unmatched Past Pathology request in Radiologty Request summary
    Public Shared Function getUnmatchedPastRequests(ByVal id As Integer) As PathologyRequestCollection
        Dim col As New PathologyRequestCollection
        Dim p As PathologyRequest
        Dim db As IDBHandler
        Dim rs As IDataReader
        Dim query As String = "select * from PD_REQUEST where PATIENT_ID = " & id & " and PD_PORQ_ID is null"

        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            rs = db.executeQry(query)
            Do While rs.Read
                p = New PathologyRequest
                p.setId(rs("PD_REQUEST_ID"))
                PathologyRequestFactory.setPathologyRequest(rs, p)
                p.clearNew()
                p.makeDirty()
                col.Add(p)
            Loop

        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PathologyRequestFactory Method: getPastRequests " & ex.Message)
            Throw New Exception("Could not get past Requests! (PathologyRequestFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return col
    End Function


    'used only in the pathologyMainReport. takes the requests and the observations 
    'in a string for display purposes
    Public Shared Function getRequestString(ByVal id As Integer) As String
        ' Joins every issued request name for one request into a single string, with "; " after
        ' each name, so rows A and B give "A; B; ". col starts as Nothing and Visual Basic treats
        ' it as empty in the concatenation. When there are no rows, the function returns Nothing
        ' rather than an empty string.
        Dim col As String
        Dim db As IDBHandler
        Dim rs As IDataReader
        Dim query As String = "select PD_REQUEST_MASTER_NAME from PD_REQUEST_ISSUED where PD_REQUEST_ID = " & id

        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            rs = db.executeQry(query)
            Do While rs.Read
                col &= rs("PD_REQUEST_MASTER_NAME") & "; "
            Loop
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PathologyRequestFactory Method: getRequestString " & ex.Message)
            Throw New Exception("Could not get Requests! (PathologyRequestFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Returns the single request with this key, marked as neither new nor dirty, or Nothing when
    ''' no row matches. Only the first row is read.
    ''' </summary>
    Public Shared Function GetRequestByID(ByVal id As Integer) As PathologyRequest
        Dim p As PathologyRequest
        Dim db As IDBHandler
        Dim rs As IDataReader
        Dim query As String = "select * from PD_REQUEST where PD_REQUEST_ID = " & id
        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            rs = db.executeQry(query)
            If rs.Read Then
                p = New PathologyRequest
                p.setId(rs("PD_REQUEST_ID"))
                PathologyRequestFactory.setPathologyRequest(rs, p)
                p.clearNew()
                p.clearDirty()
            End If
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PathologyRequestFactory Method: GetRequestByID " & ex.Message)
            ' Rethrows the original exception, keeping its type and stack, whereas the other
            ' loaders replace it with a generic one.
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return p
    End Function

    'used only in the pathologyMainReport. takes the requests and the observations 
    'in a string for display purposes
    Public Shared Function getObservationString(ByVal id As Integer) As String
        ' Works the same way as getRequestString but reads observation names from
        ' PD_OBSERVATION_ISSUED. It also returns Nothing when there are no rows, and otherwise a
        ' string ending in "; ".
        Dim col As String
        Dim db As IDBHandler
        Dim rs As IDataReader
        Dim query As String = "select PD_OBSERVATION_MASTER_NAME from PD_OBSERVATION_ISSUED where PD_REQUEST_ID = " & id

        Try
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            rs = db.executeQry(query)
            Do While rs.Read
                col &= rs("PD_OBSERVATION_MASTER_NAME") & "; "
            Loop
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PathologyRequestFactory Method: getObservationString " & ex.Message)
            Throw New Exception("Could not get Observations! (PathologyRequestFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Fills p from the current reader row. Besides copying columns, it makes separate calls to
    ''' load the patient, the doctor, the pathology and the copies, so loading a list costs those
    ''' extra lookups for every row. p.ID must already be set because the copies are loaded by it.
    ''' </summary>
    Private Shared Sub setPathologyRequest(ByVal reader As IDataReader, ByVal p As PathologyRequest)
        p.Notes = DBFunction.DBtoString(reader("PD_REQUEST_NOTES").ToString)

        ' isIdentified receives the converted column text as it is, with no conversion to a
        ' Boolean here.
        p.isIdentified = DBFunction.DBtoString((reader("PD_REQUEST_IDENTIFIED")).ToString)
        p.RequestDate = DBFunction.DBToDate(reader("PD_REQUEST_DATE").ToString)

        ' Takes the first patient returned for PATIENT_ID. If getByID returns an empty list,
        ' Item(0) throws, and the calling loader turns that into its own error.
        p.RequestedPatient = PatientDBLayer.getByID( _
                                DBFunction.DBToInt(reader, "PATIENT_ID", False)).Item(0)
        ' The doctor is looked up by the stored code and not by an id, so the staff record's
        ' current details are used rather than the name values written at save time.
        p.RequestingDoctor = StaffFactory.getStaffByCode(DBFunction.DBtoString((reader("PD_REQUEST_DOCTOR_CODE")).ToString))
        p.RequestPathology = PathologyFactory.getPathologyById(DBFunction.DBToInt( _
                              reader, "PD_REQUEST_PATHOLOGY_ID", False))
        p.RequestTime = DBFunction.DBToTime(reader("PD_REQUEST_TIME").ToString)
        ' This relies on setId having been called by the caller before this method.
        p.Copies = RequestCopyDBLayer.getCopiesbyRequestID(p.ID)

        p.isUrgent = DBFunction.DBToBool(reader("PD_REQUEST_IS_URGENT"))
        p.IsRule3Exempt = DBFunction.DBToBool(reader("PD_REQUEST_RULE3_EXEMPT"))
        p.IsDB = DBFunction.DBToBool(reader("PD_REQUEST_IS_DB"))
        ' From here on the raw column value is passed without ToString. The upload and result
        ' fields use FBDBFunction rather than DBFunction.
        p.TextRequest = DBFunction.DBtoString(reader("PD_REQUEST_TEXT_REQUEST"))
        p.UploadStatus = FBDBFunction.DBtoString(reader("PD_REQUEST_UPLOAD_STATUS"))
        p.ResultStatus = FBDBFunction.DBtoString(reader("PD_REQUEST_RESULT_STATUS"))
        p.UploadMessageID = FBDBFunction.DBtoString(reader("PD_REQUEST_UP_MESSAGE_ID"))
        p.UploadSeqNo = FBDBFunction.DBtoString(reader("PD_REQUEST_UP_SEQ_NO"))
        p.UploadPlacerGroupNo = FBDBFunction.DBtoString(reader("PD_REQUEST_UP_PLACER_GROUP_NO"))

    End Sub

#Region " ISearchable Implementation "

    ''' <summary>
    ''' Gives the search layer the key column PD_REQUEST_ID as a plain string with an empty header.
    ''' GetMandatoryFields builds on this list.
    ''' </summary>
    Private Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim flds As New Fields
        Dim fld As Field

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.JustString
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_ID"
        fld.XmlTableName = TableName
        flds.Add(fld)

        Return flds
    End Function

    ''' <summary>
    ''' Lists the 23 columns of PD_REQUEST that the search engine can filter on, and when
    ''' getChildren is True adds four child relations after them. Each field names its column, the
    ''' headers shown to users, its type, and TableName for both the table and the XML table.
    ''' </summary>
    Private Function GetSearchableFields( _
        Optional ByVal getChildren As Boolean = True) _
        As Fields Implements ISearchableObject.GetSearchableFields

        Dim flds As New Fields
        Dim fld As Field

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_DATE"
        fld.DefaultHeaderName = "Date"
        fld.DisplayName = "Date"
        fld.FieldType = FieldType.DateTime
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_DATE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATIENT_TITLE"
        fld.DefaultHeaderName = "Patient Title"
        fld.DisplayName = "Patient Title"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATIENT_TITLE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATIENT_LNAME"
        fld.DefaultHeaderName = "Patient Last Name"
        fld.DisplayName = "Patient L Name"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATIENT_LNAME"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATIENT_FNAME"
        fld.DefaultHeaderName = "Patient First Name"
        fld.DisplayName = "Patient F Name"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATIENT_FNAME"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATIENT_MNAME"
        fld.DefaultHeaderName = "Patient Middle Name"
        fld.DisplayName = "Patient M Name"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATIENT_MNAME"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATIENT_MEDICARE"
        fld.DefaultHeaderName = "Patient Medicare"
        fld.DisplayName = "Patient Medicare"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATIENT_MEDICARE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATIENT_MEDICARE_EXT"
        fld.DefaultHeaderName = "Medicare Ext"
        fld.DisplayName = "Medicare Ext"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATIENT_MEDICARE_EXT"
        fld.XmlTableName = TableName
        flds.Add(fld)


        fld = New Field
        fld.DBFieldName = "PD_REQUEST_NOTES"
        fld.DefaultHeaderName = "Notes"
        fld.DisplayName = "Notes"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_NOTES"
        fld.XmlTableName = TableName
        flds.Add(fld)


        fld = New Field
        fld.DBFieldName = "PD_REQUEST_DOCTOR_CODE"
        fld.DefaultHeaderName = "Doc Code"
        fld.DisplayName = "Doc Code"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_DOCTOR_CODE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_DOCTOR_TITLE"
        fld.DefaultHeaderName = "Doc Title"
        fld.DisplayName = "Doc Title"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_DOCTOR_TITLE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_DOCTOR_LNAME"
        fld.DefaultHeaderName = "Doc L Name"
        fld.DisplayName = "Doc L Name"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_DOCTOR_LNAME"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_DOCTOR_FNAME"
        fld.DefaultHeaderName = "Doc F Name"
        fld.DisplayName = "Doc F Name"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_DOCTOR_FNAME"
        fld.XmlTableName = TableName
        flds.Add(fld)


        fld = New Field
        fld.DBFieldName = "PD_REQUEST_DOCTOR_MNAME"
        fld.DefaultHeaderName = "Doc M Name"
        fld.DisplayName = "Doc M Name"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_DOCTOR_MNAME"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_CODE"
        fld.DefaultHeaderName = "Pathology Code"
        fld.DisplayName = "Path. Code"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_CODE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_NAME"
        fld.DefaultHeaderName = "Pathology Name"
        fld.DisplayName = "Path. Name"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_NAME"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_ADDRESS1"
        fld.DefaultHeaderName = "Path. Address 1"
        fld.DisplayName = "Path. Address 1"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_ADDRESS1"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_ADDRESS2"
        fld.DefaultHeaderName = "Path. Address 2"
        fld.DisplayName = "Path. Address 2"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_ADDRESS2"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_SUBURB"
        fld.DefaultHeaderName = "Path. Suburb"
        fld.DisplayName = "Path. Suburb"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_SUBURB"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_STATE"
        fld.DefaultHeaderName = "Path. State"
        fld.DisplayName = "Path. State"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_STATE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_PCODE"
        fld.DefaultHeaderName = "Path. Pcode"
        fld.DisplayName = "Path. Pcode"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_PCODE"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_COUNTRY"
        fld.DefaultHeaderName = "Path. Country"
        fld.DisplayName = "Path. Country"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_COUNTRY"
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_PHONE1"
        fld.DefaultHeaderName = "Path. Phone"
        fld.DisplayName = "Path. Phone"
        fld.FieldType = FieldType.StringValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_PATHOLOGY_PHONE1"
        fld.XmlTableName = TableName
        flds.Add(fld)


        fld = New Field
        fld.DBFieldName = "PD_REQUEST_IS_URGENT"
        fld.DefaultHeaderName = "Urgent"
        fld.DisplayName = "Urgent"
        fld.FieldType = FieldType.BoolValue
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_IS_URGENT"
        fld.XmlTableName = TableName
        flds.Add(fld)


        ' With getChildren False only the 23 flat fields are returned. This lets a child list be
        ' built without expanding its own relations again.
        If getChildren Then


            ' The patient child has no column of its own (empty DBFieldName) and reaches the
            ' PATIENT table through the join fields set below. Detail is used here, while the
            ' issued items use List.
            fld = New Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Patient"
            fld.FieldType = FieldType.ChildObject
            fld.SubItemType = SubItemType.Detail
            fld.TableName = "PATIENT"
            fld.RelationName = "PATIENT"
            fld.XmlName = "PATIENT"
            fld.XmlTableName = TableName
            'relationship. to be added manualy because 
            'the relationship feature is not currently supported
            fld.MyJoinFields = New String() {"patient_id"}
            ' RelJoinFields pairs with MyJoinFields by position: the first entry of this table is
            ' joined to the first entry of the related table, here patient_id on both sides.
            fld.RelJoinFields = New String() {"patient_id"}
            ' The child's searchable description is taken from a new Patient cast to
            ' ISearchableObjectProvider. DirectCast throws InvalidCastException if Patient does
            ' not implement that interface.
            fld.SearchableObject = DirectCast(New Patient, _
            ISearchableObjectProvider).GetSearchableObject(GetType(Patient))

            flds.Add(fld)

            fld = New Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Pathology"
            fld.FieldType = FieldType.ChildObject
            fld.SubItemType = SubItemType.Detail
            fld.TableName = "PD_PATHOLOGY"
            fld.RelationName = "PD_PATHOLOGY"
            fld.XmlName = "PD_PATHOLOGY"
            fld.XmlTableName = TableName
            'relationship. to be added manualy because 
            'the relationship feature is not currently supported
            fld.MyJoinFields = New String() {"PD_REQUEST_PATHOLOGY_ID"}
            ' The pathology join names differ on each side: this table's PD_REQUEST_PATHOLOGY_ID
            ' matches PD_PATHOLOGY_ID in PD_PATHOLOGY, which shows that MyJoinFields holds this
            ' table's columns.
            fld.RelJoinFields = New String() {"PD_PATHOLOGY_ID"}
            fld.SearchableObject = DirectCast(New Pathology, _
            ISearchableObjectProvider).GetSearchableObject(GetType(Pathology))

            flds.Add(fld)

            fld = New Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Items"
            fld.FieldType = FieldType.ChildObject
            ' Marked as a List because saveRequest writes one PD_REQUEST_ISSUED row per selected
            ' request, all with the same PD_REQUEST_ID. A request can therefore have many matching
            ' rows.
            fld.SubItemType = SubItemType.List
            fld.TableName = "PD_REQUEST_ISSUED"
            fld.RelationName = "PD_REQUEST_ISSUED"
            fld.XmlName = "PD_REQUEST_ISSUED"
            fld.XmlTableName = TableName
            'relationship. to be added manualy because 
            'the relationship feature is not currently supported
            fld.MyJoinFields = New String() {"PD_REQUEST_ID"}
            fld.RelJoinFields = New String() {"PD_REQUEST_ID"}
            fld.SearchableObject = DirectCast(New RequestsIssued, _
            ISearchableObjectProvider).GetSearchableObject(GetType(RequestsIssued))
            flds.Add(fld)

            fld = New Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Observations"
            fld.FieldType = FieldType.ChildObject
            fld.SubItemType = SubItemType.List
            fld.TableName = "PD_OBSERVATION_ISSUED"
            fld.RelationName = "PD_OBSERVATION_ISSUED"
            fld.XmlName = "PD_OBSERVATION_ISSUED"
            fld.XmlTableName = TableName
            'relationship. to be added manualy because 
            'the relationship feature is not currently supported
            fld.MyJoinFields = New String() {"PD_REQUEST_ID"}
            fld.RelJoinFields = New String() {"PD_REQUEST_ID"}
            ' As with the issued items, there can be several observation rows per request, one for
            ' each entry getCommandObservations produced, all joined back on PD_REQUEST_ID.
            fld.SearchableObject = DirectCast(New ObservationsIssued, _
            ISearchableObjectProvider).GetSearchableObject(GetType(ObservationsIssued))

            flds.Add(fld)
        End If 'get children


        Return flds
    End Function

    ''' <summary>
    ''' The getChildren argument is passed on, so the child objects are included only when
    ''' asked for.
    ''' </summary>
    Private Function GetSelectableFields( _
                Optional ByVal getChildren As Boolean = True) _
                As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Hands the report to a new DataSetCreator. The query and the shape of the DataSet are decided
    ''' there, from the Field lists this class provides.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet

        Dim ds As DataSet
        Dim dc As New DataSetCreator

        ds = dc.GetDataSet(rpt)

        Return ds
    End Function

    ''' <summary>
    ''' The fixed label the search layer shows for this object type.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Path. Request"
        End Get
    End Property

    ''' <summary>
    ''' Used as TableName and XmlTableName for every own field, as XmlTableName for the child
    ''' fields, and in GetWhereCond. Changing it changes all of them at once.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "PD_REQUEST"
        End Get
    End Property

    ''' <summary>
    ''' Adds patient_id and PD_REQUEST_PATHOLOGY_ID to the key field. These are the same columns
    ''' that the Patient and Pathology child fields use as MyJoinFields, so those joins have their
    ''' source values in every result. Each call starts from a new list returned by GetPkFields, so
    ''' adding to it does not change earlier results.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim fld As SearchObject.Field

        Dim flds As SearchObject.Fields = getPkFields()


        'Add mandatory fields here
        fld = New Field
        fld.DBFieldName = "patient_id"
        fld.DisplayName = ""
        fld.FieldType = SearchObject.FieldType.JustString
        fld.TableName = TableName
        fld.DefaultHeaderName = ""
        fld.XmlName = "PATIENT_ID"
        fld.TableName = TableName
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "PD_REQUEST_PATHOLOGY_ID"
        fld.DisplayName = ""
        fld.FieldType = SearchObject.FieldType.JustString
        fld.TableName = TableName
        fld.DefaultHeaderName = ""
        fld.XmlName = "PD_REQUEST_PATHOLOGY_ID"
        fld.TableName = TableName
        fld.XmlTableName = TableName
        flds.Add(fld)

        Return flds
    End Function

    ''' <summary>
    ''' Builds the WHERE text for the report against PD_REQUEST, using a new DataSetCreator on each
    ''' call.
    ''' </summary>
    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim whereCond As String
        Dim dc As New DataSetCreator
        whereCond = dc.getWhereCond(rpt, TableName)
        Return whereCond
    End Function

    ''' <summary>
    ''' Tells the search layer that rows described here correspond to PathologyRequest objects, the
    ''' type this factory loads and saves.
    ''' </summary>
    Public ReadOnly Property ObjectType() As Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(PathologyRequest)
        End Get
    End Property

#End Region


End Class
