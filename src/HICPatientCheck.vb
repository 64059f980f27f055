''' <summary>
''' Checks a PatientDetails record and returns accumulated, newline-terminated error text, where an
''' empty or Nothing result means no problems. checkPatient joins checkMandatoryFields and
''' checkFieldsValidations, and the latter joins the address, Medicare, pension and DVA checks. In
''' this class only checkMedicare and checkDVA do work; the others return "" or Nothing, and all are
''' Overridable so derived checkers can replace them. Medicare numbers are checked by length,
''' numeric form and a weighted check digit. DVA veteran file numbers are parsed as a state letter,
''' an optional listed war code, digits and at most one trailing letter. The short constants are the
''' war codes accepted by IsWarCodeValid.
''' </summary>
Public Class HICPatientCheck


    Private mvarPatient As PatientDetails

    Public Const PC_PATIENT_FIRSTNAME_LEN As Integer = 40
    Public Const PC_PATIENT_FAMILYNAME_LEN As Integer = 40
    Public Const PC_PATIENT_MEDICARDNUM_LEN As Integer = 10
    Public Const PC_PATIENT_REFNUM_LEN As Integer = 1

    Private Const SPACES As String = " "
    Private Const X As String = "X"
    Private Const KM As String = "KM"
    Private Const SR As String = "SR"
    Private Const SS As String = "SS"
    Private Const SM As String = "SM"
    Private Const SWP As String = "SWP"
    Private Const AGX As String = "AGX"
    Private Const BW As String = "BW"
    Private Const GW As String = "GW"
    Private Const CGW As String = "CGW"
    Private Const P As String = "P"
    Private Const PX As String = "PX"
    Private Const PAD As String = "PAD"
    Private Const PAM As String = "PAM"
    Private Const PCA As String = "PCA"
    Private Const PCR As String = "PCR"
    Private Const PCV As String = "PCV"
    Private Const PMS As String = "PMS"
    Private Const PSW As String = "PSW"
    Private Const PWO As String = "PWO"
    Private Const HKX As String = "HKX"
    Private Const MAL As String = "MAL"
    Private Const N As String = "N"
    Private Const NX As String = "NX"
    Private Const NSW As String = "NSW"
    Private Const CN As String = "CN"
    Private Const CNX As String = "CNX"
    Private Const IV As String = "IV"
    Private Const NF As String = "NF"
    Private Const NG As String = "NG"
    Private Const RD As String = "RD"
    Private Const RDX As String = "RDX"
    Private Const SA As String = "SA"
    Private Const SAX As String = "SAX"
    Private Const A As String = "A"
    Private Const BUR As String = "BUR"
    Private Const CNK As String = "CNK"
    Private Const CNS As String = "CNS"
    Private Const FIJ As String = "FIJ"
    Private Const GHA As String = "GHA"
    Private Const HKS As String = "HKS"
    Private Const IND As String = "IND"
    Private Const KYA As String = "KYA"
    Private Const MAU As String = "MAU"
    Private Const MLS As String = "MLS"
    Private Const MTX As String = "MTX"
    Private Const MWI As String = "MWI"
    Private Const NK As String = "NK"
    Private Const NGR As String = "NGR"
    Private Const NRD As String = "NRD"
    Private Const NSS As String = "NSS"
    Private Const PK As String = "PK"
    Private Const SL As String = "SL"
    Private Const SUD As String = "SUD"
    Private Const TZA As String = "TZA"

    ''' <summary>
    ''' Public so callers can compare against the exact DVA messages that
    ''' IsVeteranFileNoCorrectFormat returns.
    ''' </summary>
    Public Const ERR_DVA_VTFILENO_LEN As String = "Veteran File No should be less than equal to 9 characters"
    Public Const ERR_DVA_VTFILENO_STATECDE As String = "State Specified in the Veteran File Number is not valid"
    Public Const ERR_DVA_VTFILENO_WARCDE As String = "War Code specified in the Veteran File Number is not valid"

    Public Sub New(ByVal pat As PatientDetails)
        mvarPatient = pat
    End Sub

    ''' <summary>
    ''' Strings concatenate with Nothing as "", so a clean patient gives an empty string.
    ''' </summary>
    Public Function checkPatient(ByVal ct As CheckType) As String
        Dim msg As String = ""
        msg += checkMandatoryFields(ct)
        msg += checkFieldsValidations(ct)
        Return msg
    End Function

    Protected Overridable Function checkMandatoryFields(ByVal ct As CheckType) As String
        Return Nothing
    End Function

    Protected Overridable Function checkFieldsValidations(ByVal ct As CheckType) As String
        Dim msg As String = ""
        msg += checkAddress(ct)
        msg += checkMedicare(ct)
        msg += checkPension(ct)
        msg += checkDVA(ct)
        Return msg
    End Function

    ''' <summary>
    ''' Blank names are accepted here, and a length of 41 or more adds the message "less than 41
    ''' Chars"; both the length and the format problems can be reported together.
    ''' </summary>
    Protected Overridable Function checkFname(ByVal ct As CheckType) As String
        Dim errMsg As String
        Dim fname As String = mvarPatient.FirstName
        If Trim(fname) = "" Then
        Else
            If fname.Length > PC_PATIENT_FIRSTNAME_LEN Then
                errMsg = errMsg + "Firstname should be less than " & (PC_PATIENT_FIRSTNAME_LEN + 1) & " Chars" + vbNewLine
            End If

            If Not IsCorrectFirstNameFormat(fname) Then
                errMsg += "Invalid Firstname" + vbNewLine
            End If
        End If
        Return errMsg
    End Function

    ''' <summary>
    ''' Works like checkFname, but uses the family-name pattern, which allows up to three hyphens.
    ''' </summary>
    Protected Overridable Function checkLname(ByVal ct As CheckType) As String
        Dim errMsg As String
        Dim lname As String = mvarPatient.LastName
        If Trim(lname) = "" Then
        Else
            If lname.Length > PC_PATIENT_FAMILYNAME_LEN Then
                errMsg = errMsg + "Lastname should be less than " & (PC_PATIENT_FAMILYNAME_LEN + 1) & " Chars" + vbNewLine
            End If
            If Not IsCorrectFamilyFormat(lname) Then
                errMsg += "Invalid Lastname" + vbNewLine
            End If
        End If
        Return errMsg
    End Function

    Protected Overridable Function checkAddress(ByVal ct As CheckType) As String
        Return ""
    End Function

    ''' <summary>
    ''' Stops at the first failure in this order: not numeric, then not exactly 10 characters, then
    ''' a bad check digit; a blank number passes.
    ''' </summary>
    Protected Overridable Function checkMedicare(ByVal ct As CheckType) As String
        Dim errMsg As String
        Dim medicare As String = mvarPatient.medicare
        If Trim(medicare) = "" Then
        Else
            If Not IsNumeric(medicare) Then
                errMsg += "Medicare number should be numeric" + vbNewLine
                Return errMsg
            End If
            If medicare.Length <> PC_PATIENT_MEDICARDNUM_LEN Then
                errMsg = errMsg + "Medicare number should be " & PC_PATIENT_MEDICARDNUM_LEN & " Chars" + vbNewLine
                Return errMsg
            End If
            If Not CorrectMedicareDigits(medicare) Then
                errMsg += "Medicare number is not valid" + vbNewLine
            End If
        End If
        Return errMsg
    End Function

    ''' <summary>
    ''' The Medicare reference must be a single numeric character when present; a blank value
    ''' passes.
    ''' </summary>
    Protected Overridable Function checkMedicareRef(ByVal ct As CheckType) As String
        Dim errMsg As String
        Dim medRefNo As String = mvarPatient.medicareExt
        If Trim(medRefNo) = "" Then
        Else
            If Not IsNumeric(medRefNo) Then
                errMsg += "Medicare Ref number should be numeric" + vbNewLine
                Return errMsg
            End If
            If medRefNo.Length <> PC_PATIENT_REFNUM_LEN Then
                errMsg = errMsg + "Medicare Ref number should be " & PC_PATIENT_REFNUM_LEN & " Chars" + vbNewLine
            End If
        End If
        Return errMsg
    End Function

    Protected Overridable Function checkPension(ByVal ct As CheckType) As String
        Return ""
    End Function

    ''' <summary>
    ''' The number is trimmed first, so a whitespace-only value is treated as absent. Any message
    ''' from the format check is prefixed with "Invalid DVA no:" and ends with a newline.
    ''' </summary>
    Protected Overridable Function checkDVA(ByVal ct As CheckType) As String
        Dim msg As String = ""
        Dim _DVANo As String = Trim(mvarPatient.DVANo)
        If Trim(_DVANo) <> "" Then
            msg = Me.IsVeteranFileNoCorrectFormat(_DVANo)
            If Trim(msg) <> "" Then
                msg = "Invalid DVA no:" + msg + vbNewLine
            End If
        Else

        End If
        Return msg
    End Function

#Region "CheckProperties"

    ''' <summary>
    ''' Requires a leading letter, then letters, digits, spaces or apostrophes with at most one
    ''' hyphen; for example "Mary-Jo" matches and "Mary--Jo" does not.
    ''' </summary>
    Public Function IsCorrectFirstNameFormat(ByVal s As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(s, "^([A-Za-z])([A-Za-z ']|\d)*-{0,1}([A-Za-z ']|\d)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    Public Function IsCorrectFamilyFormat(ByVal s As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(s, "^([A-Za-z])([A-Za-z ']|\d)*-{0,1}([A-Za-z ']|\d)*-{0,1}([A-Za-z ']|\d)*-{0,1}([A-Za-z ']|\d)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Weights the first eight digits by 1,3,7,9,1,3,7,9 and compares the total mod 10 (the length
    ''' constant) with the ninth digit; the tenth is not checked. For example 2123456701 gives
    ''' 2+3+14+27+4+15+42+63=170, 170 mod 10 = 0, which matches the ninth digit 0.
    ''' </summary>
    Public Function CorrectMedicareDigits(ByVal s As String) As Boolean
        If s.Length <> PC_PATIENT_MEDICARDNUM_LEN Then
            Return False
        End If

        Dim Total As Integer = CInteger(s(0))
        Total += CInteger(s(1)) * 3
        Total += CInteger(s(2)) * 7
        Total += CInteger(s(3)) * 9
        Total += CInteger(s(4))
        Total += CInteger(s(5)) * 3
        Total += CInteger(s(6)) * 7
        Total += CInteger(s(7)) * 9
        If CInteger(s(8)) <> (Total Mod PC_PATIENT_MEDICARDNUM_LEN) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Blank or unparsable input becomes 0, so a non-digit character counts as 0 in the check-digit
    ''' sum instead of throwing.
    ''' </summary>
    Public Function CInteger(ByVal str As String) As Integer
        Try
            str = Trim(str)
            If str = String.Empty OrElse str Is Nothing Then
                Return 0
            Else
                Return CInt(str)
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when valid, otherwise a message. The caller passes a non-empty trimmed
    ''' value, so val(0) in IsStateValid always has a character. For example "NX123456" passes:
    ''' state N, war code X, remaining digits "123456".
    ''' </summary>
    Private Function IsVeteranFileNoCorrectFormat(ByVal fileno As String) As String
        fileno = Trim(UCase(fileno))
        If fileno Is Nothing OrElse fileno.Length = 1 Then
            Return "Incorrect"
        End If

        Dim Err As String
        If fileno.Length > 9 Then
            Err += ERR_DVA_VTFILENO_LEN
            Return Err
        End If

        'Check Validity of State Code
        If Not IsStateValid(fileno) Then
            Err += ERR_DVA_VTFILENO_STATECDE
            Return Err
        End If

        Dim WarIndex As Integer
        ' Everything after the state letter; IsWarCodeValid returns the war code length, which is
        ' 0 when digits start at once, so no war code is accepted.
        Dim restOfString As String = fileno.Substring(1)

        'Check Validity of War Code
        WarIndex = IsWarCodeValid(restOfString)
        If WarIndex <= -1 Then
            Err += ERR_DVA_VTFILENO_WARCDE
            Return Err
        End If

        Dim restOfStringAfterWar As String = restOfString.Substring(WarIndex)

        'Rule 7
        If restOfStringAfterWar Is Nothing Then
            Return "Incorrect"
        End If


        'Rule1
        Try
            ' Nothing after the war code (as in "NX") makes Substring(0, 1) throw, which gives the
            ' "Invalid DVA No" message.
            If Not Char.IsDigit(restOfStringAfterWar.Substring(0, 1)) Then
                Return "Incorrect"
            End If
        Catch ex As Exception
            Return "Invalid DVA No" + vbNewLine
        End Try

        'Rule 2
        Try
            ' An all-digit remainder is rejected only at the full 9 characters; for example
            ' "Q12345678" fails, while "Q1234567" passes.
            If IsNumeric(restOfStringAfterWar) Then
                If fileno.Length = 9 Then
                    Return "Incorrect"
                End If
            End If
        Catch ex As Exception

        End Try
        Dim chrLetter As Char
        Dim NumOfLetter As Integer = 0
        ' Digits may be followed by at most one letter and nothing after it; for example "N123A"
        ' passes, but "N12A3" and "N12AB" fail, and any other character fails.
        For Each chrLetter In restOfStringAfterWar.ToCharArray()
            'Rule 3 & 4
            If Char.IsDigit(chrLetter) Then
                If NumOfLetter >= 1 Then
                    Return "Incorrect"
                End If
            ElseIf Char.IsLetter(chrLetter) Then
                NumOfLetter += 1
                'If Rule 5 is valid
                If NumOfLetter > 1 Then
                    Return "Incorrect"
                End If
            Else
                'Rule 6
                'The rest of the fileno should be either a digit or a letter
                Return "Incorrect"
            End If
        Next

        Return Err
    End Function

    ''' <summary>
    ''' The first character must be one of N, Q, S, T, V or W.
    ''' </summary>
    Private Function IsStateValid(ByVal val As String) As Boolean
        Select Case UCase(val(0))
            Case "N", "Q", "S", "T", "V", "W"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Takes the leading non-digit characters as the war code. It returns 0 when there are none,
    ''' the trimmed code's length when the code is in the list, and -1 otherwise; for example
    ''' "SWP123" returns 3.
    ''' </summary>
    Private Function IsWarCodeValid(ByVal val As String) As Integer
        Dim warCode As String
        Dim Letter As Char
        For Each Letter In val.ToCharArray()
            If Char.IsDigit(Letter) Then
                Exit For
            End If
            warCode += Letter

        Next
        If warCode Is Nothing Then
            Return 0
        End If
        warCode = Trim(warCode)

        Select Case warCode
            Case X, KM, SR, SS, SM, SWP, AGX, BW, GW, CGW, HICPatientCheck.P, PX, PAD, PAM, PCA, PCR, PCV, PMS, PSW, PWO, HKX, MAL, HICPatientCheck.N, NX, NSW, CN, CNX, IV, NF, NG, RD, RDX, SA, SAX, HICPatientCheck.A, BUR, CNK, CNS, FIJ, GHA, HKS, IND, KYA, MAU, MLS, MTX, MWI, NK, NGR, NRD, NSS, PK, SL, SUD, TZA
                Return warCode.Length
            Case Else
                Return -1
        End Select
    End Function

#End Region

End Class
