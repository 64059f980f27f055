' Writes an HL7 referral message to a stream as carriage-return-terminated ASCII segments in a
' fixed order: MSH, RF1, a PRD for the provider, a PRD for the addressee, one PRD per extra
' copy-to, PID, OBR, an OBX carrying the Base64 document, and PV1. GenerateHL7 drives the
' sequence. MSH, RF1 and PRD are built as model objects and serialised with ToHL7String, while
' PID, OBR, OBX and PV1 are written field by field through WriteText. The shared HL7Data carries
' values between steps and back to the caller: the message control ID, the referral ID that RF1
' creates and OBR reuses, the filler order number and the completion flag. SetID and ObxID are
' instance fields, so every call on one instance shares them.
Option Strict Off
Option Explicit On 

Imports GPC.SMShared.HL7Model
Imports HWSCommon
Imports HWSCommon.Enums
Imports GPC.SMShared.Common.Enums
Imports GPC.SMShared
Imports System.Text

Public Class HL7GeneratorREF
    Inherits HL7Generator
    ''' <summary>
    ''' SetID restarts at 0 in each GenerateHL7, so every message numbers its OBR from 1.
    ''' ObxID restarts at 0 in each GenerateOBR.
    ''' </summary>
    Dim SetID As Integer = 0
    Dim ObxID As Integer = 0

    ''' <summary>
    ''' Each segment goes to outStream as soon as it is built, so an exception midway leaves a
    ''' partial message in the stream. GenerateComplete is set only after the last segment, so this
    ''' call leaves it unset in that case.
    ''' </summary>
    Public Sub GenerateHL7(ByVal pdfStream As IO.Stream, _
                                  ByVal patient As PatientDetails, _
                                  ByVal addressee As AddBook, _
                                  ByVal primaryRecipient As AddBook, _
                                  ByVal provider As Staff, _
                                  ByVal copyTo As AddBooks, _
                                  ByVal outStream As IO.Stream, _
                                  ByVal hl7Data As HL7Data)
        Dim msg As Byte()
        'msh
        Dim msh As New MSH()
        Dim messageID As String = GetMessageID(Nothing)
        hl7Data.MessageControlID = messageID
        GenerateMSH(msh, SMSettings.SMSetting, addressee, messageID, hl7Data)

        ' Encoding.ASCII replaces each non-ASCII character, such as an accented letter in a name,
        ' with '?' instead of failing.
        msg = System.Text.Encoding.ASCII.GetBytes(msh.ToHL7String & vbCr)
        outStream.Write(msg, 0, msg.Length)

        Dim rf1 As New RF1()
        GenerateRF1(rf1, SMSettings.SMSetting, hl7Data)
        msg = System.Text.Encoding.ASCII.GetBytes(rf1.ToHL7String & vbCr)
        outStream.Write(msg, 0, msg.Length)

        'provider
        Dim prd As New PRD()
        GeneratePRD(prd, provider, hl7Data)
        msg = System.Text.Encoding.ASCII.GetBytes(prd.ToHL7String & vbCr)
        outStream.Write(msg, 0, msg.Length)

        'addressee
        prd = New PRD()
        ' The addressee always gets a PRD with ToRole, written before any copy-to PRDs.
        GeneratePRD(prd, addressee, GPC.SMShared.HL7Model.ProviderRole.ToRole, hl7Data)
        msg = System.Text.Encoding.ASCII.GetBytes(prd.ToHL7String & vbCr)
        outStream.Write(msg, 0, msg.Length)

        'copy to
        Dim otherAddBook As AddBook
        ' Copy-to entries that SameAddr matches to the addressee are skipped, so the addressee
        ' gets only its ToRole PRD. primaryRecipient is not added here, although GenerateOBR lists
        ' it among the result copies.
        For Each otherAddBook In copyTo
            If Not SameAddr(otherAddBook, addressee) Then
                prd = New PRD()
                GeneratePRD(prd, otherAddBook, GPC.SMShared.HL7Model.ProviderRole.CopyToRole, hl7Data)
                msg = System.Text.Encoding.ASCII.GetBytes(prd.ToHL7String & vbCr)
                outStream.Write(msg, 0, msg.Length)
            End If
        Next

        'patient
        GeneratePID(patient, outStream, hl7Data)

        SetID = 0
        ' GenerateOBR must follow GenerateMSH and GenerateRF1. The filler order number it builds
        ' starts with the ReferralID that GenerateRF1 stored on hl7Data.
        GenerateOBR(outStream, provider, addressee, primaryRecipient, copyTo, hl7Data)
        ' GenerateOBX takes a MemoryStream, so pdfStream has to be a MemoryStream at run time.
        ' Option Strict Off lets this narrowing call compile.
        GenerateOBX("PDF", pdfStream, modDeclare.mvar_practice, patient, provider, addressee, outStream, hl7Data)
        GeneratePV1(patient, addressee, provider, outStream, hl7Data)
        hl7Data.GenerateComplete = True
    End Sub

    Protected Sub GenerateMSH(ByVal msh As MSH, _
                              ByVal setting As SMSettings, _
                              ByVal addressee As AddBook, _
                              ByVal messageid As String, _
                              ByVal data As HL7Data)
        msh.SendingApplication = New HD
        With msh.SendingApplication
            .NamespaceID = "GPComplete"
            .UniversalID = "GPComplete"
            .UniversalIDType = "L"
        End With

        'Ignore registering HL7 provider from UI. Just use it to sendout messages to CC
        msh.SendingFacility = New HD
        With msh.SendingFacility
            ' An empty SendingHPIO is filled from the practice's HPIO on the shared settings
            ' object itself. The value therefore stays on SMSettings.SMSetting for later messages,
            ' not just this one.
            If String.IsNullOrEmpty(setting.SendingHPIO) Then
                setting.SendingHPIO = mvar_practice.HPIO
            End If
            .NamespaceID = setting.SendingFacilityName
            .UniversalID = HPIO_ID_PREFIX & setting.SendingHPIO
            .UniversalIDType = "ISO"
        End With

        msh.ReceivingFacility = New HD
        ' The receiving facility is parsed from HL7 text already stored on the addressee, not
        ' assembled from separate fields.
        msh.ReceivingFacility.FromHL7String(addressee.EndpointIdentifierHL7, False)

        msh.MessageControlId = messageid
    End Sub

    Protected Sub GeneratePID(ByVal patient As PatientDetails, _
                              ByVal sb As IO.Stream, _
                              ByVal data As HL7Data)

        ' Each leading '|' opens the next field, so values land by position: PID-1 (1), PID-3
        ' (identifiers), PID-5 (name), PID-7 (birth date), PID-8 (sex), PID-11 (address), PID-13
        ' (home phone) and PID-14 (mobile). In the name, family^given^^^title^^L puts GetTitle's
        ' result in the fifth component and L in the seventh.
        WriteText(sb, "PID")
        WriteText(sb, "|1") 'optional 
        'External ID from Specialist (not mandatory)
        WriteText(sb, "|")
        'Medicare, PVS - mandatory
        WriteText(sb, "|" & HL7Common.GetPatientIdentifiers(patient))
        'Alt pat ID (not mandatory
        WriteText(sb, "|")
        'pat name (extended name) required (family name, middle name and initial if known)
        '+use the preferred name, giver name 1 and title
        WriteText(sb, "|" & Esc(patient.lastName) & "^" & Esc(patient.firstName) & "^^^" & Esc(GetTitle(patient.title)) & "^^L")
        'mother's madien name (not mandatory)
        WriteText(sb, "|")
        ' The birth date carries no time part; for example, 5 March 1970 becomes 19700305.
        WriteText(sb, "|" & patient.DOB.ToString("yyyyMMdd")) '- patient dob necessary 
        WriteText(sb, "|" & patient.sex) '- patient gender mandatory
        'patient alias (name) - not required
        WriteText(sb, "||")

        'patient address (doesn not include post office boxes
        'format- street^alt street^suburb^state^postcode^country^type
        WriteText(sb, "|" & Esc(patient.Addr1) & "^" & Esc(patient.Addr2) & "^" & Esc(patient.PatientAddressSuburb) & "^" & Esc(patient.state) & "^" & Esc(patient.PatientAddressPostcode) & "^AUS^C")
        'patient county code (not required)
        WriteText(sb, "|")
        'home phone/ home fax number - repeats
        '- format- ^PRN^PH ^area city^number^ext^cc QA^~PRN^FAX^#^area city^number^ext^cc QA
        '- Home phone - mandatory (if known)
        WriteText(sb, "|" & HL7Common.GetPatientHomePhone(patient))

        'business phone/ business fax number
        '- format- ^WPN^PH ^area city^number^ext^cc QA^~WPN^FAX^#^area city^number^ext^cc QA
        '- Business phone - mandatory (if known)
        WriteText(sb, "|" & HL7Common.GetPatientMobilePhone(patient))
        'remaining patient fields are left empty
        WriteText(sb, "||||||||||||||||")
        ' The sixteen pipes written just before leave PID-15 through PID-30 empty, and the
        ' carriage return ends the segment.
        WriteText(sb, vbCr)

    End Sub

    Protected Sub GenerateRF1(ByVal rf1 As RF1, ByVal setting As SMSettings, ByVal data As HL7Data)

        ' These RF1 values are constants, so every message is a completed, routine general
        ' referral whatever the input.
        rf1.ReferralStatus = ReferralStatus.ReferralCompleted
        rf1.ReferralPriority = ReferralPriority.Routine
        rf1.ReferralType = ReferralType.GeneralReferral
        rf1.ReferralCategory = ReferralCategory.Both

        ' GetNewReferral is called once per message. The ID is kept on data so GenerateOBR can
        ' reuse it as the first component of the filler order number.
        data.ReferralID = GetNewReferral()
        ' The components are referral ID, escaped practice name, the settings GUID and the type
        ' GUID. The settings GUID is the same in every message, unlike the fresh GUID that OBR
        ' uses.
        rf1.OriginatingReferralID = data.ReferralID & "^" & _
                        Esc(mvar_practice.Name) & "^" & setting.GUID.ToString & "^GUID"

        rf1.EffectiveDate = DateTime.Today

    End Sub

    ''' <summary>
    ''' Uses the first identifier present: the provider number (authority AUSHICPR, type UPIN), else
    ''' the HPII (authority AUSHIC, type NPI), else an empty ID with the name only. For example, a
    ''' ProvNo of 123 gives 123^last^first^^^title^^^AUSHICPR^L^^^UPIN, with the title in the sixth
    ''' component.
    ''' </summary>
    Protected Function GetXCNStaff(ByVal staff As StaffDetails) As String
        If Not String.IsNullOrEmpty(staff.ProvNo) Then
            Return staff.ProvNo & "^" & _
                    staff.lastName & "^" & _
                    staff.firstName & "^^^" & _
                    getTitle(staff.title) & _
                    "^^^AUSHICPR^L^^^UPIN"
        ElseIf Not String.IsNullOrEmpty(staff.HPII) Then
            Return staff.HPII & "^" & _
                    staff.lastName & "^" & _
                    staff.firstName & "^^^" & _
                    getTitle(staff.title) & _
                    "^^^AUSHIC^^^^NPI"
        End If
        Return "^" & staff.lastName & "^" & staff.firstName & "^^^" & getTitle(staff.title) & "^^^^"
    End Function

    ''' <summary>
    ''' A Practice-type entry is checked first and sends its HPIO, with the escaped DisplayCompany
    ''' in the family-name slot and type NOI. The person branches follow the same scheme as
    ''' GetXCNStaff. A SECURE_XML entry with a MessageId is tried after the HPII, using a fixed
    ''' assigning authority whose parts are split by the &amp; subcomponent separator.
    ''' </summary>
    Protected Function GetXCNAddBook(ByVal addressee As AddBook) As String
        If addressee.AddressBookType = AddressBookType.Practice Then
            Return addressee.HPIO & "^" & _
                    Esc(addressee.DisplayCompany) & "^^^^^^^AUSHICPR^L^^^NOI"
        ElseIf Not String.IsNullOrEmpty(addressee.ProvNo) Then
            Return addressee.ProvNo & "^" & _
                    addressee.lastName & "^" & _
                    addressee.firstName & "^^^" & _
                    getTitle(addressee.title) & _
                    "^^^AUSHICPR^L^^^UPIN"
        ElseIf Not String.IsNullOrEmpty(addressee.HPII) Then
            Return addressee.HPII & "^" & _
                    addressee.lastName & "^" & _
                    addressee.firstName & "^^^" & _
                    getTitle(addressee.title) & _
                    "^^^AUSHIC^^^^NPI"
        ElseIf addressee.MessageType = HWSCommon.Enums.AddBookMessageType.SECURE_XML AndAlso _
             Not String.IsNullOrEmpty(addressee.MessageId) Then
            Return addressee.MessageId & "^" & _
                    addressee.lastName & "^" & _
                    addressee.firstName & "^^^" & _
                    getTitle(addressee.title) & _
                    "^^^Medical-Objects&7C3E3682-91F6-11D2-8F2C-444553540000&GUID^L^^^ID"
        End If
        Return "^" & addressee.lastName & "^" & addressee.firstName & "^^^" & getTitle(addressee.title) & "^^^^"
    End Function

    ''' <summary>
    ''' Only the name and identifier come from the staff member. The address, phone, fax and email
    ''' are the practice's, and the role is always FamilyGPRole.
    ''' </summary>
    Protected Sub GeneratePRD(ByVal prd As PRD, ByVal staff As StaffDetails, ByVal data As HL7Data)

        prd.ProviderRole = GPC.SMShared.HL7Model.ProviderRole.FamilyGPRole

        prd.ProviderName = New XPN
        prd.ProviderName.FamilyName = staff.lastName
        prd.ProviderName.GivenName = staff.firstName
        prd.ProviderName.Prefix = GetTitle(staff.title)

        prd.ProviderAddress = New XAD
        prd.ProviderAddress.City = mvar_practice.address.suburb
        prd.ProviderAddress.PostCode = mvar_practice.address.pCode
        prd.ProviderAddress.State = mvar_practice.address.state
        prd.ProviderAddress.StreetAddress = mvar_practice.address.addr1
        prd.ProviderAddress.SecondStreetAddressLine = mvar_practice.address.addr2
        prd.ProviderAddress.Country = Country.Australia

        AddTelecom(prd.ProviderCommunication, mvar_practice.Phone1, TelecomType.PrimaryHome)
        AddTelecom(prd.ProviderCommunication, mvar_practice.Fax, TelecomType.Facsimile)
        AddTelecom(prd.ProviderCommunication, mvar_practice.Email, TelecomType.Internet)
        ' A provider-number identifier wins. The HPII is used only when
        ' GetIdentifierFromProviderNo returns Nothing.
        prd.IdentifierList = GetIdentifierFromProviderNo(staff.ProvNo)
        If prd.IdentifierList Is Nothing Then
            prd.IdentifierList = GetIdentifierFromHPII(staff.HPII)
        End If

        prd.StartDate = DateTime.Today
    End Sub

    Protected Sub GeneratePRD(ByVal prd As PRD, ByVal addressee As AddBook, ByVal role As GPC.SMShared.HL7Model.ProviderRole, ByVal data As HL7Data)

        prd.ProviderRole = role
        prd.ProviderName = New XPN
        ' Practice entries put DisplayCompany in both name parts and leave the prefix unset. This
        ' tests SourceType, whereas GetXCNAddBook tests AddressBookType, so the two can treat one
        ' entry differently.
        If addressee.SourceType = SMSourceType.Practice Then
            prd.ProviderName.FamilyName = addressee.DisplayCompany
            prd.ProviderName.GivenName = addressee.DisplayCompany
        Else
            prd.ProviderName.FamilyName = addressee.lastName
            prd.ProviderName.GivenName = addressee.firstName
            prd.ProviderName.Prefix = GetTitle(addressee.title)
        End If
        prd.ProviderAddress = New XAD
        prd.ProviderAddress.City = addressee.suburb
        prd.ProviderAddress.PostCode = addressee.postcode
        prd.ProviderAddress.State = addressee.state
        prd.ProviderAddress.StreetAddress = addressee.address1
        prd.ProviderAddress.SecondStreetAddressLine = addressee.address2
        prd.ProviderAddress.Country = Country.Australia

        AddTelecom(prd.ProviderCommunication, addressee.WorkPhone, TelecomType.PrimaryHome)
        AddTelecom(prd.ProviderCommunication, addressee.Fax, TelecomType.Facsimile)
        AddTelecom(prd.ProviderCommunication, addressee.Email, TelecomType.Internet)

        ' The identifier is taken from IdentifierListHL7 first, then MessageId, then ProvNo. When
        ' all three are empty, IdentifierList is not assigned.
        If Not String.IsNullOrEmpty(addressee.IdentifierListHL7) Then
            prd.IdentifierList = addressee.IdentifierListHL7
        ElseIf Not String.IsNullOrEmpty(addressee.MessageId) Then
            prd.IdentifierList = addressee.MessageId
        ElseIf Not String.IsNullOrEmpty(addressee.ProvNo) Then
            prd.IdentifierList = addressee.ProvNo
        End If
        prd.StartDate = DateTime.Today
    End Sub

    Protected Sub GenerateOBR(ByVal sb As IO.Stream, _
                              ByVal staff As StaffDetails, _
                              ByVal addressee As AddBook, _
                              ByVal primaryRecipient As AddBook, _
                              ByVal copyTo As AddBooks, _
                              ByVal d As HL7Data)
        Dim otherAddBook As AddBook
        ' SetID numbers this OBR within the message.
        SetID = SetID + 1
        ObxID = 0

        WriteText(sb, "OBR")
        'Observation request set ID (ID incremental base unique)
        WriteText(sb, "|" & SetID)
        'filler order id assigned by app software/ Reference ID
        WriteText(sb, "|")
        ' A fresh GUID on each call keeps the filler order number distinct even when referral IDs
        ' repeat. The value is stored on d for the caller and written to OBR-3, because the empty
        ' write above fills OBR-2.
        d.FillerOrderNumber = d.ReferralID & "^" & _
                        Esc(mvar_practice.Name) & "^" & _
                        Guid.NewGuid.ToString & "^GUID"
        'Placer order id assigned by app software/ Reference ID
        WriteText(sb, "|" & d.FillerOrderNumber)
        WriteText(sb, "|GRF^General Referral^HL70281")
        WriteText(sb, "||")
        WriteText(sb, "|" & Today.ToString("yyyyMMdd"))
        ' Eight pipes leave OBR-8 to OBR-15 empty, so the staff XCN that follows is OBR-16, the
        ' ordering provider.
        WriteText(sb, "||||||||") ' copy to and other fields tt be known
        WriteText(sb, "|" & GetXCNStaff(staff))
        WriteText(sb, "|") ' order contact phone
        WriteText(sb, "|") ' order call back phone
        WriteText(sb, "|") 'order callback email
        WriteText(sb, "|") 'placer field 1
        WriteText(sb, "|") 'placer field 2
        WriteText(sb, "|") 'filler field 1
        WriteText(sb, "|") 'filler field 2
        ' After the seven single pipes above (OBR-17 to OBR-23), PHY lands in OBR-24 and F in
        ' OBR-25.
        WriteText(sb, "|PHY") 'primary result interpreter (mandatory, fix value "PHY")
        WriteText(sb, "|F")
        WriteText(sb, "|") 'parent result
        WriteText(sb, "|") 'QTY/timing
        'copy tos 
        'scheduled primary addressee
        Dim copyTos As String = ""
        ' primaryRecipient and each copy-to entry are added unless SameAddr matches them to the
        ' addressee. A recipient that is both primaryRecipient and in copyTo is listed twice.
        If Not SameAddr(primaryRecipient, addressee) Then
            copyTos = copyTos & GetXCNAddBook(primaryRecipient) & "~"
        End If
        For Each otherAddBook In copyTo
            If Not SameAddr(otherAddBook, addressee) Then
                copyTos = copyTos & GetXCNAddBook(otherAddBook) & "~"
            End If
        Next
        'Remove the last ~
        copyTos = copyTos.TrimEnd(CChar("~"))
        ' TrimEnd has dropped the trailing ~. Two recipients X and Y therefore give X~Y in OBR-28,
        ' and no recipients leave the field empty.
        WriteText(sb, "|" & copyTos)
        WriteText(sb, "|") 'parent
        WriteText(sb, "|") 'transportation mode
        WriteText(sb, "|") 'reason for study
        WriteText(sb, vbCr)

    End Sub

    ''' <summary>
    ''' Writes one encapsulated-data OBX and returns True. A format other than RTF, PDF or TXT
    ''' throws after OBX has already gone to sb, leaving a partial segment in the stream.
    ''' </summary>
    Protected Overridable Function GenerateOBX(ByVal msgFormat As String, _
                                      ByVal data As IO.MemoryStream, _
                                      ByVal practice As Practice, _
                                      ByVal patient As PatientDetails, _
                                      ByVal sender As Staff, _
                                      ByVal addressee As AddBook, _
                                      ByVal sb As IO.Stream, _
                                      ByVal d As HL7Data) As Boolean

        ObxID = ObxID + 1

        WriteText(sb, "OBX")
        Dim text As String
        Dim fileExtension As String = ""

        If msgFormat = "RTF" Then
            WriteText(sb, "|" & ObxID & "|ED|RTF^Display format in RTF^AUSPDI||")
            fileExtension = ".rtf"
        ElseIf msgFormat = "PDF" Then
            ' Only the RTF branch writes ObxID as OBX-1. The PDF and TXT branches write a literal
            ' 1, although ObxID is still advanced.
            WriteText(sb, "|1|ED|PDF^Display format in PDF^AUSPDI||")
            fileExtension = ".pdf"
        ElseIf msgFormat = "TXT" Then
            WriteText(sb, "|1|ED|TXT^Display format in TEXT^AUSPDI||")
            fileExtension = ".txt"
        Else
            Throw New Exception("Invalid Message Format")
        End If

        If msgFormat = "PDF" Then
            ' The value's first component is the escaped last name plus extension: a last name X
            ' gives X.pdf. Type, subtype and Base64 follow, with the data as the fifth component.
            WriteText(sb, Esc(patient.lastName) & fileExtension & "^application^pdf^Base64^")
        Else
            WriteText(sb, Esc(patient.lastName) & fileExtension & "^Text^" & msgFormat & "^Base64^")
        End If

        data.Seek(0, IO.SeekOrigin.Begin)
        ' ToArray copies the whole stream whatever its position. Base64 uses only letters, digits,
        ' +, / and =, none of which is an HL7 delimiter, so it needs no escaping; for example, the
        ' bytes abc encode as YWJj.
        text = Convert.ToBase64String(data.ToArray())
        WriteText(sb, text)

        ' Five pipes leave OBX-6 to OBX-10 empty, so F becomes OBX-11 and the date OBX-14.
        WriteText(sb, "|||||")
        WriteText(sb, "|F")
        WriteText(sb, "||")
        WriteText(sb, "|" & Today.ToString("yyyyMMdd"))
        WriteText(sb, vbCr)
        Return True
    End Function

    Protected Sub GeneratePV1(ByVal patient As PatientDetails, ByVal addressee As AddBook, ByVal staff As StaffDetails, _
                              ByVal sb As IO.Stream, ByVal data As HL7Data)
        ' The six trailing pipes open PV1-8, so the addressee XCN, written with no leading pipe,
        ' is the referring doctor. The staff XCN follows as PV1-9, and PV1-2 is patient class O.
        WriteText(sb, "PV1|1|O||||||")
        WriteText(sb, GetXCNAddBook(addressee))
        WriteText(sb, "|" & GetXCNStaff(staff))
        WriteText(sb, vbCr)
    End Sub

End Class
