' Builds an HL7 ORM^O01 pathology order for one request and writes it as ASCII text to a stream
' supplied by the caller. It returns an HL7Data object that carries the identifiers it used.
' GenerateHL7 drives the process: it loads the request, practice, patient and doctor, then takes
' the next sequence number, which also fills in the receiving application and facility on the
' HL7Data. It then emits MSH, PID and PV1, one ORC/OBR pair per issued request plus one for any
' free-text request, and a closing BLG. The HL7Data object is shared state: MSH stores the
' transmission time that ORC reuses, OBR stamps each request's placer number, and UpdateDB finally
' saves those values against the request rows.
Imports System.Text
Imports System.IO
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

Public Class EorderPath
    Public PrimaryRecipient As AddBook
    Public CopyTo As New AddBooks
    ''' <summary>
    ''' Fallback placer facility, used wherever a practice has a null or empty MinorID. Because it
    ''' is Shared, one value applies to every instance.
    ''' </summary>
    Public Shared DefaultMinorID As String = Nothing
    ''' <summary>
    ''' Segments reach the stream in call order: MSH, PID, PV1, the ORC/OBR pairs, then BLG. msgId
    ''' becomes the message control ID, and requestID is also the placer group number. If any step
    ''' before UpdateDB throws, the exception reaches the caller, and the stream may already hold
    ''' part of a message.
    ''' </summary>
    Public Function GenerateHL7(ByVal msgId As String, ByVal requestID As Integer, ByVal EorderTypeId As Integer, ByVal practiceId As Integer, ByVal stream As System.IO.Stream) As AllDataObjects.HL7Data
        Dim d As New AllDataObjects.HL7Data
        Dim pathReq As PathologyRequest = PathologyRequestFactory.GetRequestByID(requestID)
        Dim pathology As Pathology = pathReq.RequestPathology
        Dim pat As PatientDetails
        Dim pd As Practice = PracticeFactory.getPracticeById(practiceId)
        Dim sender As StaffDetails = StaffFactory.getStaffByCode(pathReq.DoctorCode)
        Dim i As Integer
        Dim req As RequestsIssued
        pat = PatientDBLayer.getPatientDetailsByID(pathReq.PatientID)
        d.MessageControlID = msgId
        ' Must run before GenerateMSH. Besides returning the sequence number, it copies the
        ' receiving application and facility into d, and MSH writes those out.
        d.SequenceNo = GetSequenceNo(pathology.EorderPathType, d)
        Dim minorId As String = pd.MinorID
        If String.IsNullOrEmpty(minorId) Then
            minorId = DefaultMinorID
        End If
        d.PlacerFacility = minorId
        d.PlacerGroupNoOnly = requestID
        ' Example: request 512 with minor ID "AB^C" gives "512^AB\S\C", because Esc turns the HL7
        ' component separator into its escape sequence.
        d.PlacerGroupNoFull = requestID & "^" & Esc(minorId)
        GenerateMSH(d.MessageControlID, pd, pat, sender, stream, d, EorderTypeId)
        GeneratePID(pd, pat, sender, stream)
        GeneratePV1(pathReq, pd, pat, sender, stream)
        ' OBR set IDs and placer-number suffixes start at 1 and rise by one per issued request.
        ' With two issued requests, the free-text entry below becomes number 3.
        i = 1
        Dim reqRow As RequestsIssuedCollection = RequestsIssuedDBLayer.getRequestsIssuedbyID(requestID)
        Dim obsList As ObservationsIssuedCollection = ObservationsIssuedDBLayer.getObservationsIssuedbyID(requestID)
        For Each req In reqRow
            GenerateORC(pathReq, i, req, obsList, pd, pat, sender, stream, d)
            GenerateOBR(pathReq, i, req, obsList, pd, pat, sender, stream, d)
            i += 1
        Next
        ' Free text is sent as one extra ORC/OBR pair under the fixed code ZZZZ. This pair is not
        ' in reqRow, so UpdateDB stores no placer number for it.
        If Not String.IsNullOrEmpty(pathReq.TextRequest) Then
            Dim req1 As New RequestsIssued
            req1.RequestCode = "ZZZZ"
            req1.RequestName = pathReq.TextRequest
            req1.RequestCodeType = "SCT-RCPA"

            GenerateORC(pathReq, i, req1, obsList, pd, pat, sender, stream, d)
            GenerateOBR(pathReq, i, req1, obsList, pd, pat, sender, stream, d)
        End If
        GenerateBLG(pathReq, pd, pat, sender, stream)
        ' Runs last because it saves the req.PlacerNo values that GenerateOBR sets. Any database
        ' error is discarded here, so the message and d are still returned even if the request
        ' rows were not updated.
        Try
            UpdateDB(pathReq, reqRow, d)
        Catch ex As Exception

        End Try
        Return d
    End Function
    ''' <summary>
    ''' Marks the request with upload status 'U' and stores the message control ID, sequence number
    ''' and placer group number. It then writes each issued request's placer number, matched by
    ''' request ID and RequestMasterID. Single quotes are doubled before values go into the SQL
    ''' literals. All statements share one pooled handler, which is released with False after
    ''' success and True after an error; the error itself is not rethrown.
    ''' </summary>
    Private Sub UpdateDB(ByVal pathReq As PathologyRequest, ByVal requestIssued As RequestsIssuedCollection, ByVal d As AllDataObjects.HL7Data)
        Dim db As IDBHandler
        Dim sSQL As String
        db = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            sSQL = "UPDATE PD_REQUEST set PD_REQUEST_UPLOAD_STATUS = 'U', PD_REQUEST_UP_MESSAGE_ID = '" & Replace(d.MessageControlID, "'", "''") & "', PD_REQUEST_UP_SEQ_NO = " & d.SequenceNo & ", PD_REQUEST_UP_PLACER_GROUP_NO = '" & Replace(d.PlacerGroupNoOnly, "'", "''") & "'"
            sSQL &= " where PD_REQUEST_ID = " & pathReq.ID
            db.executeCmd(sSQL)
            For Each req As RequestsIssued In requestIssued
                sSQL = "UPDATE PD_REQUEST_ISSUED SET PD_REQUEST_UP_PLACER_NO = '" & Replace(req.PlacerNo, "'", "''") & "'"
                sSQL &= " where PD_REQUEST_ID = " & pathReq.ID & " and PD_REQUEST_MASTER_ID = " & req.RequestMasterID
                db.executeCmd(sSQL)
            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Reads FILEPREFIX for one EORDER_PATH_TYPE row. Returns Nothing when no row matches or when
    ''' any step throws, since the exception is caught and not rethrown.
    ''' </summary>
    Public Shared Function GetFilePrefix(ByVal pathTypeId As Integer)
        Dim dbcon As FbConnection = New FbConnection(FBDBHandler.connStr)
        Dim dbcmd As FbCommand
        Dim dbtrx As FbTransaction
        Dim dataReader As FbDataReader
        Dim filePrefix As String = Nothing
        Try
            dbcon.Open()
            dbtrx = dbcon.BeginTransaction
            dbcmd = New FbCommand("", dbcon, dbtrx)
            dbcmd.CommandText = "select FILEPREFIX from EORDER_PATH_TYPE where EORDER_PATH_TYPE_ID = @pathTypeId"
            dbcmd.Parameters.AddWithValue("@pathTypeId", pathTypeId)
            dataReader = dbcmd.ExecuteReader
            If dataReader.Read Then
                filePrefix = dataReader.GetString(0)
            End If
            dbtrx.Commit()
            dbcon.Close()
        Catch ex As Exception
            If Not dbtrx Is Nothing Then dbtrx.Rollback()
        Finally
            dbcon.Close()
        End Try
        Return filePrefix
    End Function

    ''' <summary>
    ''' Calls the EORDER_PATH_SEQ_NO selectable procedure inside a serializable transaction. It
    ''' returns the first column of the first row, or 0 when the procedure returns no row. As a side
    ''' effect, non-null default receiving application and facility values are copied into d; a null
    ''' leaves the existing value. Errors roll back and are rethrown, so GenerateHL7 stops instead
    ''' of sending a message without a sequence number.
    ''' </summary>
    Public Function GetSequenceNo(ByVal pathTypeId As Integer, ByVal d As AllDataObjects.HL7Data) As Integer
        Dim dbcon As FbConnection = New FbConnection(FBDBHandler.connStr)
        Dim dbcmd As FbCommand
        Dim dbtrx As FbTransaction
        Dim dataReader As FbDataReader
        Dim i As Integer
        Try
            dbcon.Open()
            dbtrx = dbcon.BeginTransaction(IsolationLevel.Serializable)
            dbcmd = New FbCommand("", dbcon, dbtrx)
            dbcmd.CommandText = "select EORDER_PATH_SEQ_NO,DEFAULT_RECEIVE_APP,DEFAULT_RECEIVE_FAC,DEFAULT_VER_ID from EORDER_PATH_SEQ_NO(@pathTypeId)"
            dbcmd.Parameters.AddWithValue("@pathTypeId", pathTypeId)
            dataReader = dbcmd.ExecuteReader
            If dataReader.Read Then
                i = dataReader.GetInt32(0)
                If Not dataReader.IsDBNull(1) Then
                    d.ReceiveApp = dataReader.GetString(1)
                End If
                If Not dataReader.IsDBNull(2) Then
                    d.ReceiveFacility = dataReader.GetString(2)
                End If
            End If
            dbtrx.Commit()
            dbcon.Close()
        Catch ex As Exception
            If Not dbtrx Is Nothing Then dbtrx.Rollback()
            Throw
        Finally
            dbcon.Close()
        End Try
        Return i
    End Function

#Region "Message Generation"

    Protected Sub WriteText(ByVal sb As Stream, ByVal txt As String)
        ' Encoding.ASCII replaces every character outside 7-bit ASCII with "?", so names with
        ' accented letters reach the stream altered.
        Dim info As Byte() = Encoding.ASCII.GetBytes(txt)
        sb.Write(info, 0, info.Length)
    End Sub

    Protected Function GetTitle(ByVal s As String) As String
        ' Trims the value and drops every period, so " Dr. " becomes "Dr".
        Return Trim(s).Replace(".", "")
    End Function
    ''' <summary>
    ''' Applies HL7 escape sequences to free-text values. The backslash must be replaced first; if
    ''' it were replaced later, it would re-escape the sequences already inserted, turning "|" into
    ''' "\E\F\E\". Unlike HL7Common.Esc, this version also flattens line breaks: CR becomes a space
    ''' and LF is dropped, so "a" CR LF "b" becomes "a b".
    ''' </summary>
    Protected Function Esc(ByVal s As String) As String
        If s Is Nothing Then
            Return s
        End If
        s = s.Replace("\", "\E\")
        s = s.Replace("|", "\F\")
        s = s.Replace("^", "\S\")
        s = s.Replace("&", "\T\")
        s = s.Replace("~", "\R\")
        s = s.Replace(vbCr, " ")
        s = s.Replace(vbLf, "")
        Return s
    End Function

    ''' <summary>
    ''' Builds a message ID from the next SEQ_HL7CTROL generator value plus the current time. If the
    ''' query fails or returns no row, the pooled handler is released and the exception is rethrown.
    ''' </summary>
    Public Function GetMessageID(ByVal prac As Practice) As String
        Dim sqlCmd As String = "select gen_id(SEQ_HL7CTROL,1) from rdb$database"
        Dim db As IDBHandler
        Dim dr As IDataReader
        Dim idVal As Integer
        db = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            dr = db.executeQry(sqlCmd)
            If dr.Read Then
                idVal = dr(0)
            Else
                Throw New Exception("Error generating claim id")
            End If
            dr.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw
        Finally

        End Try
        Dim minorId As String = prac.MinorID
        If String.IsNullOrEmpty(minorId) Then
            minorId = DefaultMinorID
        End If
        ' Trim of Nothing yields an empty string, so this branch runs when both the practice and
        ' the default minor ID are empty or blank. Each Now call reads the clock separately, so
        ' the date, time and millisecond parts can come from slightly different instants.
        If Trim(minorId) = "" Then
            ' Millisecond is zero-padded to three digits, so 7 ms adds "007". With minor ID "XYZ", 45
            ' ms and generator value 1203, the result is "XYZ", then four MMdd digits, then
            ' "0451203".
            Return (Now.ToString("MMddHHmmss") & Now.Millisecond.ToString("000") & idVal)
        Else
            Return minorId & Now.ToString("MMdd") & Now.Millisecond.ToString("000") & idVal
        End If

    End Function

    ''' <summary>
    ''' Writes the header segment. The fixed text after "MSH" sets the field separator and the HL7
    ''' encoding characters, which is why Esc escapes exactly those characters elsewhere. The
    ''' transmission time is stored in d here and reused by GenerateORC, so this must run before any
    ''' ORC. The receiving application and facility come from GetSequenceNo and are written
    ''' unescaped.
    ''' </summary>
    Protected Overridable Function GenerateMSH(ByVal msgId As String, ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, ByVal sb As Stream, ByVal d As HL7Data, ByVal EorderTypeId As Integer) As Boolean
        Dim minorId As String = practice.MinorID
        If String.IsNullOrEmpty(minorId) Then
            minorId = DefaultMinorID
        End If
        WriteText(sb, "MSH|^~\&|GPComplete v" & EmailLetter.SwVerionNo) 'no escape
        WriteText(sb, "|" & minorId) 'no escape, practice Minor Id
        WriteText(sb, "|" & d.ReceiveApp) 'no need to escape
        WriteText(sb, "|" & d.ReceiveFacility) 'no need to escape
        d.DateOfTransmition = DateAndTime.Now.ToString("yyyyMMddHHmmss")
        WriteText(sb, "|" & d.DateOfTransmition)
        WriteText(sb, "|")
        WriteText(sb, "|ORM^O01")
        d.MessageControlID = msgId
        WriteText(sb, "|" & d.MessageControlID) 'no escape
        WriteText(sb, "|P")
        ' An EorderTypeId of 100 sends the bare version number. Every other value adds the country
        ' qualifier as subcomponents.
        If EorderTypeId = 100 Then
            WriteText(sb, "|2.3.1") 'get version id
        Else
            WriteText(sb, "|2.3.1^AUS&Australia&ISO3166") 'get version id
        End If
        WriteText(sb, "|" & d.SequenceNo)
        WriteText(sb, "|") 'continuation
        WriteText(sb, "|AL")
        WriteText(sb, "|NE")
        WriteText(sb, "|AU")
        WriteText(sb, "|") 'character set
        WriteText(sb, "|") 'principal language of message
        WriteText(sb, "|") 'alternate character set handling schem
        WriteText(sb, vbCr)
        Return True
    End Function

    ''' <summary>
    ''' Writes the patient segment: identifiers from HL7Common (Medicare, DVA, then IHI), the
    ''' practice's patient number as the MR identifier, name, birth date, sex, address and phones.
    ''' </summary>
    Protected Overridable Function GeneratePID(ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, ByVal sb As Stream) As Boolean
        WriteText(sb, "PID")
        WriteText(sb, "|1")
        WriteText(sb, "|") 'patient ID || deprecated
        WriteText(sb, "|" & HL7Common.GetPatientIdentifiers(patient)) 'patient ID || Repeatable
        WriteText(sb, "|" & patient.PatientNumber & "^^^" & Esc(practice.Name) & "^MR^" & Esc(practice.Name))
        WriteText(sb, "|" & Esc(patient.LastName) & "^" & Esc(patient.FirstName) & "^^^" & Esc(GetTitle(patient.Title)) & "^^L") 'patient name
        WriteText(sb, "|")
        WriteText(sb, "|" & patient.DOB.ToString("yyyyMMdd")) 'datetime of birth
        If patient.sex = "M" Or patient.sex = "F" Then
            WriteText(sb, "|" & patient.sex) 'administrativesex
        ElseIf patient.sex = "I" Then
            WriteText(sb, "|O") 'administrativesex
        Else
            WriteText(sb, "|U") 'administrativesex
        End If
        WriteText(sb, "||")
        WriteText(sb, "|" & Esc(patient.Addr1) & "^" & Esc(patient.Addr2) & "^" & Esc(patient.PatientAddressSuburb) & "^" & Esc(patient.State) & "^" & Esc(patient.PatientAddressPostcode) & "^^C") 'patient address
        WriteText(sb, "|") ' county code || deprecated
        ' A patient without a phone yields Nothing, which & treats as an empty string, so the
        ' field is left empty.
        WriteText(sb, "|" & HL7Common.GetPatientHomePhone(patient))
        WriteText(sb, "|" & HL7Common.GetPatientMobilePhone(patient))
        WriteText(sb, "||||||||||||||||")
        WriteText(sb, vbCr)
        Return True
    End Function

    ''' <summary>
    ''' Writes the visit segment as an outpatient visit, with the ordering doctor as both the
    ''' attending and the referring doctor.
    ''' </summary>
    Protected Overridable Function GeneratePV1(ByVal pathReq As PathologyRequest, ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, ByVal sb As Stream) As Boolean
        WriteText(sb, "PV1") 'segment ID
        WriteText(sb, "|1") 'sequence no
        WriteText(sb, "|O") 'patientclassone
        WriteText(sb, "|") 'assined patient location
        WriteText(sb, "|") 'admission type
        WriteText(sb, "|") 'reserved for nhis
        WriteText(sb, "|") 'wrongroup
        WriteText(sb, "|") 'temporary location
        WriteText(sb, "|" & HL7Common.GetProviderIdentifier(sender)) 'attending doctor
        WriteText(sb, "|" & HL7Common.GetProviderIdentifier(sender)) 'referringdoctor
        WriteText(sb, "|") 'consulting doctor
        WriteText(sb, "|") 'hospital service
        WriteText(sb, "|") 'temp location
        WriteText(sb, "|") 'preadmit test indicator
        WriteText(sb, "|") 'readmission indicator
        WriteText(sb, "|") 'admit source
        WriteText(sb, "|") 'ambulation status
        WriteText(sb, "|") 'vip indicator
        WriteText(sb, "|") 'admitting doctor
        WriteText(sb, "|") 'patienttypes
        ' Bulk-billed requests put BULKBILL in the last field; all others leave it empty.
        ' GenerateBLG makes the same choice.
        If pathReq.IsDB Then
            WriteText(sb, "|BULKBILL")
        Else
            WriteText(sb, "|")
        End If
        WriteText(sb, vbCr)
        Return True
    End Function

    ''' <summary>
    ''' Writes a new-order control segment for OBR number obrNo. The placer order number is the
    ''' group number, a hyphen and obrNo, qualified by the minor ID; group 512, the third request
    ''' and minor ID AB give "512-3^AB". It reuses d.DateOfTransmition, so GenerateMSH must have run
    ''' first.
    ''' </summary>
    Protected Overridable Function GenerateORC(ByVal pathReq As PathologyRequest, ByVal obrNo As Integer, ByVal req As RequestsIssued, ByVal obs As ObservationsIssuedCollection, ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, ByVal sb As Stream, ByVal d As HL7Data) As Boolean
        Dim minorId As String = practice.MinorID
        If String.IsNullOrEmpty(minorId) Then
            minorId = DefaultMinorID
        End If
        WriteText(sb, "ORC") 'segment name
        WriteText(sb, "|NW")
        WriteText(sb, "|" & d.PlacerGroupNoOnly & "-" & obrNo & "^" & minorId) 'placeorder
        WriteText(sb, "|") 'filler order
        WriteText(sb, "|" & d.PlacerGroupNoOnly) 'placer group number
        WriteText(sb, "|IP") ' orderstatus
        WriteText(sb, "|") 'response value
        WriteText(sb, "|") 'quantit/timing
        WriteText(sb, "|") 'parent
        WriteText(sb, "|" & d.DateOfTransmition) 'datetimeoftran
        WriteText(sb, "|") 'entered by
        WriteText(sb, "|") 'verified by
        WriteText(sb, "|" & HL7Common.GetProviderIdentifier(sender))
        WriteText(sb, "|") 'order callback number
        WriteText(sb, "|" & HL7Common.GetContactPhone(practice))
        WriteText(sb, "|")
        WriteText(sb, vbCr)
        Return True
    End Function

    ''' <summary>
    ''' Joins observation names, each followed by "; ". Names A and B give "A; B; ", and an empty
    ''' collection gives "".
    ''' </summary>
    Private Function getObservations(ByVal o As ObservationsIssuedCollection) As String
        Dim ret As String = ""
        For i As Integer = 0 To o.Count - 1
            ret &= o(i).ObservationName & "; "
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Writes the observation request segment for one requested test. It also sets req.PlacerNo to
    ''' the same group-number-hyphen-obrNo value, without the minor ID, so that UpdateDB can save
    ''' it.
    ''' </summary>
    Protected Overridable Function GenerateOBR(ByVal pathReq As PathologyRequest, ByVal obrNo As Integer, ByVal req As RequestsIssued, ByVal obs As ObservationsIssuedCollection, ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, ByVal sb As Stream, ByVal d As HL7Data) As Boolean
        Dim minorId As String = practice.MinorID
        If String.IsNullOrEmpty(minorId) Then
            minorId = DefaultMinorID
        End If
        WriteText(sb, "OBR") 'segment ID
        WriteText(sb, "|" & obrNo)
        WriteText(sb, "|" & d.PlacerGroupNoOnly & "-" & obrNo) 'placerordernumber
        req.PlacerNo = d.PlacerGroupNoOnly & "-" & obrNo
        WriteText(sb, "|") 'fillerorderno
        WriteText(sb, "|" & Esc(req.RequestCode) & "^" & Esc(req.RequestName) & "^" & req.RequestCodeType) 'universal service identifier
        WriteText(sb, "||") 'requested performed date/time
        ' The requested date is today's date only, taken separately from the MSH timestamp.
        WriteText(sb, "|" & System.DateTime.Today.ToString("yyyyMMdd")) 'requested observation date/time
        WriteText(sb, "|||||") 'sampling control
        ' Observation names and the request notes share one field. Names A and B with notes N give
        ' "A; B;  N" before escaping, and Esc also flattens any line breaks in the notes.
        WriteText(sb, "|" & Esc(getObservations(obs) & " " & pathReq.Notes)) 'clinincal information 
        WriteText(sb, "||") 'recieved specimen date/time
        WriteText(sb, "|" & HL7Common.GetProviderIdentifier(sender)) 'ordering provider
        WriteText(sb, "|") 'order callback number
        WriteText(sb, "|") 'place the order
        WriteText(sb, "|") 'releventcliincal information
        WriteText(sb, "|") 'specimen received date/time
        WriteText(sb, "|") 'specimen source
        WriteText(sb, "|") 'results rpt status change - date/time
        WriteText(sb, "|") 'charge to practice
        WriteText(sb, "|") 'diagnostic service secion id
        WriteText(sb, "|") 'result status
        WriteText(sb, "|")
        WriteText(sb, "|")
        Dim strCopyTo As String = ""
        Dim aryCopyTo As New List(Of String)
        ' Copy recipients whose address book ID is zero or less, or whose entry is not found, are
        ' skipped. The rest are joined with the "~" repetition separator, and the field stays
        ' empty when none remain.
        For Each c As RequestCopy In pathReq.Copies
            If c.AddBookID > 0 Then
                Dim add As AddBook = AddBookDbLayer.getAddressBookById(c.AddBookID)
                If Not add Is Nothing Then
                    aryCopyTo.Add(HL7Common.GetProviderIdentifier(add))
                End If
            End If
        Next
        If aryCopyTo.Count > 0 Then
            strCopyTo = String.Join("~", aryCopyTo.ToArray)
        End If
        WriteText(sb, "|" & strCopyTo) 'copy to
        WriteText(sb, "|") 'parent
        WriteText(sb, "|") 'transportation mode
        WriteText(sb, "|") 'reason for study
        WriteText(sb, "|") 'principal result interpreter
        WriteText(sb, vbCr)
        Return True
    End Function

    ''' <summary>
    ''' Writes the billing segment. As in PV1, BULKBILL appears only for bulk-billed requests.
    ''' </summary>
    Protected Overridable Function GenerateBLG(ByVal pathReq As PathologyRequest, ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, ByVal sb As Stream) As Boolean
        WriteText(sb, "BLG")
        WriteText(sb, "|R")
        If pathReq.IsDB Then
            WriteText(sb, "|BULKBILL")
        Else
            WriteText(sb, "|")
        End If
        Return True
    End Function
#End Region

End Class
