''' <summary>
''' Shared helpers that format HL7 field values for the order messages. They cover escaping and
''' unescaping of the delimiter characters, practice contact numbers, provider identifiers for staff
''' and address-book entries, and patient phone numbers and identifiers. They hold no state; each
''' builds a string from the object passed in. The patient phone and single-identifier helpers
''' return Nothing when the source value is empty, and GetPatientIdentifiers relies on that to skip
''' them.
''' </summary>
Public Class HL7Common
    ''' <summary>
    ''' Performs the same HL7 escaping as EorderPath.Esc, with the backslash first for the same
    ''' reason, but leaves line breaks untouched.
    ''' </summary>
    Public Shared Function Esc(ByVal s As String) As String
        If s Is Nothing Then
            Return s
        End If
        s = s.Replace("\", "\E\")
        s = s.Replace("|", "\F\")
        s = s.Replace("^", "\S\")
        s = s.Replace("&", "\T\")
        s = s.Replace("~", "\R\")
        Return s
    End Function

    ''' <summary>
    ''' Reverses Esc: each \E\, \F\, \S\, \T\ or \R\ maps by its letter's position in "EFSTR" to the
    ''' character at the same position in "\|^&amp;~", so "a\S\b" becomes "a^b". A single regex pass
    ''' decodes all sequences, so a decoded backslash is never read as the start of another
    ''' sequence.
    ''' </summary>
    Public Shared Function UnEsc(ByVal s As String) As String
        If s Is Nothing Then
            Return s
        End If
        s = System.Text.RegularExpressions.Regex.Replace(s, "\\([EFSTR])\\", Function(m As System.Text.RegularExpressions.Match) "\|^&~".Chars("EFSTR".IndexOf(m.Groups(1).Value)).ToString())
        Return s
    End Function

    ''' <summary>
    ''' Phone and fax become repetitions separated by "~". The trailing "~" is trimmed when there is
    ''' no fax, so phone P alone gives "^WPN^PH^^^^P", and a practice with neither gives an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetContactPhone(ByVal prac As Practice) As String
        Dim sb As String = ""
        If Not String.IsNullOrEmpty(prac.Phone1) Then
            sb &= "^WPN^PH^^^^" & prac.Phone1 & "~"
        End If
        If Not String.IsNullOrEmpty(prac.Fax) Then
            sb &= "^WPN^FX^^^^" & prac.Fax
        End If
        Return sb.TrimEnd("~"c)
    End Function

    ''' <summary>
    ''' The provider number comes first, then the escaped surname, given name and title; the
    ''' provider number itself is not escaped. The AddBook overload below builds the same layout.
    ''' </summary>
    Public Shared Function GetProviderIdentifier(ByVal staff As AllDataObjects.StaffDetails) As String
        Return staff.ProvNo & "^" & Esc(staff.LastName) & "^" & Esc(staff.FirstName) & "^^^" & Esc(staff.Title) & "^^^AUSHICPR"
    End Function

    Public Shared Function GetProviderIdentifier(ByVal addBook As AllDataObjects.AddBook) As String
        Return addBook.ProvNo & "^" & Esc(addBook.LastName) & "^" & Esc(addBook.FirstName) & "^^^" & Esc(addBook.Title) & "^^^AUSHICPR"
    End Function


    ''' <summary>
    ''' Spaces are removed from inside the number as well as trimmed from the ends, and a trailing
    ''' component separator is added. The mobile and work helpers follow the same pattern with ORN
    ''' and WPN.
    ''' </summary>
    Public Shared Function GetPatientHomePhone(ByVal pat As PatientDetails) As String
        If Not String.IsNullOrEmpty(pat.ctcDet.hPhone) Then
            Return "^PRN^PH^^^^" & Trim(pat.ctcDet.hPhone).Replace(" ", "") & "^"
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetPatientMobilePhone(ByVal pat As PatientDetails) As String
        If Not String.IsNullOrEmpty(pat.ctcDet.mobile) Then
            Return "^ORN^PH^^^^" & Trim(pat.ctcDet.mobile).Replace(" ", "") & "^"
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetPatientWorkPhone(ByVal pat As PatientDetails) As String
        If Not String.IsNullOrEmpty(pat.ctcDet.wPhone) Then
            Return "^WPN^PH^^^^" & Trim(pat.ctcDet.wPhone).Replace(" ", "") & "^"
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The order is Medicare, DVA, then IHI, joined with "~". Absent identifiers are skipped, and a
    ''' patient with none gets an empty string rather than Nothing.
    ''' </summary>
    Public Shared Function GetPatientIdentifiers(ByVal pat As PatientDetails) As String
        Dim patientIdentifiers As New List(Of String)
        Dim d, tmp As String
        d = Nothing
        tmp = ""
        d = GetPatientIdentifierMedicare(pat)
        If Not d Is Nothing Then patientIdentifiers.Add(d)
        d = GetPatientIdentifierDVA(pat)
        If Not d Is Nothing Then patientIdentifiers.Add(d)
        d = GetPatientIdentifierIHI(pat)
        If Not d Is Nothing Then patientIdentifiers.Add(d)
        If patientIdentifiers.Count > 0 Then tmp = String.Join("~", patientIdentifiers.ToArray())
        Return tmp
    End Function

    Public Shared Function GetPatientIdentifierIHI(ByVal pat As PatientDetails) As String
        If Not String.IsNullOrEmpty(pat.IHINumber) Then
            Return pat.IHINumber & "^^^AUSHIC^NI"
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The extension is appended directly to the number, with no separator.
    ''' </summary>
    Public Shared Function GetPatientIdentifierMedicare(ByVal pat As PatientDetails) As String
        If Not String.IsNullOrEmpty(pat.medicare) Then
            Return pat.medicare & pat.medicareExt & "^^^AUSHIC^MC"
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetPatientIdentifierDVA(ByVal pat As PatientDetails) As String
        If Not String.IsNullOrEmpty(pat.DVANo) Then
            Return pat.DVANo & "^^^AUSDVA"
        Else
            Return Nothing
        End If
    End Function
End Class
