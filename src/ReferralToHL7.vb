''' <summary>
''' Builds one REF^I12 message per addressee into a stream. PrimaryRecipient must be set before
''' GenerateHL7; CopyTo may be empty, which gives no CP segments.
''' </summary>
Public Class ReferralToHL7
    Public PrimaryRecipient As AddBook
    Public CopyTo As New AddBooks

    'Function and property to output the HL7 message
    Public Function GenerateHL7(ByVal msgId As String, ByVal msgFormat As String, ByVal practice As Practice, ByVal patient As PatientDetails, _
                ByVal sender As Staff, ByVal addressee As AddBook, ByVal accountID As String, ByVal data As IO.MemoryStream, ByVal stream As System.IO.Stream) As HL7Data

        'Local variables
        Dim d As New HL7Data

        'Create the complete message
        GenerateMSH(msgId, practice, patient, sender, addressee, stream, d, accountID)
        ' RF1 must run before OBR because it stores d.ReferralID, which OBR writes as placer and
        ' filler order number. The Boolean results of these calls are ignored.
        GenerateRF1(practice, patient, sender, addressee, stream, d)
        GeneratePRD_RP(patient, sender, addressee, stream, d)
        GeneratePRD_RT(patient, sender, addressee, stream, d)
        Dim copy As AddBook
        ' One CP segment is written per CopyTo entry, in collection order.
        For Each copy In CopyTo
            GeneratePRD_CP(patient, sender, addressee, copy, stream, d)
        Next
        GeneratePID(practice, patient, sender, addressee, stream, d)
        GenerateOBR(practice, patient, sender, addressee, stream, d)
        GenerateOBX(msgFormat, data, practice, patient, sender, addressee, stream, d)
        ' PV1 goes last; the base writes nothing here.
        GeneratePV1(patient, sender, addressee, stream, d)
        Return d
    End Function

#Region "General purpose functions"
    ''' <summary>
    ''' Shared by every instance. Once a non-blank value is read it is never refreshed, while a
    ''' blank result is looked up again on each use.
    ''' </summary>
    Public Shared MinorID As String = Nothing
    Protected Sub WriteText(ByVal sb As IO.Stream, ByVal txt As String)
        Dim WriteBuffer As Byte()
        ' Encoding.ASCII turns every character outside 0–127 into "?", so accented names lose
        ' letters.
        WriteBuffer = System.Text.Encoding.ASCII.GetBytes(txt)
        sb.Write(WriteBuffer, 0, WriteBuffer.Length)
    End Sub
    Protected Function GetTitle(ByVal s As String) As String
        ' Example: " Dr. " becomes "Dr".
        Return Trim(s).Replace(".", "")
    End Function
    Protected Function Esc(ByVal s As String) As String
        ' Backslash must be replaced first, otherwise the escapes added below would have their own
        ' backslashes doubled. Example: "A|B^C" becomes "A\F\B\S\C". Nothing is returned
        ' unchanged.
        If s Is Nothing Then Return s
        s = s.Replace("\", "\E\")
        s = s.Replace("|", "\F\")
        s = s.Replace("^", "\S\")
        s = s.Replace("&", "\T\")
        s = s.Replace("~", "\R\")
        Return s
    End Function
    Public Shared Function GetMessageID() As String
        Dim cID As Integer
        Dim sSQL As String
        Dim oDB As HWSCommon.IDBHandler = Nothing
        Dim oResultSet As IDataReader
        ' gen_id increments the Firebird sequence and returns the new value, so every call
        ' consumes a number even if the message is never sent.
        sSQL = "select gen_id(SEQ_HL7CTROL,1) from rdb$database"
        oDB = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
        Try
            oResultSet = oDB.executeQry(sSQL)
            If oResultSet.Read Then
                cID = oResultSet(0)
            Else
                Throw New Exception("Error generating claim id")
            End If
            oResultSet.Close()
            ' The handler is freed on both paths, and the exception is rethrown unchanged.
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(oDB, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(oDB, True)
            Throw
        End Try
        If Trim(MinorID) = "" Then
            MinorID = SystemSettingDBLayer.GetMinorID
        End If
        Dim stamp As DateTime = Now
        If Trim(MinorID) = "" Then
            ' The millisecond is zero-padded to three digits. Example: at 14 March 09:26:53.007
            ' with sequence 42 and no MinorID, the result is "0314092653" & "007" & "42" =
            ' "031409265300742".
            Return stamp.ToString("MMddHHmmssfff") & cID
        Else
            Return MinorID & stamp.ToString("MMddfff") & cID
        End If
    End Function
    Private Function GetNewReferral() As String
        Dim cID As Integer
        Dim sSQL As String
        Dim oDB As HWSCommon.IDBHandler
        Dim oResultSet As IDataReader
        ' This is a separate sequence from message IDs, so referral and message numbers advance
        ' independently.
        sSQL = "select gen_id(SEQ_HL7REF,1) from rdb$database"
        oDB = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
        Try
            oResultSet = oDB.executeQry(sSQL)
            If oResultSet.Read Then
                cID = oResultSet(0)
            Else
                Throw New Exception("Error generating claim id")
            End If
            oResultSet.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(oDB, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(oDB, True)
            Throw
        End Try
        Return cID
    End Function
#End Region

#Region "MSH Segment"
    Protected Overridable Function GetReceivingFacility(ByVal addressee As AddBook) As String
        ' Called after the start of MSH is already written, so throwing leaves a partial segment
        ' in the stream.
        If Trim(addressee.MessageId) = "" Then
            Throw New Exception("Missing Messaging ID for the addressee")
        End If
        Return addressee.MessageId
    End Function
    Protected Overridable Function GenerateMSH(ByVal msgId As String, ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, _
                                               ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data, ByVal accountID As String) As Boolean
        ' The "|" after MSH is MSH-1 and "^~\&" is MSH-2, which are the delimiters Esc assumes.
        ' Counting separators, the account ID lands in MSH-4, "CIS" in MSH-5 and the receiving
        ' facility in MSH-6.
        WriteText(sb, "MSH|^~\&|GPComplete v" & EmailLetter.SwVerionNo & "|")               'Segment ID and the separator
        'Changes made in MSH D.6- sending Account  ID 
        If Trim(accountID) <> "" Then
            WriteText(sb, accountID & "|CIS|")          'Sending app and facility
        Else
            WriteText(sb, "GPComplete^^|CIS|")          'Sending app and facility
        End If
        WriteText(sb, Esc(GetReceivingFacility(addressee)) & "^^")  'Receive app and facility
        WriteText(sb, "|" & Now.ToString("yyyyMMddHHmmss"))     'Date/time message created
        WriteText(sb, "|")                                      'Security (not supplied in GPComplete)
        WriteText(sb, "|REF^I12^REF_I12")                       'Message type - fixed.
        ' Kept in the returned HL7Data as well as written to MSH-10.
        d.MessageControlID = msgId                              'Message ctrl id
        WriteText(sb, "|" & d.MessageControlID)                 'Message ctrl id
        WriteText(sb, "|P")                                     'Processing id P = production.
        WriteText(sb, "|2.3.1^AUS&Australia&ISO3166")           'Version - use 2.3.1 and AUS.
        WriteText(sb, "|")                                      'Sequence number (not supported for this class of HL7 msg)
        WriteText(sb, "|")                                      'Continuation pointer... not supported
        WriteText(sb, "|AL")                                    'accept ack type - machine generated and enchanced so need an ACK.
        WriteText(sb, "|NE")                                    'Apllication ack type - machine generated but don't need an ack.
        WriteText(sb, vbCr)
        Return True
    End Function
#End Region

#Region "RF1 Segment"
    Protected Overridable Function GenerateRF1(ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, _
                                               ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "RF1")                                    'Segment ID
        WriteText(sb, "|P^Pending^HL70283")                     'Referral reason
        WriteText(sb, "|R^Routine^HL70280")                     'Referral urgency
        WriteText(sb, "|GRF^General Referral^HL70281")          'Referral type
        WriteText(sb, "|")                                      'Referral duration
        WriteText(sb, "|O^Outpatient^HL70284")                  'Referral category
        d.ReferralID = GetNewReferral()                         'Referral ID. This and the OBR should link this ref with obs refs and authorisation refs
        If Trim(MinorID) = "" Then
            MinorID = SystemSettingDBLayer.GetMinorID
        End If
        ' RF1-6 joins MinorID and the sequence number with no separator. Example: MinorID "X1" and
        ' referral 57 give "X157^" followed by the escaped practice name.
        WriteText(sb, "|" & MinorID & d.ReferralID & "^" & Esc(practice.Name)) 'Referral ID. This and the OBR should link this ref with obs refs and authorisation refs
        ' RF1-7 is today's date only, with no time.
        WriteText(sb, "|" & Today.ToString("yyyyMMdd"))
        WriteText(sb, vbCr)
        Return True
    End Function
#End Region

#Region "PRD segment"
    'This class is to output the PRD is that there are item PRD |x that indesate that is is the referring doctor. Another deines is the RT
    'Each of the copy is defined as a doctor with an identified. More likely other then RT, each of the identified by will have a
    'CC^AUSHICPR^L. It can put there as many as it could, an the recipient specified here is overidden by the PRD identifier qualifier
    'If not specified look to the copy
    'Look back at the HL7 spec, there is a definiation of a list of partner doctor in the add book. When sending an RT piece, check all
    'the CC in the list, if there is one with the same HIC number the use this as the PRD|
    'the HL7 to Object convert should check if there is a HIC number, and the provider not access to the ADD Book to add to the records.
    Protected Overridable Function GeneratePRD_RP(ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "PRD")                 'Segment ID
        WriteText(sb, "|RP^Referring Provider^HL70286")     'providerID
        WriteText(sb, "|" & Esc(sender.LastName) & "^" & Esc(sender.FirstName) & "^^^" & Esc(GetTitle(sender.Title)) & "^^L")
        WriteText(sb, "|")                                  'Dont know this address
        WriteText(sb, "|")                                  'This phone
        WriteText(sb, "|")                                  'this contact address
        WriteText(sb, "|")                                  'phone number times this day
        ' A sender without a provider number gets an empty PRD-7, but the separator is still
        ' written so the field count stays the same.
        If Trim(sender.ProvNo) <> "" Then
            WriteText(sb, "|" & GetDoctorIdentifierForPRD(sender))    'Doctor identifer
        Else
            WriteText(sb, "|")
        End If
        WriteText(sb, vbCr)
        Return True
    End Function

    ''' <summary>
    ''' The base role has no intended-recipient marker; subclasses can add one per addressee.
    ''' </summary>
    Protected Overridable Function RefferedToID(ByVal addressee As AddBook) As String
        Return "RT^Referred to Provider^HL70286"
    End Function

    Protected Overridable Function ConsultingID(ByVal copy As AddBook, ByVal addressee As AddBook) As String
        Return "CP^Consulting Provider^HL70286"
    End Function

    Protected Overridable Function GeneratePRD_RT(ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "PRD")                 'Segment ID
        ' The role comes from the addressee, but the name and identifier always come from
        ' PrimaryRecipient, so a Nothing PrimaryRecipient throws here.
        WriteText(sb, "|" & RefferedToID(addressee))        'Provider role
        WriteText(sb, "|" & Esc(PrimaryRecipient.LastName) & "^" & Esc(PrimaryRecipient.FirstName) & "^^^" & Esc(GetTitle(PrimaryRecipient.Title)) & "^^L")  'ReferredTo name.
        WriteText(sb, "|")                                  'Dont know this address
        WriteText(sb, "|")                                  'This phone
        WriteText(sb, "|")                                  'this contact address
        WriteText(sb, "|")                                  'phone number times this day
        WriteText(sb, "|" & GetDoctorIdentifierForPRD(PrimaryRecipient))    'Doctor identifer
        WriteText(sb, vbCr)
        Return True
    End Function

    Protected Overridable Function GeneratePRD_CP(ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal copy As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "PRD")                 'Segment ID
        ' ConsultingID receives both the copy and the addressee so an override can flag the copy
        ' this message is going to.
        WriteText(sb, "|" & ConsultingID(copy, addressee))          'Provider role
        WriteText(sb, "|" & Esc(copy.LastName) & "^" & Esc(copy.FirstName) & "^^^" & Esc(GetTitle(copy.Title)) & "^^L")  'ReferredTo name.
        WriteText(sb, "|")                                  'Dont know this address
        WriteText(sb, "|")                                  'This phone
        WriteText(sb, "|")                                  'this contact address
        WriteText(sb, "|")                                  'phone number times this day
        WriteText(sb, "|" & GetDoctorIdentifierForPRD(copy))    'Doctor identifer
        WriteText(sb, vbCr)
        Return True
    End Function

    ''' <summary>
    ''' Provider number plus the UPIN type. A blank number gives an empty string, never a bare
    ''' "^UPIN".
    ''' </summary>
    Protected Overridable Function GetDoctorIdentifierForPRD(ByVal sender As Staff) As String
        If Trim(sender.ProvNo) <> "" Then
            Return sender.ProvNo & "^UPIN"
        Else
            Return ""
        End If
    End Function
    Protected Overridable Function GetDoctorIdentifierForPRD(ByVal addressee As AddBook) As String
        If Trim(addressee.ProvNo) <> "" Then
            Return addressee.ProvNo & "^UPIN"
        Else
            Return ""
        End If
    End Function
#End Region

#Region "PV1 Segment"
    Protected Overridable Function GetDoctorIdentifierForPV1(ByVal sender As Staff) As String
        If Trim(sender.ProvNo) <> "" Then
            Return sender.ProvNo & "^UPIN"
        Else
            Return ""
        End If
    End Function
    Protected Overridable Function GetDoctorIdentifierForPV1(ByVal addressee As AddBook) As String
        If Trim(addressee.ProvNo) <> "" Then
            Return addressee.ProvNo & "^UPIN"
        Else
            Return ""
        End If

    End Function
#End Region

#Region "OBR Segment"
    Protected Overridable Function GetProviderNameForOBR(ByVal sender As Staff) As String
        ' Name only, with no identifier; subclasses may return a full identifier instead.
        Dim st2 As String = Esc(sender.LastName) & "^" & Esc(sender.FirstName) & "^^^" & Esc(GetTitle(sender.Title)) & "^^L"
        Return st2
    End Function
#End Region

#Region "PID Segment"
    Protected Overridable Function GeneratePID(ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, _
                                               ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "PID")                                'Segment ID
        WriteText(sb, "||")                                 'Sequence number and external id
        ' PID-3 carries the practice's own patient number with identifier type MR.
        WriteText(sb, "|" & patient.PatientNumber & "^^^" & Esc(practice.Name) & "^MR^" & Esc(practice.Name))  'Internal patient ID.
        WriteText(sb, "|")                                  'Alternate patient ID (not supported)
        WriteText(sb, "|" & Esc(patient.LastName) & "^" & Esc(patient.FirstName) & "^^^" & Esc(GetTitle(patient.Title)) & "^^L")         'Patient name
        WriteText(sb, "|")                                  'Mother's maiden name - not supported
        WriteText(sb, "|" & patient.DOB.ToString("yyyyMMdd"))  'dob
        ' The comparison is case-sensitive. Only "M" and "F" pass through, "I" maps to "O", and
        ' anything else, including lower case or blank, becomes "U".
        If patient.sex = "M" Or patient.sex = "F" Then    'sex
            WriteText(sb, "|" & patient.sex)                      'sex
        ElseIf patient.sex = "I" Then
            WriteText(sb, "|O")                      'Sex indeterminate
        Else
            WriteText(sb, "|U")                      'Unknown.
        End If
        WriteText(sb, "||")                                 'skip race
        ' Blank address parts still write their ^, so the components keep their positions.
        WriteText(sb, "|" & Esc(patient.Addr1) & "^" & Esc(patient.Addr2) & "^" & Esc(patient.PatientAddressSuburb) & "^" & Esc(patient.State) & "^" & Esc(patient.PatientAddressPostcode) & "^^C")       'Patient address
        ' These seven separators place the Medicare number in PID-19, and the later run of seven
        ' places the DVA number in PID-27. Changing either count shifts both.
        WriteText(sb, "|||||||")                            'Skip telephone and levels of proficiency etc
        ' The extension is sent only together with a number; an extension without a number is
        ' dropped. Example: "1234567890" and "1" give "1234567890/1".
        If Not Trim(patient.medicare) = "" And Not Trim(patient.medicareExt) = "" Then
            WriteText(sb, "|" & patient.medicare & "/" & patient.medicareExt)     'Medicare. 
        ElseIf Not Trim(patient.medicare) = "" Then
            WriteText(sb, "|" & patient.medicare)     'Medicare. 
        Else
            WriteText(sb, "|")
        End If
        WriteText(sb, "|||||||")                            'Skip MC version, country code marital status etc
        If Trim(patient.DVANo) <> "" Then
            WriteText(sb, "|" & patient.DVANo)              'DVA Number
        Else
            WriteText(sb, "|")
        End If
        WriteText(sb, vbCr)
        Return True
    End Function
#End Region

#Region "OBR Segment"
    'Dicem doesnt follow the CA standard
    Protected Overridable Function ClinicalArea() As String
        ' Overridable OBR-24 value; the base always sends PHY.
        Return "PHY"
    End Function

    Protected Overridable Function GetAuthor(ByVal sender As Staff) As String
        If Trim(sender.ProvNo) <> "" Then
            ' Uses & because the identifier sits inside one component of OBR-32, so its parts must
            ' be subcomponents. A blank provider number leaves OBR-32 empty.
            Return sender.ProvNo & "&" & Esc(sender.LastName) & "&" & Esc(sender.FirstName) & "&&&" & Esc(GetTitle(sender.Title)) & "&&&AUSHICPR"
        Else
            Return ""
        End If
    End Function

    Protected Overridable Function GenerateOBR(ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, _
                                               ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "OBR")                'Segment ID
        WriteText(sb, "|")                  'Set ID
        If Trim(MinorID) = "" Then
            MinorID = SystemSettingDBLayer.GetMinorID
        End If
        ' The same ReferralID as RF1-6, but with MinorID as a separate component. OBR-2 and OBR-3
        ' carry identical values.
        WriteText(sb, "|" & d.ReferralID & "^" & Esc(MinorID))       'Placer order number
        WriteText(sb, "|" & d.ReferralID & "^" & Esc(MinorID))       'Filler Order number are the same.
        WriteText(sb, "|GRF^General Referral^HL70281")      'Referral Code
        WriteText(sb, "||")                                 'Timin and item quantity... (Not supported)
        WriteText(sb, "|" & Today.ToString("yyyyMMdd"))     'this date
        ' Counting separators, the requester lands in OBR-16, ClinicalArea in OBR-24, the copy
        ' list in OBR-28 and the author in OBR-32.
        WriteText(sb, "||||||||")                           'Priority, time, order, specimen. roll etc. etc. Not supported
        WriteText(sb, "|" & GetProviderNameForOBR(sender))             'Who did the request
        WriteText(sb, "|")                                  'phone number of the ordering doctor.
        WriteText(sb, "|")                                  'Placer field 1
        WriteText(sb, "|")                                  'Placer field 2
        WriteText(sb, "|")                                  'Filler field 1
        WriteText(sb, "|")                                  'Filler field 2
        WriteText(sb, "|")                                  'Results report/status change date
        WriteText(sb, "|")                                  'Charge to practice
        WriteText(sb, "|" & ClinicalArea())                 'Clinical information required (CARUS or PHY if absence)
        WriteText(sb, "|F")                                 'result status: F for put in
        WriteText(sb, "|")                                  'parent result (obs, not supported)
        WriteText(sb, "|")                                  'quantity
        Dim st1 As String = ""
        ' OBR-28 lists every other recipient of this referral, repeated with ~, leaving out the
        ' current addressee by ID. Example: primary P, copies A and B and addressee A give "P~B";
        ' addressee P gives "A~B".
        If PrimaryRecipient.ID <> addressee.ID Then
            st1 = st1 & GetDoctorIdentifierForPV1(PrimaryRecipient) & "~"
        End If
        Dim copy As AddBook
        For Each copy In CopyTo
            If copy.ID <> addressee.ID Then
                st1 = st1 & GetDoctorIdentifierForPV1(copy) & "~"
            End If
        Next
        ' Trims all trailing ~. A recipient with no identifier still adds an empty repetition
        ' unless it comes at the end.
        st1 = st1.TrimEnd("~")
        WriteText(sb, "|" & st1)
        WriteText(sb, "|")              'parent number
        WriteText(sb, "|")              'transport logistics
        WriteText(sb, "|")              'reson for study
        WriteText(sb, "|" & GetAuthor(sender))          'referring doctor
        WriteText(sb, vbCr)
        Return True
    End Function
#End Region

#Region "OBX Segment"
    Protected Overridable Function GenerateOBX(ByVal msgFormat As String, ByVal data As IO.MemoryStream, ByVal practice As Practice, ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "OBX")                                'Segment ID
        ' The format must be exactly "RTF", "PDF" or "TXT", case-sensitive. Anything else throws
        ' after the earlier segments and "OBX" are already in the stream.
        If msgFormat = "RTF" Then
            WriteText(sb, "|1|ED|RTF^Display format in RTF^AUSPDI||")       'Set ID. type (data), incldued format. Dont have subtype, thats like PHY or CARUS
        ElseIf msgFormat = "PDF" Then
            WriteText(sb, "|1|ED|PDF^Display format in PDF^AUSPDI||")       'Set ID. type (data), incldued format. Dont have subtype, thats like PHY or CARUS
        ElseIf msgFormat = "TXT" Then
            WriteText(sb, "|1|ED|TXT^Display format in TEXT^AUSPDI||")       'Set ID. type (data), incldued format. Dont have subtype, thats like PHY or CARUS
        Else
            Throw New Exception("Invalid Message Format")
        End If
        ' OBX-5 is an ED value made of source, TEXT, format, BASE64 and the data.
        WriteText(sb, Esc(patient.LastName) & ".rtf^TEXT^" & msgFormat & "^BASE64^")               'The data
        data.Seek(0, IO.SeekOrigin.Begin)
        ' Base64 uses only letters, digits, "+", "/" and "=", none of which are HL7 delimiters, so
        ' no escaping is needed. Every 3 bytes become 4 characters, so 30,000 bytes give 40,000.
        Dim st1 As String = Convert.ToBase64String(data.ToArray())
        WriteText(sb, st1)
        WriteText(sb, "|||||")                              'Not Supported.
        ' OBX-11 is status F; the date after the next separators is OBX-14.
        WriteText(sb, "|F")                                'Status (final)
        WriteText(sb, "||")                                 'profection datetime.
        WriteText(sb, "|" & Today.ToString("yyyyMMdd"))
        WriteText(sb, vbCr)
        Return True
    End Function
#End Region

#Region "PV1 segment"
    ''' <summary>
    ''' Only variants that override this emit a PV1 segment.
    ''' </summary>
    Protected Overridable Function GeneratePV1(ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        Return True
    End Function
#End Region
End Class

Public Class ReferralToHL7SM
    Public Shared Function GenerateHL7() As HL7Data
        Return Nothing
    End Function
End Class
