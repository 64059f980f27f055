' Serialises prescriptions into eRx ePrescription XML for creating, amending, ceasing and
' cancelling scripts and for reissuing tokens. Each public writer follows the same order:
' WriteHeaders opens the root element, WriteETPIdentifiers adds identifiers, and an Items element
' wraps the items. The writer then closes Items, the root and the document before flushing.
' WriteItem nests one item's Patient, Clinician and PrescribedItem blocks plus token data inside
' Content, then adds Tags. The base class leaves the identifier and token hooks empty, and the
' derived class fills them with conformance identifiers, the script Uri and electronic addresses.
Option Explicit On
Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Public Class PrescriptionErxEPrescXML
    Inherits PrescriptionErxXML
    ''' <summary>
    ''' Written as CreatorConformanceId in every ETPIdentifiers block this class emits.
    ''' </summary>
    Public Shared ERX_CONFORMANCE_ID As String = "SpecialistComplete|25.1"

    ''' <summary>
    ''' Fills the identifier hook that the base class leaves empty. The Uri is built by replacing
    ''' the &lt;SCID&gt; placeholder in the test or live template, chosen by the shared ERXTEST
    ''' flag.
    ''' </summary>
    Public Overrides Sub WriteETPIdentifiers(ByVal x As XmlTextWriter, ByVal scid As String)
        x.WriteStartElement("ETPIdentifiers")
        x.WriteElementString("CreatorConformanceId", ERX_CONFORMANCE_ID)
        x.WriteElementString("RepeatCreatorConformanceId", "")
        x.WriteElementString("DispenserConformanceId", "")
        x.WriteElementString("EPresUniqueNumber", scid)
        x.WriteElementString("OriginalRepositorySoftUniqueId", "")
        x.WriteElementString("RepositorySoftUniqueId", "")
        If ERXTEST Then
            x.WriteElementString("Uri", EPRESC_URL_TEST.Replace("<SCID>", scid))
        Else
            x.WriteElementString("Uri", EPRESC_URL.Replace("<SCID>", scid))
        End If

        x.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Emits TokenMetadata with one ElectronicAddress per entry. Only sms addresses are typed sms,
    ''' and every other address type is written as email. A Nothing or empty list writes no element
    ''' at all, so Content then holds no token block.
    ''' </summary>
    Protected Overrides Sub WriteToken(ByVal x As XmlTextWriter, ByVal tokens As List(Of AllDataObjects.ElectronicAddress))
        If Not tokens Is Nothing AndAlso tokens.Count > 0 Then
            x.WriteStartElement("TokenMetadata")
            x.WriteStartElement("ElectronicAddresses")
            For Each tk As ElectronicAddress In tokens
                x.WriteStartElement("ElectronicAddress")
                If tk.AddressType = ElectronicAddressType.sms Then
                    x.WriteElementString("Type", "sms")
                Else
                    x.WriteElementString("Type", "email")
                End If
                x.WriteElementString("Value", tk.Value)
                x.WriteEndElement()
            Next
            x.WriteEndElement()

            x.WriteEndElement()
        End If
    End Sub

End Class

Public Class PrescriptionErxXML
    ''' <summary>
    ''' Shared across all instances: when True, the derived identifier writer builds the Uri from
    ''' EPRESC_URL_TEST instead of EPRESC_URL.
    ''' </summary>
    Public Shared ERXTEST As Boolean = False
    Public Shared EnableErx As Boolean = False
    Protected Shared TAG_EPRESCRIPTION As String = "ePrescription"
    ''' <summary>
    ''' Default namespace of the root element. WriteRetrivePrescForAmend hard-codes the same value,
    ''' and WriteAmendRx strips its declaration from raw token data.
    ''' </summary>
    Protected Shared TAG_EPRESCRIPTION_NS As String = "http://erx.com.au/integration/v1"
    Protected Shared TAG_SCID As String = "SCID"

    ''' <summary>
    ''' The &lt;SCID&gt; placeholder is replaced with the script identifier when the Uri element is
    ''' written.
    ''' </summary>
    Public Shared EPRESC_URL As String = "https://ausscripts.erx.com.au/scripts/<SCID>"
    Public Shared EPRESC_URL_TEST As String = "https://egw-etp-int-qrcode-web-au-se.azurewebsites.net/<SCID>"


    ''' <summary>
    ''' Normalises a numeric field by trimming it and removing every space, so "12 34" becomes
    ''' "1234". A blank or Nothing input becomes "0", because VB Trim returns an empty string for
    ''' Nothing, so the element is never empty.
    ''' </summary>
    Private Function GetXMLNumber(ByVal str As String) As String
        str = Trim(str).Replace(" ", "")
        If str = "" Then
            Return "0"
        End If
        Return str
    End Function

    Protected Function GetXMLDateTime(ByVal dt As Date) As String
        ' The round-trip "o" format keeps fractional seconds and, for local or UTC values, the
        ' offset or Z marker.
        Return dt.ToString("o")
    End Function

    Protected Function GetXMLDate(ByVal dt As Date) As String
        ' Date only, with no time or offset.
        Return dt.ToString("yyyy-MM-dd")
    End Function

    ''' <summary>
    ''' Spells an integer in words by recursing on the remainder after each magnitude. Every word
    ''' carries a trailing space and zero yields an empty string, so 25 gives "Twenty Five " and 250
    ''' gives "Two Hundreds Fifty ". Negative values are prefixed with "Minus ".
    ''' </summary>
    Public Shared Function NumberToText(ByVal n As Integer) As String
        If n < 0 Then
            Return "Minus " + NumberToText(-n)
        ElseIf n = 0 Then
            Return ""
        ElseIf n <= 19 Then
            ' Index n - 1 because the table starts at One.
            Return New String() {"One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", _
                "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}(n - 1) + " "
        ElseIf n <= 99 Then
            ' n \ 10 - 2 picks the tens word because the table starts at Twenty; for 47 that is
            ' index 2, Forty, followed by the words for 7.
            Return New String() {"Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}(n \ 10 - 2) + " " + NumberToText(n Mod 10)
        ElseIf n <= 199 Then
            Return "One Hundred " + NumberToText(n Mod 100)
        ElseIf n <= 999 Then
            Return NumberToText(n \ 100) + "Hundreds " + NumberToText(n Mod 100)
        ElseIf n <= 1999 Then
            Return "One Thousand " + NumberToText(n Mod 1000)
        ElseIf n <= 999999 Then
            Return NumberToText(n \ 1000) + "Thousands " + NumberToText(n Mod 1000)
        ElseIf n <= 1999999 Then
            Return "One Million " + NumberToText(n Mod 1000000)
        ElseIf n <= 999999999 Then
            Return NumberToText(n \ 1000000) + "Millions " + NumberToText(n Mod 1000000)
        ElseIf n <= 1999999999 Then
            Return "One Billion " + NumberToText(n Mod 1000000000)
        Else
            Return NumberToText(n \ 1000000000) + "Billions " + NumberToText(n Mod 1000000000)
        End If
    End Function


    ''' <summary>
    ''' Hook written right after the headers in every public writer; the base version writes
    ''' nothing.
    ''' </summary>
    Public Overridable Sub WriteETPIdentifiers(ByVal x As XmlTextWriter, ByVal scid As String)
    End Sub

    ''' <summary>
    ''' Writes the Patient block inside an item's Content; numeric fields go through GetXMLNumber,
    ''' so blanks become "0".
    ''' </summary>
    Protected Overridable Sub WritePatient(ByVal x As XmlTextWriter, ByVal presc As Prescription, ByVal patient As PatientDetails, ByVal doctor As StaffDetails)
        x.WriteStartElement("Patient")
        x.WriteElementString("PatientUniqueID", "")
        x.WriteElementString("PatientNumber", "")
        x.WriteElementString("PatientFamilyName", patient.LastName)
        x.WriteElementString("PatientFirstName", patient.FirstName)
        x.WriteElementString("PatientMedicareFamilyName", patient.LastName)
        x.WriteElementString("PatientMedicareFirstName", patient.FirstName)
        x.WriteElementString("PatientTitle", patient.Title)
        x.WriteElementString("PatientAddress1", patient.rAddr.addr1)
        x.WriteElementString("PatientAddress2", patient.rAddr.addr2)
        x.WriteElementString("PatientSuburb", patient.rAddr.suburb)
        x.WriteElementString("PatientPostcode", Trim(patient.rAddr.pCode).Replace(" ", ""))
        x.WriteElementString("PatientState", patient.rAddr.state)
        x.WriteElementString("PatientSex", patient.sex)
        ' When no home phone is recorded, the mobile fills PatientPhoneNumber, so the mobile can
        ' appear in both phone elements.
        If String.IsNullOrEmpty(patient.ctcDet.hPhone) Then
            x.WriteElementString("PatientPhoneNumber", GetXMLNumber(patient.ctcDet.mobile))
        Else
            x.WriteElementString("PatientPhoneNumber", GetXMLNumber(patient.ctcDet.hPhone))
        End If
        x.WriteElementString("PatientMobileNumber", GetXMLNumber(patient.ctcDet.mobile))
        x.WriteElementString("PatientEmail", "")
        x.WriteElementString("PatientMedicareNumber", patient.medicare)
        x.WriteElementString("PatientMedicareSubNumerate", patient.medicareExt)
        ' Comparing with Nothing tests against the default Date, so an unset expiry writes an
        ' i:nil element instead. A set expiry is moved to the last day of its month: the first of
        ' the month, plus one month, minus one day. Any day in a 30-day month therefore becomes
        ' the 30th.
        If patient.medicare_ValidTo > Nothing Then
            Dim dt As Date = New Date(patient.medicare_ValidTo.Year, patient.medicare_ValidTo.Month, 1)
            dt = dt.AddMonths(1)
            dt = dt.AddDays(-1)
            x.WriteElementString("PatientMedicareValidTo", GetXMLDate(dt))
        Else
            x.WriteStartElement("PatientMedicareValidTo")
            x.WriteAttributeString("i", "nil", Nothing, "true")
            x.WriteEndElement()
        End If
        x.WriteElementString("Concession_PensionNumber", patient.EntitlementId)
        x.WriteElementString("EntitlementNumber", patient.SafetyNetNo)
        x.WriteElementString("DVANumber", patient.DVANo)
        ' Card colour is G only for FULL DVA and W only for LIMITED DVA; any other pension status
        ' writes an empty value.
        If patient.pensionStat = "FULL DVA" Then
            x.WriteElementString("DVACardColour", "G")
        ElseIf patient.pensionStat = "LIMITED DVA" Then
            x.WriteElementString("DVACardColour", "W")
        Else
            x.WriteElementString("DVACardColour", "")
        End If
        x.WriteElementString("PatientBirthdate", GetXMLDate(patient.DOB))
        If patient.PatientRegisteredForCTG Then
            x.WriteElementString("PatientCTGFlag", "true")
        Else
            x.WriteElementString("PatientCTGFlag", "false")
        End If

        x.WriteElementString("PatientIHI", GetXMLNumber(patient.IHINumber))

        x.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the Clinician block; the practice's phone and fax numbers are sent as the doctor's
    ''' phone and fax.
    ''' </summary>
    Protected Overridable Sub WriteClinician(ByVal x As XmlTextWriter, ByVal presc As Prescription, ByVal patient As PatientDetails, ByVal doctor As StaffDetails)
        x.WriteStartElement("Clinician")
        x.WriteElementString("DoctorPrescriberNumber", doctor.PresNo)
        x.WriteElementString("DoctorFirstName", doctor.FirstName)
        x.WriteElementString("DoctorFamilyName", doctor.LastName)
        x.WriteElementString("DoctorProviderNumber", doctor.ProvNo)
        x.WriteElementString("DoctorMobileNumber", GetXMLNumber(doctor.ctcDet.mobile))
        x.WriteElementString("DoctorEmail", doctor.ctcDet.email)
        Dim practice As Practice
        ' A missing or zero PracticeID falls back to mvar_practice; otherwise the practice is
        ' loaded by ID through PracticeFactory.
        If doctor.PracticeID Is Nothing Or doctor.PracticeID = 0 Then
            practice = mvar_practice
        Else
            practice = PracticeFactory.getPracticeById(doctor.PracticeID)
        End If
        x.WriteElementString("PracticeName", practice.Name)
        x.WriteElementString("PracticeAddress1", practice.address.addr1)
        x.WriteElementString("PracticeAddress2", practice.address.addr2)
        x.WriteElementString("PracticeSuburb", practice.address.suburb)
        x.WriteElementString("PracticePostcode", Trim(practice.address.pCode).Replace(" ", ""))
        x.WriteElementString("PracticeState", practice.address.state)

        x.WriteElementString("PracticeEmail", practice.Email)
        x.WriteElementString("DoctorPhoneNumber", GetXMLNumber(practice.Phone1))
        x.WriteElementString("DoctorFaxNumber", GetXMLNumber(practice.Fax))

        x.WriteElementString("PrescribingSystemUsed", "Specialist Complete")
        x.WriteElementString("PrescriberType", "M")
        ' The HPIO and HPII elements are left out entirely when blank, rather than written empty.
        If Not Trim(practice.HPIO) = "" Then
            x.WriteElementString("PrescriberHPIO", practice.HPIO)
        End If
        If Not Trim(doctor.HPII) = "" Then
            x.WriteElementString("PrescriberHPII", doctor.HPII)
        End If
        x.WriteElementString("Clinician_Reserved_01", doctor.Qualifications)
        x.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the PrescribedItem block for one item, with booleans lower-cased to true or false. It
    ''' ends with the WriteAdditionalTagItem hook so subclasses can append elements inside this
    ''' block.
    ''' </summary>
    Protected Overridable Sub WritePrescribedItem(ByVal x As XmlTextWriter, ByVal presc As Prescription, ByVal patient As PatientDetails, ByVal doctor As StaffDetails, ByVal item As PrescriptionItem)
        x.WriteStartElement("PrescribedItem")

        x.WriteElementString("PrescriptionDate", GetXMLDateTime(presc.PrescriptionDate))
        x.WriteElementString("ItemUniqueID", "")
        x.WriteElementString("ItemTradeName", item.PrintName)
        x.WriteElementString("ItemGenericName", item.ActiveCompName)
        x.WriteElementString("ItemForm", item.FormulationType)
        x.WriteElementString("ItemStrength", item.Strength)
        x.WriteElementString("ItemGenericIntention", item.ItemGenericIntention)

        x.WriteElementString("BrandSubstitutionNotAllowed", item.BrandSubstitutionNotAllowed.ToString.ToLower)
        x.WriteElementString("PBSCode", item.PbsCode)
        x.WriteElementString("PBSManufacturerCode", item.PbsManufacturerCode)
        ' A quantity that IsNumeric rejects is sent as Quantity 0, with the original text in
        ' QuantityExtended.
        If Not IsNumeric(item.Qty) Then
            x.WriteElementString("Quantity", "0")
            x.WriteElementString("QuantityExtended", item.Qty)
        Else
            x.WriteElementString("Quantity", item.Qty)
        End If
        x.WriteElementString("UnusualQtyFlag", item.UnusualQtyFlag.ToString.ToLower)
        x.WriteElementString("ItemBarcode", GetXMLNumber(item.ItemBarcode))
        x.WriteElementString("RouteAdministration", item.RouteAdministration)
        x.WriteElementString("NumberOfRepeatsAuthorised", item.Repeats)

        x.WriteElementString("PBS-DVAAuthorityNumber", GetXMLNumber(item.AuthorityNo))
        x.WriteElementString("PhoneApprovalAuthorityNumber", item.ApprovalNo)
        x.WriteElementString("ScheduleNumber", item.ScheduleNumber)
        ' Dosage, frequency and instructions are joined with single spaces and then trimmed, so
        ' empty first or last parts leave no stray spaces at the ends.
        x.WriteElementString("PatientInstructions", Trim(item.Dosage & " " & item.Frequency & " " & item.Instructions))
        ' Zero or negative intervals are written as "0".
        If item.RepeatInterval > 0 Then
            x.WriteElementString("RepeatIntervals", CStr(item.RepeatInterval))
        Else
            x.WriteElementString("RepeatIntervals", "0")
        End If
        x.WriteElementString("DoctorNotes", item.DoctorNotes)
        ' A PRN entry's display text takes precedence over the free-text reason.
        If Not item.Prn Is Nothing Then
            x.WriteElementString("ReasonForPrescribing", item.Prn.Display)
        Else
            x.WriteElementString("ReasonForPrescribing", item.ReasonForPrescription)
        End If
        x.WriteElementString("Regulation24", item.Regulation24.ToString.ToLower)
        x.WriteElementString("IsExtemp", item.IsExtemp.ToString.ToLower)
        x.WriteElementString("ExtemporaneousDescription", item.ExtemporaneousDescription)
        If item.UnlistedItemRepatAuthority Then
            x.WriteElementString("UnlistedItemRepatAuthority", "true")
        Else
            x.WriteElementString("UnlistedItemRepatAuthority", "false")
        End If
        ' Only the Private PBS type marks the script private; every other type writes false.
        If item.PBSType = PrescriptionItemPBSType.Private Then
            x.WriteElementString("PrivatePrescription", "true")
        Else
            x.WriteElementString("PrivatePrescription", "false")
        End If

        x.WriteElementString("ScriptCTGAnnotation", presc.CTGCode)
        x.WriteElementString("AMT_MP", item.AMTMPP)
        x.WriteElementString("AMT_MPP", item.AMTTPP)
        x.WriteElementString("AMT_TPP", "")
        x.WriteElementString("AMT_MPUU", "")
        x.WriteElementString("AMT_TP", "")
        x.WriteElementString("AMT_TPUU", "")
        x.WriteElementString("AMT_CTPP", "")
        ' Val reads the leading number, so "30" becomes "Thirty ". Text with no leading positive
        ' number is written as it stands, including an empty string.
        If Val(item.MaxQtyAuth) > 0 Then
            x.WriteElementString("PrescribedItem_Reserved_01", NumberToText(Val(item.MaxQtyAuth)))
        Else
            x.WriteElementString("PrescribedItem_Reserved_01", item.MaxQtyAuth)
        End If

        x.WriteElementString("PrescribedItem_Reserved_02", "")
        x.WriteElementString("PrescribedItem_Reserved_03", "")
        x.WriteElementString("PrescribedItem_Reserved_04", "")
        x.WriteElementString("PrescribedItem_Reserved_05", "")
        'Sets to blank SWM-2090
        x.WriteElementString("TherapeuticGoodIdentificationCode", "")
        x.WriteElementString("TherapeuticGoodIdentificationCodeSystem", "")
        x.WriteElementString("TherapeuticGoodIdentificationCodeSystemName", "")
        x.WriteElementString("TherapeuticGoodIdentificationCodeSystemVersion", "")
        x.WriteElementString("TherapeuticGoodIdentificationDisplayName", "")
        x.WriteElementString("AMT_CODE_SYSTEM", "Australian Medicines Terminology (AMT)")
        x.WriteElementString("QuantityExtended", "")

        x.WriteElementString("AMT_VERSION", "http://snomed.info/sct/32506021000036107/version/20190331")
        x.WriteElementString("PRIMARY_MEDICATION_CODE", "")
        x.WriteElementString("RTACid", "")

        x.WriteElementString("PrescriberScriptNumber", presc.ScriptNo)
        ' Called last, so anything the hook writes lands inside PrescribedItem before that element
        ' is closed.
        Me.WriteAdditionalTagItem(x, presc, patient, doctor, item)

        x.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Appends privacy, emergency-supply, annotation, controlled-substance and unusual-dose
    ''' elements to the end of PrescribedItem; ScriptOwing drives EmergencySupply.
    ''' </summary>
    Protected Overridable Sub WriteAdditionalTagItem(ByVal x As XmlTextWriter, ByVal presc As Prescription, ByVal patient As PatientDetails, ByVal doctor As StaffDetails, ByVal item As PrescriptionItem)
        x.WriteElementString("PrivacyStatement", ("true"))
        x.WriteElementString("EmergencySupply", (IIf(item.ScriptOwing, "true", "false")))
        Dim ann As String = ""
        ' UseType 1 to 6 selects a treatment restriction text; any other value adds no restriction
        ' annotation.
        If item.UseType = 1 Then
            ann = "for dental treatment only"
        ElseIf item.UseType = 2 Then
            ann = "for midwifery treatment only"
        ElseIf item.UseType = 3 Then
            ann = "for optometry treatment only"
        ElseIf item.UseType = 4 Then
            ann = "for podiatric treatment only"
        ElseIf item.UseType = 5 Then
            ann = "for treatment of foot conditions only"
        ElseIf item.UseType = 6 Then
            ann = "for ocular treatment only"
        End If

        ' With no maximum quantity, restriction or free annotation, a single Annotation with an
        ' empty value is written, so the Annotations element is still present.
        If String.IsNullOrEmpty(item.MaxQtyAuth) AndAlso _
            String.IsNullOrEmpty(ann) AndAlso _
            String.IsNullOrEmpty(item.Annotation) Then
            x.WriteStartElement("Annotations")
            x.WriteStartElement("Annotation")
            x.WriteElementString("SupplyNumber", "0")
            x.WriteElementString("Value", "")
            x.WriteEndElement()
            x.WriteEndElement()
        Else
            ' Otherwise each non-empty source adds its own Annotation, in the order maximum
            ' quantity, restriction, free text. For MaxQtyAuth "30" and UseType 1 that gives "Max
            ' Qty: Thirty " followed by "for dental treatment only".
            x.WriteStartElement("Annotations")
            If Not String.IsNullOrEmpty(item.MaxQtyAuth) AndAlso _
                Val(item.MaxQtyAuth) > 0 Then
                x.WriteStartElement("Annotation")
                x.WriteElementString("SupplyNumber", "0")
                x.WriteElementString("Value", "Max Qty: " & NumberToText(Val(item.MaxQtyAuth)))
                x.WriteEndElement()
            ElseIf Not String.IsNullOrEmpty(item.MaxQtyAuth) Then
                x.WriteStartElement("Annotation")
                x.WriteElementString("SupplyNumber", "0")
                x.WriteElementString("Value", item.MaxQtyAuth)
                x.WriteEndElement()
            End If
            If Not String.IsNullOrEmpty(ann) Then
                x.WriteStartElement("Annotation")
                x.WriteElementString("SupplyNumber", "0")
                x.WriteElementString("Value", ann)
                x.WriteEndElement()
            End If
            If Not String.IsNullOrEmpty(item.Annotation) Then
                x.WriteStartElement("Annotation")
                x.WriteElementString("SupplyNumber", "0")
                x.WriteElementString("Value", item.Annotation)
                x.WriteEndElement()
            End If
            x.WriteEndElement()
        End If
        x.WriteElementString("ControlledSubstanceReference", item.AuthRefNumber)
        x.WriteElementString("SNOMED-CTReasonforPrescribe", 0)
        x.WriteElementString("UnusualDoseFlag", (IIf(item.UnusualDoseFlag, "true", "false")))

    End Sub

    ''' <summary>
    ''' Builds the request for one item of a script for amendment. String.Format puts SCID in {0}
    ''' and the sequence number in {1}, so seqNo 2 yields &lt;Sequence&gt;2&lt;/Sequence&gt; with
    ''' state Active under the same namespace that WriteHeaders uses.
    ''' </summary>
    Public Overridable Function WriteRetrivePrescForAmend(ByVal SCID As String, ByVal seqNo As Integer) As String
        Dim doc As String = "<?xml version=""1.0"" encoding=""UTF-8""?> " & _
                                    "<ePrescription xmlns=""http://erx.com.au/integration/v1"">" & _
                                    "   <SCID>{0}</SCID>" & _
                                    "</ePrescription> "

        doc = "<?xml version=""1.0"" encoding=""UTF-8""?> " & _
                "<ePrescription xmlns=""http://erx.com.au/integration/v1"">" & _
                "   <SCID>{0}</SCID>" & _
                " <Items>" & _
                " <Item>" & _
                " <Sequence>{1}</Sequence><State>Active</State>" & _
                " </Item></Items>" & _
                " </ePrescription> "

        doc = String.Format(doc, SCID, seqNo)
        Return doc
    End Function

    ''' <summary>
    ''' Starts the document and opens the root element, leaving it open for the caller to close
    ''' after Items; every public writer therefore calls this first.
    ''' </summary>
    Protected Overridable Sub WriteHeaders(ByVal x As XmlTextWriter, ByVal scid As String)
        x.WriteStartDocument()
        x.WriteStartElement(TAG_EPRESCRIPTION, TAG_EPRESCRIPTION_NS)
        'SWM-2422
        x.WriteAttributeString("i", "http://www.w3.org/2000/xmlns/", "http://www.w3.org/2001/XMLSchema-instance")
        x.WriteStartElement(TAG_SCID)
        x.WriteString(scid)
        x.WriteEndElement()
        x.WriteElementString("GUID", "")
        ' Today has no time of day, so CreatedDate carries midnight local time with its offset.
        x.WriteElementString("CreatedDate", GetXMLDateTime(Today))
        x.WriteElementString("OriginalGUID", "")
        x.WriteElementString("NotificationConsentFlag", "false")

    End Sub

    ''' <summary>
    ''' The base hook writes no token data. WriteItem calls it only when no raw token XML is
    ''' supplied, and WriteReissueToken calls it directly.
    ''' </summary>
    Protected Overridable Sub WriteToken(ByVal x As XmlTextWriter, ByVal tokens As List(Of ElectronicAddress))


    End Sub

    Protected Overridable Sub WriteTags(ByVal x As XmlTextWriter, ByVal presc As Prescription, ByVal item As PrescriptionItem)

        ' A Tags block appears only for items flagged DoNotUploadMySL, carrying MySLConsent N;
        ' otherwise no Tags element is written.
        If item.DoNotUploadMySL Then
            x.WriteStartElement("Tags")
            x.WriteStartElement("Tag")
            x.WriteElementString("Key", "MySLConsent")
            x.WriteElementString("Value", "N")
            x.WriteEndElement()
            x.WriteEndElement()
        End If

    End Sub

    ''' <summary>
    ''' Writes one Item: Sequence and State, then Content holding the patient, clinician, prescribed
    ''' item and token data. Tags follow once Content closes, so they sit directly under Item.
    ''' </summary>
    Protected Overridable Sub WriteItem(ByVal x As XmlTextWriter, ByVal presc As Prescription, ByVal item As PrescriptionItem _
                                        , ByVal state As String, ByVal patient As PatientDetails, ByVal doctor As StaffDetails, ByVal tokens As List(Of ElectronicAddress), ByVal rawTokenData As String)
        x.WriteStartElement("Item")
        x.WriteStartElement("Sequence")
        x.WriteString(item.SequenceNo)
        ' Stamps the item with the script's SCID, changing the caller's object.
        item.SCID = presc.SCID
        x.WriteEndElement()
        x.WriteStartElement("State")
        x.WriteString(state)
        x.WriteEndElement()
        x.WriteStartElement("Content")

        WritePatient(x, presc, patient, doctor)
        WriteClinician(x, presc, patient, doctor)
        WritePrescribedItem(x, presc, patient, doctor, item)

        ' Raw token XML is inserted verbatim, without escaping or checking, so it must already be
        ' a well-formed fragment. Only when it is empty are the token objects serialised.
        If Not String.IsNullOrEmpty(rawTokenData) Then
            x.WriteRaw(rawTokenData)
        Else
            WriteToken(x, tokens)
        End If

        x.WriteEndElement()
        WriteTags(x, presc, item)
        x.WriteEndElement()

    End Sub

    Public Overridable Sub WriteNewRx(ByVal stream As Stream, ByVal presc As Prescription, ByVal patient As PatientDetails, ByVal doctor As StaffDetails, ByVal tokens As List(Of ElectronicAddress))
        ' The writer is flushed but never closed, so the caller keeps ownership of the open
        ' stream.
        Dim x As XmlTextWriter = New XmlTextWriter(stream, System.Text.Encoding.ASCII)


        WriteHeaders(x, presc.SCID)
        WriteETPIdentifiers(x, presc.SCID)

        x.WriteStartElement("Items")
        Dim seqNo As Integer = 1
        ' Items are numbered from 1 in list order, and that number and the SCID are stored on each
        ' item. The cease writer and WriteItem later read the number back from item.SequenceNo.
        For Each item As PrescriptionItem In presc.PrescriptionItems
            item.SequenceNo = seqNo
            item.SCID = presc.SCID

            seqNo = seqNo + 1
            WriteItem(x, presc, item, "Active", patient, doctor, tokens, Nothing)
        Next
        x.WriteEndElement()
        x.WriteEndElement()

        x.WriteEndDocument()
        x.Flush()
    End Sub

    ''' <summary>
    ''' Sends a single item as Active, reusing previously stored token XML instead of token objects.
    ''' </summary>
    Public Overridable Sub WriteAmendRx(ByVal stream As Stream, ByVal presc As Prescription, ByVal item As PrescriptionItem, ByVal patient As PatientDetails, ByVal doctor As StaffDetails, ByVal tokensData As String)
        Dim x As XmlTextWriter = New XmlTextWriter(stream, System.Text.Encoding.ASCII)

        WriteHeaders(x, presc.SCID)
        WriteETPIdentifiers(x, presc.SCID)
        ' Removes the eRx default namespace declaration from the stored token XML before raw
        ' insertion. Trim turns Nothing into an empty string, and WriteItem then falls back to
        ' WriteToken with no tokens, which writes nothing.
        tokensData = Trim(tokensData).Replace(" xmlns=""http://erx.com.au/integration/v1""", "")
        x.WriteStartElement("Items")
        Dim seqNo As Integer = 1

        WriteItem(x, presc, item, "Active", patient, doctor, Nothing, tokensData)

        x.WriteEndElement()
        x.WriteEndElement()

        x.WriteEndDocument()
        x.Flush()

    End Sub

    ''' <summary>
    ''' Marks one item Ceased by its sequence number, repeated as OriginalSequence, with an empty
    ''' Content element, so no patient, clinician or item details are sent.
    ''' </summary>
    Public Overridable Sub WriteCeaseRx(ByVal stream As Stream, ByVal presc As Prescription, ByVal Item As PrescriptionItem, ByVal patient As PatientDetails, ByVal doctor As StaffDetails)
        Dim x As XmlTextWriter = New XmlTextWriter(stream, System.Text.Encoding.ASCII)

        WriteHeaders(x, presc.SCID)
        WriteETPIdentifiers(x, presc.SCID)

        x.WriteStartElement("Items")
        Dim seqNo As Integer = 1

        x.WriteStartElement("Item")
        x.WriteStartElement("Sequence")
        x.WriteString(Item.SequenceNo)
        Item.SCID = presc.SCID
        x.WriteEndElement()
        x.WriteStartElement("OriginalSequence")
        x.WriteString(Item.SequenceNo)
        x.WriteEndElement()
        x.WriteStartElement("State")
        x.WriteString("Ceased")
        x.WriteEndElement()
        x.WriteStartElement("Content")

        x.WriteEndElement()
        x.WriteEndElement()

        x.WriteEndElement()
        x.WriteEndElement()

        x.WriteEndDocument()
        x.Flush()
    End Sub

    ''' <summary>
    ''' Unlike a cease, a cancel resends the full item content with state Cancelled and no token
    ''' data.
    ''' </summary>
    Public Overridable Sub WriteCancelRx(ByVal stream As Stream, ByVal presc As Prescription, ByVal Item As PrescriptionItem, ByVal patient As PatientDetails, ByVal doctor As StaffDetails)
        Dim x As XmlTextWriter = New XmlTextWriter(stream, System.Text.Encoding.ASCII)

        WriteHeaders(x, presc.SCID)
        WriteETPIdentifiers(x, presc.SCID)

        x.WriteStartElement("Items")
        Dim seqNo As Integer = 1

        WriteItem(x, presc, Item, "Cancelled", patient, doctor, Nothing, Nothing)
        x.WriteEndElement()
        x.WriteEndElement()

        x.WriteEndDocument()
        x.Flush()
    End Sub

    ''' <summary>
    ''' Writes a single Item with a fixed Sequence of 1 and no State element; its Content holds only
    ''' token metadata.
    ''' </summary>
    Public Overridable Sub WriteReissueToken(ByVal stream As Stream, ByVal scid As String, ByVal tokens As List(Of ElectronicAddress))
        Dim x As XmlTextWriter = New XmlTextWriter(stream, System.Text.Encoding.ASCII)

        WriteHeaders(x, scid)
        WriteETPIdentifiers(x, scid)

        x.WriteStartElement("Items")
        x.WriteStartElement("Item")
        x.WriteStartElement("Sequence")
        x.WriteString("1")
        x.WriteEndElement()


        x.WriteStartElement("Content")
        WriteToken(x, tokens)
        x.WriteEndElement()
        x.WriteEndElement()
        x.WriteEndElement()
        x.WriteEndElement()
        x.WriteEndDocument()
        x.Flush()
    End Sub

End Class
