''' <summary>
''' Builds the display text for a printed prescription: the prescriber and patient address blocks,
''' the Medicare/DVA/Safety Net line, the PBS and RPBS flags and the multi-line item description.
''' All members are Shared and keep no state between calls; GetDoctorDetails also reads the practice
''' address from mvar_practice. The Y/N display functions delegate to GetIsPBS and GetIsRPBS, and
''' GetDisplayMedicareDVASafetyNet joins the results of GetMedicare, GetDVA and GetSafetyNet. Text
''' is lowercased and then title-cased with the invariant culture, so the output does not depend on
''' the machine's locale.
''' </summary>
Public Class PrescDisplayHelper
    Public Shared Function GetAuthorityNumber(ByVal item As PrescriptionItem) As String
        Return item.AuthorityNo
    End Function

    ''' <summary>
    '''     Get item doctor
    ''' </summary>
    Public Shared Function GetDoctorDetails(ByVal item As PrescriptionItem, ByVal staff As StaffDetails) As String
        Dim result As String = ""
        Dim textInfo = System.Globalization.CultureInfo.InvariantCulture.TextInfo


        ' ToTitleCase leaves all-uppercase words unchanged, so lowercasing comes first: "JOHN
        ' SMITH" becomes "John Smith" only because of ToLower.
        result = result & textInfo.ToTitleCase((GetStaffName(staff)).ToLower).ToString

        ' The address lines come from mvar_practice rather than from staff, so every prescriber is
        ' printed with the same practice address.
        result = result & vbCrLf & textInfo.ToTitleCase(mvar_practice.address.addr1.ToLower).ToString

        ' A null or empty second address line is skipped, so no blank line appears in the block.
        If Not String.IsNullOrEmpty(mvar_practice.address.addr2) Then
            result = result & vbCrLf & textInfo.ToTitleCase(mvar_practice.address.addr2.ToLower).ToString

        End If

        ' The suburb is title-cased without lowercasing first, so words already in capitals keep
        ' their casing, while the state is always forced to uppercase.
        result = result & vbCrLf & textInfo.ToTitleCase(mvar_practice.address.suburb).ToString & " " & mvar_practice.address.state.ToUpper & " " & mvar_practice.address.pCode

        result = result & vbCrLf & "Prescriber No:" & staff.PresNo & "     Phone:" & staff.ctcDet.wPhone

        Return result
    End Function

    ''' <summary>
    '''     Returns the patient details
    ''' </summary>
    Public Shared Function GetPateintDetails(ByVal item As PrescriptionItem, ByVal patient As PatientDetails) As String
        Dim result As String = ""

        Dim textInfo = System.Globalization.CultureInfo.InvariantCulture.TextInfo

        ' The escaped slashes make the separator a literal "/" whatever the culture's date
        ' separator is, e.g. 5 March 1980 prints as "05/03/1980".
        result = result & textInfo.ToTitleCase(GetPatientName(CType(patient, Patient), False).ToLower).ToString & " (DOB:" & patient.DOB.ToString("dd\/MM\/yyyy") & ")"
        result = result & vbCrLf & textInfo.ToTitleCase(patient.Addr1.ToLower).ToString

        If Not String.IsNullOrEmpty(patient.Addr2) Then
            result = result & vbCrLf & textInfo.ToTitleCase(patient.Addr2.ToLower).ToString
        End If

        ' Suburb and state are trimmed before casing, so padded values do not leave extra spaces
        ' around the joining single spaces.
        result = result & vbCrLf & textInfo.ToTitleCase(Trim(patient.rAddr.suburb)).ToString & " " & textInfo.ToUpper(Trim(patient.rAddr.state)) & " " & patient.rAddr.pCode

        result = result & vbCrLf & "Phone:" & patient.ctcDet.hPhone
        Return result
    End Function

    ''' <summary>
    '''     Returns the patient medicare info
    ''' </summary>
    Public Shared Function GetMedicare(ByVal item As Prescription, ByVal patient As PatientDetails) As String

        ' A Medicare number on the prescription takes precedence over the patient's. The extension
        ' is appended after a slash even when it is empty, e.g. "1234567890" with "1" gives
        ' "1234567890/1" and with "" gives "1234567890/".
        If Not item Is Nothing Then
            If Not String.IsNullOrEmpty(item.MedicareNo) Then
                Return item.MedicareNo & "/" & item.MedicareExt
            End If
        End If

        If Not patient Is Nothing Then
            If Not String.IsNullOrEmpty(patient.medicare) Then
                Return patient.medicare & "/" & patient.medicareExt
            End If
        End If

        ' Nothing signals that neither source had a number, and GetDisplayMedicareDVASafetyNet
        ' then omits the Medicare entry.
        Return Nothing
    End Function

    ''' <summary>
    '''     Returns the patient dva info
    ''' </summary>
    Public Shared Function GetDVA(ByVal item As Prescription, ByVal patient As PatientDetails) As String
        ' Unlike GetMedicare, a non-null prescription wins even when its DVANo is empty, so the
        ' patient's DVA number is read only when item is Nothing.
        If Not item Is Nothing Then
            Return item.DVANo
        End If

        If Not patient Is Nothing Then
            Return patient.DVANo
        End If

        Return Nothing
    End Function

    ''' <summary>
    '''     Returns the patient Safety Net info
    ''' </summary>
    Public Shared Function GetSafetyNet(ByVal item As Prescription, ByVal patient As PatientDetails) As String
        ' This uses the same precedence as GetDVA: the patient's Safety Net number is used only
        ' when no prescription is passed.
        If Not item Is Nothing Then
            Return item.SafetyNetNo
        End If

        If Not patient Is Nothing Then
            Return patient.SafetyNetNo
        End If

        Return Nothing
    End Function

    Public Shared Function GetIsPBS(ByVal item As PrescriptionItem) As Boolean
        Dim type As String

        ' Items are first placed in one category, with priority Authority, then S8, then PBS/RPBS,
        ' then PRIVATE. Every category except PRIVATE then returns whether the PBS bit is set:
        ' Authority Or PBS gives True, Authority alone gives False, and RPBS alone falls in "PBS"
        ' but returns False.
        If (item.PBSType And PrescriptionItemPBSType.Authority) = PrescriptionItemPBSType.Authority Then
            type = "AUTHORITY"
        ElseIf item.IsS8 Then
            type = "S8"
        ElseIf (item.PBSType And PrescriptionItemPBSType.PBS) = PrescriptionItemPBSType.PBS OrElse (item.PBSType And PrescriptionItemPBSType.RPBS) = PrescriptionItemPBSType.RPBS Then
            type = "PBS"
        Else
            type = "PRIVATE"
        End If

        If type = "AUTHORITY" Then
            If (item.PBSType And PrescriptionItemPBSType.PBS) = PrescriptionItemPBSType.PBS Then
                Return True
            Else
                Return False
            End If
        ElseIf type = "PBS" Then
            If (item.PBSType And PrescriptionItemPBSType.PBS) = PrescriptionItemPBSType.PBS Then
                Return True
            Else
                Return False
            End If
        ElseIf type = "PRIVATE" Then
            Return False
        ElseIf type = "S8" AndAlso (item.PBSType And PrescriptionItemPBSType.PBS) = PrescriptionItemPBSType.PBS Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function GetIsRPBS(ByVal item As PrescriptionItem) As Boolean
        Dim type As String

        ' The classification is the same as in GetIsPBS, but the answer tests the RPBS bit
        ' instead. For example, an S8 item with RPBS set returns True, and one with only PBS set
        ' returns False.
        If (item.PBSType And PrescriptionItemPBSType.Authority) = PrescriptionItemPBSType.Authority Then
            type = "AUTHORITY"
        ElseIf item.IsS8 Then
            type = "S8"
        ElseIf (item.PBSType And PrescriptionItemPBSType.PBS) = PrescriptionItemPBSType.PBS OrElse (item.PBSType And PrescriptionItemPBSType.RPBS) = PrescriptionItemPBSType.RPBS Then
            type = "PBS"
        Else
            type = "PRIVATE"
        End If

        If type = "AUTHORITY" Then
            If (item.PBSType And PrescriptionItemPBSType.RPBS) = PrescriptionItemPBSType.RPBS Then
                Return True
            Else
                Return False
            End If
        ElseIf type = "PBS" Then
            If (item.PBSType And PrescriptionItemPBSType.RPBS) = PrescriptionItemPBSType.RPBS Then
                Return True
            Else
                Return False
            End If
        ElseIf type = "PRIVATE" Then
            Return False
        ElseIf type = "S8" AndAlso (item.PBSType And PrescriptionItemPBSType.RPBS) = PrescriptionItemPBSType.RPBS Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' These Y/N strings are printed in place of the Boolean results.
    ''' </summary>
    Public Shared Function GetDisplayIsPBS(ByVal item As PrescriptionItem) As String
        If GetIsPBS(item) Then
            Return "Y"
        Else
            Return "N"
        End If
    End Function

    Public Shared Function GetDisplayIsRPBS(ByVal item As PrescriptionItem) As String
        If GetIsRPBS(item) Then
            Return "Y"
        Else
            Return "N"
        End If
    End Function

    Public Shared Function GetIsBrandSubsNotPermitted(ByVal item As PrescriptionItem) As String
        If item.BrandSubstitutionNotAllowed Then
            Return "Y"
        Else
            Return "N"
        End If
    End Function

    ''' <summary>
    '''     Returns the display format for Medicare/DVA/Safety Net for the printing
    ''' </summary>
    Public Shared Function GetDisplayMedicareDVASafetyNet(ByVal item As Prescription, ByVal patient As PatientDetails) As String
        Dim result As String = ""

        Dim value As String = GetMedicare(item, patient)

        ' Each identifier that is present is followed by four spaces as a separator. The final
        ' Trim removes the trailing spaces, e.g. Medicare and DVA only gives "Medicare# 123/1
        ' DVA# X1". If none is present the result is an empty string.
        If Not String.IsNullOrEmpty(value) Then result &= "Medicare# " & value & "    "

        value = GetDVA(item, patient)
        If Not String.IsNullOrEmpty(value) Then result &= "DVA# " & value & "    "

        value = GetSafetyNet(item, patient)
        If Not String.IsNullOrEmpty(value) Then result &= "Safety Net# " & value & "    "

        Return Trim(result)
    End Function

    Public Shared Function GetItemDetails(ByVal item As PrescriptionItem) As String
        Dim result As String
        Dim type As String

        Dim textInfo = System.Globalization.CultureInfo.InvariantCulture.TextInfo

        ' The drug name is followed by a blank line, which separates it from the dosing line.
        result = textInfo.ToTitleCase(Trim(item.PrintName).ToLower) & vbCrLf & vbCrLf

        ' Trim removes only outer spaces, so an empty middle part leaves a double space: Dosage
        ' "1", Frequency "", Instructions "daily" gives "1  daily".
        result &= Trim(item.Dosage & " " & item.Frequency & " " & item.Instructions)
        If item.UnusualDoseFlag = True Then result &= "   Unusual Dose: Y"
        result &= vbCrLf

        ' A repeat count of zero or less prints "0 Repeats".
        If item.Repeats > 0 Then
            type = item.Repeats & " Repeats"
        Else
            type = "0 Repeats"
        End If
        ' A null RepeatInterval reads as 0 and is omitted. For example, 3 repeats with interval 14
        ' and Reg24 set gives "3 Repeats Max Repeat Interval:14 Reg24".
        If item.RepeatInterval.GetValueOrDefault > 0 Then
            type &= " Max Repeat Interval:" & item.RepeatInterval.GetValueOrDefault
        End If
        If item.Regulation24 Then type &= " Reg24"

        ' The quantity is title-cased like the name, e.g. "60 TABLETS" prints as "60 Tablets".
        result &= "Qty " & textInfo.ToTitleCase(Trim(item.Qty).ToLower) & "   " & type & vbCrLf


        If item.UnusualQtyFlag = True Then result &= "Unusual Qty: Y" & vbCrLf

        If Not String.IsNullOrEmpty(item.DoctorNotes) Then result &= "Notes: " & item.DoctorNotes & vbCrLf

        If Not String.IsNullOrEmpty(item.MaxQtyAuth) Then result &= "Max Authorised Qty: " & item.MaxQtyAuth & vbCrLf


        If Not String.IsNullOrEmpty(item.AuthRefNumber) Then
            result &= "Controlled Drug " & GetDrugAuthorizationName() & ": " & item.AuthRefNumber & vbCrLf
        End If


        If Not String.IsNullOrEmpty(item.ReasonForPrescription) Then result &= "Reason for rx: " & item.ReasonForPrescription & vbCrLf

        Dim useType = ""

        ' UseType codes 1 to 6 map to restriction phrases, and any other value adds no line.
        If item.UseType = 1 Then
            useType = "for dental treatment only"
        ElseIf item.UseType = 2 Then
            useType = "for midwifery treatment only"
        ElseIf item.UseType = 3 Then
            useType = "for optometry treatment only"
        ElseIf item.UseType = 4 Then
            useType = "for podiatric treatment only"
        ElseIf item.UseType = 5 Then
            useType = "for treatment of foot conditions only"
        ElseIf item.UseType = 6 Then
            useType = "for ocular treatment only"
        End If

        If Not String.IsNullOrEmpty(useType) Then result &= useType & vbCrLf

        ' Streamline is checked before Authority, so an item with both bits set prints only the
        ' Streamline approval wording. Each approval line ends with a space before the line break.
        If (item.PBSType And PrescriptionItemPBSType.StreamLineAuthority) = PrescriptionItemPBSType.StreamLineAuthority Then
            result &= "Streamline Approval No " & item.ApprovalNo & " " & vbCrLf
            result &= "Indication for use: " & item.AuthorityIndication & vbCrLf
        ElseIf (item.PBSType And PrescriptionItemPBSType.Authority) = PrescriptionItemPBSType.Authority Then
            result &= "Phone Approval No " & item.ApprovalNo & " " & vbCrLf
            result &= "Indication for use: " & item.AuthorityIndication & vbCrLf
        End If

        Return result
    End Function
End Class
