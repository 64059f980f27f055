''' <summary>
''' Variant that writes no CP segments and names the current addressee, not PrimaryRecipient, in the
''' RT segment.
''' </summary>
Public Class ReferralToHL7Argus
    Inherits ReferralToHL7

#Region "PRD segment"
    'Re-define the RT to myundelying condition - the overall logic of HL7 is that each copy definition has a role, but the
    'syperman is that the doctor is defined to the existing doctor
    Protected Overrides Function GeneratePRD_RT(ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        WriteText(sb, "PRD")             'Segment ID
        ' Each generated copy names its own addressee as the referred-to provider, so
        ' PrimaryRecipient is not read here.
        WriteText(sb, "|" & RefferedToID(addressee))        'Provider role
        WriteText(sb, "|" & Esc(addressee.LastName) & "^" & Esc(addressee.FirstName) & "^^^" & Esc(GetTitle(addressee.Title)) & "^^L")  'ReferredTo name.
        WriteText(sb, "|")                                  'Dont know this address
        WriteText(sb, "|")                                  'This phone
        WriteText(sb, "|")                                  'this contact address
        WriteText(sb, "|")                                  'phone number times this day
        WriteText(sb, "|" & GetDoctorIdentifierForPRD(addressee))    'Doctor identifer
        WriteText(sb, vbCr)
        Return True
    End Function
#End Region

#Region "MSH Segment"
    Protected Overrides Function GetReceivingFacility(ByVal addressee As AddBook) As String
        If Trim(addressee.MessageId) <> "" Then
            Return addressee.MessageId
        Else
            Return addressee.ProvNo
        End If
    End Function
#End Region

#Region "PRD CP not supported yet"
    ''' <summary>
    ''' Writes nothing. GenerateHL7 ignores the False, so copy recipients appear only in the OBR-28
    ''' list.
    ''' </summary>
    Protected Overrides Function GeneratePRD_CP(ByVal patient As PatientDetails, ByVal sender As Staff, ByVal addressee As AddBook, ByVal copy As AddBook, ByVal sb As IO.Stream, ByVal d As HL7Data) As Boolean
        Return False
    End Function
#End Region

End Class
