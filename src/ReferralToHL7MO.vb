''' <summary>
''' Changes the base referral output. The addressee's PRD role gains an extra IR repetition, and a
''' PV1 segment names the referring and consulting doctors. Provider identifiers use the AUSHICPR
''' qualifier and fall back to the messaging ID when there is no provider number. The OBR ordering
''' provider reuses the PV1 identifier format.
''' </summary>
Public Class ReferralToHL7MO
    Inherits ReferralToHL7

    Protected Overrides Function RefferedToID(ByVal addressee As AddBook) As String
        If addressee.ID = PrimaryRecipient.ID Then
            ' The "~" adds a second repetition to the role field. So only when the message goes to
            ' the primary recipient does its PRD carry the intended-recipient marker.
            Return "RT^Referred to Provider^HL70286~IR^Intended recipient^HL70286"
        Else
            Return "RT^Referred to Provider^HL70286"
        End If
    End Function
    Protected Overrides Function ConsultingID(ByVal copy As AddBook, ByVal addressee As AddBook) As String
        ' When the message goes to a copy recipient, the IR marker goes on that copy's CP segment
        ' and the primary's PRD keeps RT alone.
        If addressee.ID = copy.ID Then
            Return "CP^Consulting Provider^HL70286~IR^Intended recipient^HL70286"
        Else
            Return "CP^Consulting Provider^HL70286"
        End If
    End Function

    ''' <summary>
    ''' GenerateHL7 calls this last, after OBX, so PV1 is the final segment. The referring doctor
    ''' goes in PV1-8 and the consulting doctor in PV1-9.
    ''' </summary>
    Protected Overrides Function GeneratePV1(ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "PV1")                                'Segment ID
        WriteText(sb, "|1")                                 'Set ID
        WriteText(sb, "|O")                                 'Patient Class
        WriteText(sb, "|")                                  'Assigned patient location
        WriteText(sb, "|")                                  'Admission type
        WriteText(sb, "|")                                  'Preadmit number
        WriteText(sb, "|")                                  'Prior patient location
        WriteText(sb, "|")                                  'Attending doctor
        WriteText(sb, "|" & GetDoctorIdentifierForPV1(sender))    'Referring doctor
        WriteText(sb, "|" & GetDoctorIdentifierForPV1(addressee))    'Consulting doctor
        WriteText(sb, vbCr)
        Return True
    End Function

#Region "PRD segment"
    Protected Overrides Function GetDoctorIdentifierForPRD(ByVal sender As Staff) As String
        If Trim(sender.ProvNo) <> "" Then
            Return sender.ProvNo & "^AUSHICPR"
        Else
            Return ""
        End If
    End Function
    Protected Overrides Function GetDoctorIdentifierForPRD(ByVal addressee As AddBook) As String
        If Trim(addressee.ProvNo) <> "" Then
            Return addressee.ProvNo & "^AUSHICPR"
        ElseIf Trim(addressee.MessageId) <> "" Then
            ' Only the AddBook overload has this fallback. A Staff sender without a provider
            ' number still gets an empty identifier.
            Return addressee.MessageId & "^Medical-Objects"
        Else
            Return ""
        End If
    End Function
#End Region

#Region "PV1 Segment"
    Protected Overrides Function GetDoctorIdentifierForPV1(ByVal sender As Staff) As String
        If Trim(sender.ProvNo) <> "" Then
            ' Example: provider number 1234567A, Smith, John and title "Dr." give
            ' "1234567A^Smith^John^^^Dr^^^AUSHICPR^L^^^UPIN", because GetTitle strips the dots.
            Return sender.ProvNo & "^" & Esc(sender.LastName) & "^" & Esc(sender.FirstName) & "^^^" & Esc(GetTitle(sender.Title)) & "^^^AUSHICPR^L^^^UPIN"
        Else
            Return ""
        End If
    End Function
    Protected Overrides Function GetDoctorIdentifierForPV1(ByVal addressee As AddBook) As String
        If Trim(addressee.ProvNo) <> "" Then
            Return addressee.ProvNo & "^" & Esc(addressee.LastName) & "^" & Esc(addressee.FirstName) & "^^^" & Esc(GetTitle(addressee.Title)) & "^^^AUSHICPR^L^^^UPIN"
        ElseIf Trim(addressee.MessageId) <> "" Then
            Return addressee.MessageId & "^" & Esc(addressee.LastName) & "^" & Esc(addressee.FirstName) & "^^^" & Esc(GetTitle(addressee.Title)) & "^^^Medical-Objects&7C3E3682-91F6-11D2-8F2C-444553540000&GUID^L^^^UPIN"
        Else
            Return ""
        End If

    End Function
#End Region

#Region "OBR Segment"
    ''' <summary>
    ''' Unlike the base, this leaves the ordering provider empty when the sender has no provider
    ''' number.
    ''' </summary>
    Protected Overrides Function GetProviderNameForOBR(ByVal sender As Staff) As String
        Return GetDoctorIdentifierForPV1(sender)
    End Function
#End Region

#Region "MSH Segment"
    ''' <summary>
    ''' Where the base throws on a blank messaging ID, this falls back to the provider number, so
    ''' the MSH field is empty when both are blank.
    ''' </summary>
    Protected Overrides Function GetReceivingFacility(ByVal addressee As AddBook) As String
        If Trim(addressee.MessageId) <> "" Then
            Return addressee.MessageId
        Else
            Return addressee.ProvNo
        End If
    End Function
#End Region
End Class
