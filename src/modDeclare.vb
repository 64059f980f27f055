' Holds the application-wide session state and shared helpers in one module. The session state is
' the current login, staff member and practice, plus caches of clinical searches, reports and
' staff absences. The permission checks read that state, and an admin login passes every check.
' The lazily loaded properties need mv_staff set before their first read and then keep their
' result until replaced. The rest are helpers that work without the session: XML escaping and
' parsing, name and range formatting, field validation, reflection-based property access, MD5
' hashing, temp file naming and ad hoc queries.
Imports AllDataObjects.RecallSystem
Imports System.Data
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Text
Imports HWSCommon
Imports System.IO
Imports System.Reflection
Imports GPC.HIC.Core
Imports GPC.HIC.Interfaces

Public Module modDeclare
#Region "Constants for Page Margins"
    Public mv_page_margin_top As Integer = 30
    Public mv_page_margin_left As Integer = 30
    Public mv_page_margin_bottom As Integer = 30
    Public mv_page_margin_right As Integer = 30
#End Region
    Public Const BLOODVALUE1 As String = "883-9"
    Public Const BLOODVALUE2 As String = "882-1"
    Public Const BLOODVALUE3 As String = "J1450"
    Public Const MIN_OBS_AGE As Integer = 11
    Private _feetypes As BillItemCosts
    Public Const NEWID As Integer = -1 'Default Identifier for CurentlyAdded Item in Add Mode
    Public Const CtrlMask As System.Int32 = 8
    Private _rpts As ReportDetails
    Private _ClinSearches As SavedClinicalSearchs
    ''' <summary>
    ''' Loads the staff record with ID 1 into mv_staff, so IsDoctor, IsStaffOrAdmin and later first
    ''' reads of ClinicalSearches and Reports act for that record. Caches already loaded for an
    ''' earlier staff member are kept.
    ''' </summary>
    Public Sub SetAdminUser()
        mv_staff = StaffFactory.getStaffDetailsById(1)
    End Sub
    Public ReadOnly Property IsDoctorOrAdmin()
        Get
            ' With no staff loaded, the staff test fails without touching mv_staff, so only the
            ' login's admin flag decides.
            Return (Not mv_staff Is Nothing AndAlso mv_staff.IsDoctor) OrElse mv_login.isAdmin
        End Get
    End Property
    Public Function IsStaffOrAdmin(ByVal code As String) As Boolean
        ' Staff key and code are compared after upper-casing, so "abc" matches a staff Key of
        ' "ABC"; an admin login passes regardless of the code.
        Return (Not mv_staff Is Nothing AndAlso UCase(mv_staff.Key) = UCase(code)) OrElse mv_login.isAdmin
    End Function
    Private mEnableIHI As Boolean
    Public Property EnableIHI() As Boolean
        Get
            Return mEnableIHI
        End Get

        Set(ByVal Value As Boolean)
            mEnableIHI = Value
        End Set
    End Property
    Private mEnableAutoIHISearch As Boolean = True
    Public Property EnableAutoIHISearch() As Boolean
        Get
            Return mEnableAutoIHISearch
        End Get

        Set(ByVal Value As Boolean)
            mEnableAutoIHISearch = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a fraction: 0.1 means 10 percent.
    ''' </summary>
    Private _GstRate As Decimal = 0.1
    Public Property GSTRate() As Decimal
        Get
            Return _GstRate
        End Get
        Set(ByVal Value As Decimal)
            _GstRate = Value
        End Set
    End Property
    Private _mv_login As New Login
    ''' <summary>
    ''' The setter also copies the login name into MdlCommon.mv_loginName, so code reading that
    ''' field stays in step. Assigning Nothing clears it to an empty string rather than leaving the
    ''' old name.
    ''' </summary>
    Public Property mv_login() As Login
        Get
            Return _mv_login
        End Get
        Set(ByVal Value As Login)

            _mv_login = Value
            If _mv_login Is Nothing Then
                MdlCommon.mv_loginName = ""
            Else
                MdlCommon.mv_loginName = _mv_login.Name
            End If
        End Set
    End Property
    Public Property FeeTypes() As BillItemCosts
        Get
            Return _feetypes
        End Get
        Set(ByVal Value As BillItemCosts)
            _feetypes = Value
        End Set
    End Property
    Public ReadOnly Property IsDoctor() As Boolean
        Get
            ' With no staff loaded, reading IsDoctor on Nothing throws, and the Catch turns that
            ' into False.
            Try
                Return mv_staff.IsDoctor
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property
    Private _isserver As Boolean
    Private checkserver As Boolean
    ''' <summary>
    ''' The first call scans every installed Windows service for the display name shown, comparing
    ''' case-insensitively. checkserver then makes later calls return the cached answer without
    ''' scanning again, so a service installed after the first call is not seen.
    ''' </summary>
    Public Function IsServer() As Boolean
        If checkserver = False Then
            Dim arr As ServiceProcess.ServiceController()
            arr = ServiceProcess.ServiceController.GetServices
            Dim i As Integer
            _isserver = False
            For i = 0 To arr.Length - 1

                If UCase(arr(i).DisplayName) = UCase("GP Service") Then
                    _isserver = True
                End If
            Next
            checkserver = True
        End If
        Return _isserver
    End Function
    Public ReadOnly Property IsAdmin() As Boolean
        Get
            Try
                Return mv_login.isAdmin
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property
    Public Property ClinicalSearches() As SavedClinicalSearchs
        Get
            ' Loaded on first read from the current staff ID, so mv_staff must be set by then or
            ' the read throws. A Nothing from the database is replaced by an empty collection, so
            ' callers never get Nothing here.
            If _ClinSearches Is Nothing Then
                _ClinSearches = SavedClinicalSearchDBLayer.GetByStaffID(mv_staff.ID)
            End If
            If _ClinSearches Is Nothing Then
                _ClinSearches = New SavedClinicalSearchs
            End If
            Return _ClinSearches
        End Get
        Set(ByVal Value As SavedClinicalSearchs)
            _ClinSearches = Value
        End Set
    End Property
    Public Property Reports() As ReportDetails
        Get
            ' Same lazy pattern as ClinicalSearches, keyed on CurrStaff. The loaded list stays
            ' cached until the setter replaces it, even if the staff member changes.
            If _rpts Is Nothing Then
                _rpts = ReportDetailDBLayer.GetAllSharedReports(CurrStaff)
            End If
            If _rpts Is Nothing Then
                _rpts = New ReportDetails
            End If
            Return _rpts
        End Get
        Set(ByVal Value As ReportDetails)
            _rpts = Value
        End Set
    End Property
    Public Property CurrStaff() As StaffDetails
        Get
            Return mv_staff
        End Get
        Set(ByVal Value As StaffDetails)
            mv_staff = Value
        End Set
    End Property
    Public Property pracProf() As Practice
        Get
            Return mvar_practice
        End Get
        Set(ByVal Value As Practice)
            mvar_practice = Value
        End Set
    End Property

    ''' <summary>
    ''' param is "total,decimals", e.g. "5,2": 5 digits in all, 2 after the point, leaving 3 before
    ''' it. For "123.45", 3 &lt;= 3 and 2 &lt;= 2, so False; for "1234.5", 4 &gt; 3, so True. A
    ''' param with no comma makes IndexOf return -1, and Substring then throws.
    ''' </summary>
    Public Function exceedsRange(ByVal num As String, ByVal param As String) As Boolean

        Dim pos As Integer = param.IndexOf(",")
        Dim decNum As Integer = Val(param.Substring(0, pos))
        Dim decPlaces As Integer = Val(param.Substring(pos + 1, param.Length - (pos + 1)))
        decNum = decNum - decPlaces
        Dim pos1 As Integer = num.IndexOf(".")
        ' Only a point after the first character splits the number. Text with no point, or one at
        ' index 0, is compared whole against the integer-digit limit.
        If pos1 > 0 Then
            If num.Substring(0, pos1).Length > decNum OrElse num.Substring(pos1 + 1, num.Length - (pos1 + 1)).Length > decPlaces Then
                Return True
            Else
                Return False
            End If
        Else
            If num.Length > decNum Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    Public StaffAwayFutureCollection As Hashtable
    ''' <summary>
    ''' Rebuilds the shared absence table from all staff not marked deleted, replacing any earlier
    ''' contents.
    ''' </summary>
    Public Sub populateStaffHash()
        Dim vic As Collection
        vic = StaffFactory.getAllStaffIDsNotDeleted()
        StaffAwayFutureCollection = StaffAwayDBLayer.getFutureAwaysInStaffHash(vic)
    End Sub
#Region "Convert String to Byte array and vice Versa"
    Private _encode As System.Text.ASCIIEncoding
    Public ReadOnly Property Encoder() As System.Text.Encoding
        Get
            ' ASCII encoding: characters outside the ASCII range come out as "?" in both
            ' directions, so text survives StrImg and ImgStr only if it is plain ASCII.
            If _encode Is Nothing Then
                _encode = New System.Text.ASCIIEncoding
            End If
            Return _encode
        End Get
    End Property
    ''' <summary>
    ''' An image column's bytes: taken as they are when the reader gives binary data, otherwise
    ''' its text turned into bytes with Encoder.
    ''' </summary>
    Public Function ImgBytes(ByVal value As Object) As Byte()
        If TypeOf value Is Byte() Then Return DirectCast(value, Byte())
        Return Encoder.GetBytes(value.ToString())
    End Function
    Public Function StrImg(ByVal img() As Byte) As String
        Dim s As System.Text.Encoding
        ' Length compared with Nothing is compared with 0, so an empty array gives Nothing rather
        ' than an empty string.
        If img.Length = Nothing Then Return Nothing
        s = Encoder
        Return s.GetString(img)
    End Function
    Public Function ImgStr(ByVal img As String) As Byte()
        Dim s As System.Text.Encoding
        s = Encoder
        Return s.GetBytes(img)
    End Function
    ''' <summary>
    ''' Produces a SQL literal: None becomes an unquoted null. Any other value is concatenated as
    ''' its numeric value inside quotes, which convertDBToPBSType can parse back.
    ''' </summary>
    Public Function ConvertPBSTypeToDB(ByVal pt As PrescriptionItemPBSType) As String
        If pt = PrescriptionItemPBSType.None Then
            Return "null"
        Else
            Return "'" & pt & "'"
        End If
    End Function
    Public Function convertDBToPBSType(ByVal str As String) As PrescriptionItemPBSType
        Dim pt As PrescriptionItemPBSType = PrescriptionItemPBSType.None
        Try
            ' Enum.Parse accepts both the number written by ConvertPBSTypeToDB and the member
            ' names. Any text it rejects, including Nothing or blanks, leaves the result as None.
            pt = System.Enum.Parse(pt.GetType, Trim(str))
        Catch ex As Exception

        End Try
        Return pt
    End Function
    ''' <summary>
    ''' Builds a flag set from free text, case-insensitively. "PBS/RPBS" sets both PBS and RPBS,
    ''' "RPBS" alone sets RPBS, and a plain "PBS" adds no PBS flag. AUTHORITY wins over RESTRICTED
    ''' when both appear, while SECTION 100 and STREAMLINED are added on top. For example, "PBS/RPBS
    ''' Authority Streamlined" gives PBS, RPBS, Authority and StreamLineAuthority.
    ''' </summary>
    Public Function GetPBSType(ByVal str As String) As PrescriptionItemPBSType
        Dim retVal As PrescriptionItemPBSType = PrescriptionItemPBSType.None
        str = UCase(str)
        If Not str Is Nothing Then

            If str.IndexOf("PBS/RPBS") >= 0 Then
                retVal = PrescriptionItemPBSType.PBS Or PrescriptionItemPBSType.RPBS
            ElseIf str.IndexOf("RPBS") >= 0 Then
                retVal = PrescriptionItemPBSType.RPBS
            End If
            If str.IndexOf("AUTHORITY") >= 0 Then
                retVal = retVal Or PrescriptionItemPBSType.Authority
            ElseIf str.IndexOf("RESTRICTED") >= 0 Then
                retVal = retVal Or PrescriptionItemPBSType.Restricted
            End If
            If str.IndexOf("SECTION 100") >= 0 Then
                retVal = retVal Or PrescriptionItemPBSType.Section100
            End If
            If str.IndexOf("STREAMLINED") >= 0 Then
                retVal = retVal Or PrescriptionItemPBSType.StreamLineAuthority
            End If

        End If
        Return retVal
    End Function

#End Region
    ''' <summary>
    ''' Reads "hours.minutes" text, where the digits after the point are minutes. With "8.30", Hr
    ''' takes the 8 and Min is (8.30 - 8) * 100 = 30. Blank or non-numeric text, or any conversion
    ''' error, returns a fresh HourMin untouched.
    ''' </summary>
    Public Function GetHourMinFromText(ByVal txt As String) As HourMin
        Dim txtval As HourMin = New HourMin
        Dim decVal As Decimal
        Try
            If Trim(txt) <> "" AndAlso IsNumeric(txt) Then
                decVal = CDec(txt)

                txtval.Hr = decVal
                txtval.Min = (decVal - txtval.Hr) * 100
            End If
        Catch ex As Exception

        End Try

        Return txtval
    End Function
    Public Function cleanForXML(ByVal str As String) As String
        Dim retStr As String = str
        If retStr Is Nothing Then Return Nothing
        ' The ampersand is escaped first, so the ampersands in the entities added below are not
        ' escaped a second time.
        retStr = retStr.Replace("&", "&amp;")
        retStr = retStr.Replace("<", "&lt;")
        retStr = retStr.Replace(">", "&gt;")
        retStr = retStr.Replace("'", "&apos;")
        retStr = retStr.Replace("""", "&quot;")
        Return retStr
    End Function
    Public Function removeXMLText(ByVal str As String) As String
        Dim retStr As String = str
        If retStr Is Nothing Then Return Nothing
        retStr = retStr.Replace("&lt;", "<")
        retStr = retStr.Replace("&gt;", ">")
        retStr = retStr.Replace("&apos;", "'")
        retStr = retStr.Replace("&quot;", """")
        ' &amp; is decoded last, so escaped entity text such as "&amp;lt;" becomes "&lt;" rather
        ' than "<".
        retStr = retStr.Replace("&amp;", "&")
        Return retStr
    End Function
    ''' <summary>
    ''' Returns Nothing for a blank value, so concatenated output simply omits the element. Only the
    ''' value is escaped, not the tag. ToXml("name", "A&amp;B") gives
    ''' "&lt;name&gt;A&amp;amp;B&lt;/name&gt;" followed by CR LF.
    ''' </summary>
    Public Function ToXml(ByVal tag As String, ByVal value As String) As String
        Dim str As String
        tag = Trim(tag)
        If Trim(value) = "" Then Return Nothing
        str = "<" & tag
        str = str & ">" & cleanForXML(value) & "</" & tag & ">"
        str = str & vbCrLf
        Return str
    End Function
    ''' <summary>
    ''' Returns a leading space and an escaped, quoted value, e.g. ToXmlAttr("id", "5") gives "
    ''' id=""5""" ready to append after a tag name. A blank value yields Nothing, which drops the
    ''' attribute.
    ''' </summary>
    Public Function ToXmlAttr(ByVal attr As String, ByVal value As String) As String
        Dim str As String
        attr = Trim(attr)
        If Trim(value) = "" Then Return Nothing
        str = " " & attr
        str = str & "=""" & cleanForXML(value) & """"
        Return str
    End Function
    ''' <summary>
    ''' Copies an XML attribute into the named property by reflection, leaving the property
    ''' untouched when the attribute is absent. With int True the text goes through Val, so "12abc"
    ''' becomes 12 and "" becomes 0.
    ''' </summary>
    Public Sub setFrmXmlAttr(ByVal attr As String, ByVal ele As XmlElement, ByVal obj As Object, ByVal prop As String, Optional ByVal int As Boolean = False)
        If ele.HasAttribute(attr) Then
            Dim x As String = ele.GetAttribute(attr)
            Dim i As Integer
            If int = True Then
                i = Val(x)
                SetPropertyValue(prop, obj, i)
            Else
                SetPropertyValue(prop, obj, x)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The iterator must already be on a node. GetAttribute returns an empty string for a missing
    ''' attribute, so, unlike the XmlElement overload, the property is still set, to "" or 0. Any
    ''' error is swallowed.
    ''' </summary>
    Public Sub setFrmXmlAttr(ByVal attr As String, ByVal ele As System.Xml.XPath.XPathNodeIterator, ByVal obj As Object, ByVal prop As String, Optional ByVal int As Boolean = False)
        Try
            Dim x As String = ele.Current.GetAttribute(attr, "")
            Dim i As Integer
            If int = True Then
                i = Val(x)
                SetPropertyValue(prop, obj, i)
            Else
                SetPropertyValue(prop, obj, x)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetXml(ByVal str As String) As XmlReader
        Dim mem As MemoryStream = New System.IO.MemoryStream

        ' The string is written into memory and the stream rewound to the start, so the reader
        ' parses from the first character.
        Dim sw As StreamWriter = New StreamWriter(mem)
        sw.Write(str)
        sw.Flush()
        mem.Seek(0, SeekOrigin.Begin)

        Dim reader As XmlTextReader = New XmlTextReader(mem)
        ' A Nothing resolver stops the reader from fetching external DTDs or entities. The caller
        ' owns the returned reader, and the memory stream lives as long as it does.
        reader.XmlResolver = Nothing
        Return reader
    End Function
    Public Function GetDrugAuthorizationName() As String
        ' The label depends on the practice's state code, compared case-sensitively. No practice,
        ' or any state not listed, gives "Approval Number".
        If Not mvar_practice Is Nothing AndAlso mvar_practice.address.state = "NSW" Then
            Return "Authorisation Number"
        ElseIf Not mvar_practice Is Nothing AndAlso mvar_practice.address.state = "NT" Then
            Return "Authorisation Number"
        ElseIf Not mvar_practice Is Nothing AndAlso mvar_practice.address.state = "WA" Then
            Return "Authority Number"
        ElseIf Not mvar_practice Is Nothing AndAlso mvar_practice.address.state = "TAS" Then
            Return "Authority Number"
        ElseIf Not mvar_practice Is Nothing AndAlso mvar_practice.address.state = "SA" Then
            Return "Permit Number"
        ElseIf Not mvar_practice Is Nothing AndAlso mvar_practice.address.state = "VIC" Then
            Return "Warrant Number"
        Else
            Return "Approval Number"
        End If

    End Function
    ''' <summary>
    ''' Matches the pension status text case-insensitively, so "full dva" counts as DVA. A Nothing
    ''' patient throws ArgumentException rather than returning False.
    ''' </summary>
    Public Function IsDVA(ByVal mvarPatient As PatientDetails)
        If Not mvarPatient Is Nothing Then
            If StrComp(mvarPatient.pensionStat, "NONE", CompareMethod.Text) = 0 Then
                Return False
            ElseIf StrComp(mvarPatient.pensionStat, "PENSION/HCC", CompareMethod.Text) = 0 Then
                Return False
            ElseIf StrComp(mvarPatient.pensionStat, "FULL DVA", CompareMethod.Text) = 0 Then
                Return True
            ElseIf StrComp(mvarPatient.pensionStat, "LIMITED DVA", CompareMethod.Text) = 0 Then
                Return True
            End If
        Else
            Throw New ArgumentException("Patient Not Found")
        End If

    End Function
    Public Enum Casing
        Normal
        Lower
        Upper
        Proper
    End Enum

    Public Enum Due
        Overdue
        Recalled
        Both
    End Enum

    ''' <summary>
    ''' The default state is Normal, so the first character is upper-cased. After a space, period or
    ''' comma the next character is upper-cased, and all others are lowered: "jOHN smith,jr" gives
    ''' "John Smith,Jr".
    ''' </summary>
    Public Function ProperCase(ByVal str As String) As String
        Dim i As Integer
        Dim holdChar As Char
        Dim buffer As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim state As Casing
        While i < Len(str)
            holdChar = str.Chars(i)
            If state = Casing.Lower Then
                buffer.Append(LCase(holdChar))
            Else
                If state = Casing.Upper OrElse state = Casing.Normal Then
                    buffer.Append(UCase(holdChar))
                End If
            End If
            If Char.IsWhiteSpace(holdChar) = True OrElse CStr(holdChar) = "." OrElse CStr(holdChar) = "," Then
                state = Casing.Upper
            Else
                state = Casing.Lower
            End If
            i = i + 1
        End While

        state = Casing.Proper
        Return buffer.ToString
    End Function
    Public Function GetPatientName(ByVal pat As Patient, Optional ByVal incTitle As Boolean = True) As String
        Return GetPatientName(pat.Title, pat.FirstName, pat.MiddleInitial, pat.LastName, incTitle)
    End Function
    ''' <summary>
    ''' The nickname, when not blank, goes in parentheses after the first name. removeMultiBlanks
    ''' then closes the gaps left by empty parts: ("Mr", "John", "Jack", "", "Smith") gives "Mr John
    ''' (Jack) Smith".
    ''' </summary>
    Public Function GetPatientNameWithNick(ByVal title As String, ByVal fname As String, ByVal nick As String, ByVal mname As String, ByVal lname As String, Optional ByVal incTitle As Boolean = True)
        Dim str As String
        If Trim(nick) <> "" Then
            str = title & " " & fname & " (" & nick & ") " & mname & " " & lname
        Else
            str = title & " " & fname & " " & mname & " " & lname
        End If
        Return removeMultiBlanks(str)
    End Function
    ''' <summary>
    ''' Empty parts leave double spaces, which removeMultiBlanks collapses: ("", "Jane", "", "Doe")
    ''' gives "Jane Doe".
    ''' </summary>
    Public Function GetPatientName(ByVal title As String, ByVal fname As String, ByVal mname As String, ByVal lname As String, Optional ByVal incTitle As Boolean = True)
        Dim str As String
        If incTitle = True Then
            str = title & " " & fname & " " & mname & " " & lname
        Else
            str = fname & " " & mname & " " & lname
        End If
        Return removeMultiBlanks(str)
    End Function

    ''' <summary>
    ''' Placeholders follow GetStaffName's argument order: {0} title, {1} last, {2} first, {3}
    ''' middle initial, {4} qualifications. The default therefore prints "Dr Jane A Smith", and
    ''' qualifications appear only if the format is changed to use {4}.
    ''' </summary>
    Public StaffNameFormat As String = "{0} {2} {3} {1}"
    Public StaffNameFormatQua As String = "{0} {2} {3} {1}, {4}"
    Public Function GetStaffName(ByVal title As String, ByVal last As String, ByVal first As String, ByVal mi As String, Optional ByVal qualifications As String = "") As String
        Dim x As String = StaffNameFormat
        Dim ret As String = String.Format(x, title, last, first, mi, qualifications)

        Return removeMultiBlanks(ret)
    End Function
    Public Function GetStaffName(ByVal sta As StaffDetails) As String
        Return GetStaffName(sta.Title, sta.LastName, sta.FirstName, sta.MI, sta.Qualifications)
    End Function
    ''' <summary>
    ''' ("Dr", "Smith", "Jane", "A", "MBBS") gives "Dr Jane A Smith, MBBS". With no qualifications
    ''' the trailing comma is trimmed by removeMultiBlanks, giving "Dr Jane A Smith".
    ''' </summary>
    Public Function GetStaffNameFull(ByVal sta As StaffDetails) As String
        Dim x As String = StaffNameFormatQua
        Dim ret As String = String.Format(x, sta.Title, sta.LastName, sta.FirstName, sta.MI, sta.Qualifications)

        Return removeMultiBlanks(ret)
    End Function
    ''' <summary>
    ''' Splits on single spaces, so runs of spaces collapse to one, but tabs and line breaks inside
    ''' a word are kept. Trim turns Nothing into "", so the result is never Nothing.
    ''' </summary>
    Public Function removeMultiBlanks(ByVal str As String) As String
        str = Trim(str)
        Dim ret As String = ""
        Dim arr() As String
        Dim str1 As String
        arr = str.Split(" ")
        For Each str1 In arr
            If Trim(str1) <> "" Then
                ret = ret & str1 & " "
            End If
        Next
        ' Commas are trimmed from both ends as well as spaces, which removes separators left
        ' dangling by empty parts.
        Return ret.Trim(" ", ",")
    End Function

    ''' <summary>
    ''' ref is a lab reference range. "&gt;5" means normal above 5, so a lower value is abnormal.
    ''' "&lt;5" flags values above 5. "3.5-5.0" flags values outside the inclusive range, e.g. 6 or
    ''' 3. A non-numeric value or an unrecognised ref gives False.
    ''' </summary>
    Public Function IsAbnormal(ByVal ref As String, ByVal value As String) As Boolean
        Dim ret As Boolean = False

        ref = Trim(ref)
        Dim high, low As Decimal
        high = -1
        low = -1
        Dim valdec As Decimal
        If IsNumeric(value) Then
            valdec = Val(value)
            If ref.StartsWith(">") Then
                Dim str = Trim(ref.Substring(1))
                If IsNumeric(str) Then
                    high = Val(str)
                    ret = valdec < high
                End If
            ElseIf ref.StartsWith("<") Then
                Dim str = Trim(ref.Substring(1))
                If IsNumeric(str) Then
                    high = Val(str)
                    ret = valdec > high
                End If
            ElseIf ref.IndexOf("-") >= 0 Then
                ' A range containing a minus sign, such as "-1-5", splits into more than two parts
                ' and is not judged.
                Dim arr() As String = ref.Split("-")
                If arr.Length = 2 AndAlso IsNumeric(arr(0)) AndAlso IsNumeric(arr(1)) Then
                    high = Val(arr(0))
                    low = Val(arr(1))
                    ret = (valdec >= high AndAlso valdec <= low) = False
                End If
            End If
        End If

        Return ret
    End Function
    ''' <summary>
    ''' Both parts are trimmed, and the separator is used only when both are non-blank: ("a ", " b",
    ''' ", ") gives "a, b", and ("", "b", ", ") gives "b".
    ''' </summary>
    Public Function StringAdd(ByVal string1 As String, ByVal string2 As String, ByVal seperator As String) As String
        Dim value As String = ""
        If Trim(string1) <> "" Then
            value = Trim(string1)
            If Trim(string2) <> "" Then

                value &= seperator & Trim(string2)
            End If
        Else
            value = Trim(string2)
        End If
        Return value
    End Function
    ''' <summary>
    ''' Compares only the calendar dates, so 9:00 and 17:00 on the same day are the same.
    ''' </summary>
    Public Function CmpDateSame(ByVal dt1 As Date, ByVal dt2 As Date) As Boolean
        Dim dt1Date As Date = dt1.Date
        Dim dt2Date As Date = dt2.Date
        Return dt1Date = dt2Date
    End Function
    Public Function shouldShow(ByVal item As AuthItemList) As Boolean
        ' An admin login passes without looking up the authorisation table. Otherwise a missing
        ' entry for the item means no access. The four checks below follow the same pattern for
        ' add, update, delete and read rights.
        If mv_login.isAdmin = True Then Return True
        Dim auth As Authorizations = Authorizations.GetInstance
        Dim authitem As AuthItem = CType(auth.Item(item), AuthItem)
        If authitem Is Nothing Then
            Return False
        Else
            Return authitem.AuthorisedAny
        End If
    End Function
    Public Function canAdd(ByVal item As AuthItemList) As Boolean
        If mv_login.isAdmin = True Then Return True
        Dim auth As Authorizations = Authorizations.GetInstance
        Dim authitem As AuthItem = CType(auth.Item(item), AuthItem)
        If authitem Is Nothing Then
            Return False
        Else
            Return authitem.AuthorisedAdd
        End If
    End Function
    Public Function canUpdate(ByVal item As AuthItemList) As Boolean
        If mv_login.isAdmin = True Then Return True
        Dim auth As Authorizations = Authorizations.GetInstance
        Dim authitem As AuthItem = CType(auth.Item(item), AuthItem)
        If authitem Is Nothing Then
            Return False
        Else
            Return authitem.AuthorisedUpdate
        End If
    End Function
    Public Function canDel(ByVal item As AuthItemList) As Boolean
        If mv_login.isAdmin = True Then Return True
        Dim auth As Authorizations = Authorizations.GetInstance
        Dim authitem As AuthItem = CType(auth.Item(item), AuthItem)
        If authitem Is Nothing Then
            Return False
        Else
            Return authitem.AuthorisedDelete
        End If
    End Function
    Public Function canRead(ByVal item As AuthItemList) As Boolean
        If mv_login.isAdmin = True Then Return True
        Dim auth As Authorizations = Authorizations.GetInstance
        Dim authitem As AuthItem = CType(auth.Item(item), AuthItem)
        If authitem Is Nothing Then
            Return False
        Else
            Return authitem.AuthorisedRead
        End If
    End Function
    ''' <summary>
    ''' True if any one item may be shown. With no items, a non-admin gets False.
    ''' </summary>
    Public Function shouldShowAny(ByVal ParamArray args() As AuthItemList) As Boolean
        If mv_login.isAdmin = True Then Return True
        Dim item As AuthItemList
        For Each item In args
            If shouldShow(item) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The extension gets a leading dot and the folder a trailing backslash if missing.
    ''' Path.GetTempFileName creates an empty file, which is deleted at once and only its name
    ''' reused. With a folder, a counter is appended, giving e.g. "C:\out\tmpAB120.pdf". The loop
    ''' repeats until the name is free, and the returned file is not created.
    ''' </summary>
    Public Function GetTempFileName(ByVal ext As String, Optional ByVal folder As String = "") As String
        If Trim(ext) <> "" AndAlso Trim(ext).StartsWith(".") = False Then
            ext = "." & ext
        End If
        If Trim(folder) <> "" AndAlso Trim(folder).EndsWith("\") = False Then
            folder = folder & "\"
        End If
        Dim fileName As String
        Dim i As Integer = 0
        Do
            fileName = System.IO.Path.GetTempFileName
            File.Delete(fileName)
            If Trim(folder) <> "" Then
                fileName = folder & System.IO.Path.GetFileNameWithoutExtension(fileName) & i & ext
            Else
                fileName = System.IO.Path.ChangeExtension(fileName, ext)
            End If
            i = i + 1
        Loop While System.IO.File.Exists(fileName)
        Return fileName
    End Function
    Public Function getMD5(ByVal stream As Stream) As String
        Dim md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
        ' Rewinds first, so the hash covers the whole stream whatever its position; the stream
        ' must be seekable.
        stream.Seek(0, SeekOrigin.Begin)
        Dim read() As Byte = md5.ComputeHash(stream)
        Dim i As Byte
        Dim x As String
        For Each i In read
            ' Each byte is written as hex without a leading zero, so bytes below 16 take one digit
            ' and the length varies. Compare only with hashes built by this same function.
            x &= i.ToString("X")
        Next
        Return x
    End Function
    Public Function getMD5(ByVal file As String) As String
        Dim rv As String
        Dim strm As Stream
        Try
            ' Any error opening or hashing the file returns Nothing; the stream is closed in
            ' Finally either way.
            strm = MdlCommon.GetFilestream(file, FileMode.Open, FileAccess.Read, FileShare.Read, 3, 500, False, False)
            rv = getMD5(strm)
        Catch ex As Exception

        Finally
            If strm Is Nothing = False Then
                strm.Close()
            End If
        End Try
        Return rv
    End Function
    ''' <summary>
    ''' Runs the query on a handler taken from the pool and always hands the handler back in
    ''' Finally. A failed query is written to trace and returns Nothing.
    ''' </summary>
    Public Function getDataTable(ByVal qry As String) As DataTable
        Dim rv As DataTable
        Dim hw As IDBHandler
        Try
            hw = DBPoolHandlerFactory.GetInstance().getNewHandler
            rv = hw.getDataTable(qry)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "TemplateDBLayer:getDataTable: " & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hw, False)
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Looks up the property by name at run time; a name with no matching property throws.
    ''' </summary>
    Public Function GetPropertyValue(ByVal pName As String, ByVal obj As Object) As Object
        Dim value As Object
        Dim objType As Type = obj.GetType
        value = objType.InvokeMember(pName, BindingFlags.GetProperty, Nothing, obj, Nothing)
        Return value
    End Function
    Public Sub SetPropertyValue(ByVal pName As String, ByVal obj As Object, ByVal val As Object)
        Dim param() As Object
        param = New Object() {val}
        Dim objType As Type = obj.GetType

        objType.InvokeMember(pName, BindingFlags.SetProperty, Nothing, obj, param)
    End Sub
    ''' <summary>
    ''' A blank str is accepted as in the list. Otherwise the match is exact and case-sensitive
    ''' against each item taken as a string: ("B", "A", "B") gives True and ("b", "A", "B") gives
    ''' False.
    ''' </summary>
    Public Function MustBeInLIst(ByVal str As String, ByVal ParamArray arr() As Object) As Boolean
        Dim ret As Boolean = False
        If Trim(str) = "" Then Return True
        Dim s As String
        For Each s In arr
            If s = str Then
                ret = True
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' True when no argument holds data. Nothing and types not listed count as empty. Strings count
    ''' only when not empty, since "" equals Nothing in VB string comparison. Decimal values count
    ''' only above zero. So MustBeEmpty("", 0D, Nothing) is True.
    ''' </summary>
    Public Function MustBeEmpty(ByVal ParamArray arr() As Object) As Boolean
        If arr Is Nothing Then Return True
        Dim hasData As Boolean = False
        Dim obj1 As Object
        For Each obj1 In arr
            If obj1 Is Nothing = False Then
                If TypeOf obj1 Is Date? Then
                    If CDate(obj1) <> Nothing Then
                        hasData = True
                    End If
                ElseIf TypeOf obj1 Is Integer? Then
                    If CInt(obj1) <> Nothing Then
                        hasData = True
                    End If
                ElseIf TypeOf obj1 Is Date Then
                    If CDate(obj1) <> Nothing Then
                        hasData = True
                    End If
                ElseIf TypeOf obj1 Is String Then

                    If CStr(obj1) <> Nothing Then
                        hasData = True
                    End If
                ElseIf TypeOf obj1 Is Integer Then
                    If CInt(obj1) > 0 Then
                        hasData = True
                    End If
                ElseIf TypeOf obj1 Is Decimal Then
                    If CDec(obj1) > 0 Then
                        hasData = True
                    End If
                ElseIf TypeOf obj1 Is Decimal? Then
                    If CDec(obj1) > Nothing Then
                        hasData = True
                    End If
                End If
            End If
        Next
        Return hasData = False
    End Function
    ''' <summary>
    ''' True only when every argument is set; hasData here marks the first missing value found.
    ''' Nothing, an empty string, a default Date, a Date? without a value and an Integer of zero or
    ''' less each fail. Other types pass, so MustBeSet("A", 5) is True and MustBeSet("A", 0) is
    ''' False.
    ''' </summary>
    Public Function MustBeSet(ByVal ParamArray arr() As Object) As Boolean
        If arr Is Nothing Then Return True
        Dim hasData As Boolean = False
        Dim obj1 As Object
        For Each obj1 In arr
            If obj1 Is Nothing = False Then
                If TypeOf obj1 Is Date? Then
                    If CType(obj1, Date?).HasValue = False Then
                        hasData = True
                        Exit For
                    End If
                    If CType(obj1, Date?).GetValueOrDefault() = Nothing Then
                        hasData = True
                        Exit For
                    End If
                ElseIf TypeOf obj1 Is Date Then
                    If CDate(obj1) = Nothing Then
                        hasData = True
                        Exit For
                    End If
                ElseIf TypeOf obj1 Is String Then
                    If String.IsNullOrEmpty(obj1) = True Then
                        hasData = True
                        Exit For
                    End If
                ElseIf TypeOf obj1 Is Integer? Then
                    If CType(obj1, Integer?).HasValue = False Then
                        hasData = True
                        Exit For
                    End If
                    If CInt(obj1) <= 0 Then
                        hasData = True
                        Exit For
                    End If
                ElseIf TypeOf obj1 Is Integer Then
                    If CInt(obj1) <= 0 Then
                        hasData = True
                        Exit For
                    End If

                End If

            Else
                hasData = True
                Exit For
            End If
        Next
        Return hasData = False
    End Function
    ''' <summary>
    ''' Image file names per body area, M1 for male and F1 for female.
    ''' </summary>
    Public CNS_IMG_M1 As String = "CNS_M1.jpeg"
    Public CVS_IMG_M1 As String = "CVS_M1.jpeg"
    Public END_IMG_M1 As String = Nothing
    Public ENT_IMG_M1 As String = "ENT_M1.jpeg"
    Public EYE_IMG_M1 As String = "EYE_M1.JPG"
    Public GIT_IMG_M1 As String = "GIT_M1.jpeg"
    Public GUS_IMG_M1 As String = "GUS_M1.jpeg"
    Public HPS_IMG_M1 As String = "HPS_M1.jpeg"
    Public LCM_IMG_M1 As String = "LCM_M1.jpeg"
    Public RS_IMG_M1 As String = "RS_M1.jpeg"
    Public SKIN_IMG_M1 As String = "SKIN_M1.jpeg"


    Public CNS_IMG_F1 As String = "CNS_F1.jpeg"
    Public CVS_IMG_F1 As String = "CVS_F1.jpeg"
    Public END_IMG_F1 As String = "END_F1.JPG"
    Public ENT_IMG_F1 As String = "ENT_F1.jpeg"
    Public EYE_IMG_F1 As String = "EYE_F1.JPG"
    Public GIT_IMG_F1 As String = "GIT_F1.jpeg"
    Public GUS_IMG_F1 As String = "GUS_F1.jpeg"
    Public HPS_IMG_F1 As String = "HPS_F1.jpeg"
    Public LCM_IMG_F1 As String = "LCM_F1.jpeg"
    Public RS_IMG_F1 As String = "RS_F1.jpeg"
    Public SKIN_IMG_F1 As String = "SKIN_F1.jpeg"


    ''' <summary>
    ''' Uses the same placeholder order as StaffNameFormat.
    ''' </summary>
    Public PatientNameFormat As String = "{0} {2} {3} {1}"
    Public firstLogin As Boolean = False
    Public expireLogin As Boolean = False
    Public mv_CorrectStaff As Staff = Nothing
    Public serverNotFound As Boolean = False

    Public mv_login_name As String
    Public mv_login_ip As String
    Public mv_login_machine As String
    Public m_login_id As Integer = -1
    Public mv_own_staff_id As Integer
    Public mv_own_staff_code As String
    Public mv_code As Code = New Code

    Public m_staff_id As Integer
    Public m_staff_code As String
    Public m_log_name As String
    Public m_log_password As String
    Public m_log_regdate As String
    Public m_log_status As String
    Public login_edit As Boolean = False
    Public SecureMessagingEnabled As Boolean = True
#Region "bill item Object of Certain  Items"

    Public m_login_bill_code As String

    Public mvar_practice As Practice = New Practice
    Public mv_staff As StaffDetails
    Public selected As Boolean = False
    Public awaySet As Boolean = False
    Public awayFrom As DateTime = Nothing
    Public awayTo As DateTime = Nothing

    Public seeResults As Boolean = False
    Public mDocumentIntrayPatNum As Integer = 9998
    Public IS_DEMO_INSERTED As Boolean = False
    Public IS_FULL_VER As Boolean = False
    Public IS_DEMO_DELETED As Boolean = False
    Public mv_login_view As Boolean = True
    Public mv_login_update As Boolean = True
    Public mv_login_add As Boolean = True
    Public mv_login_delete As Boolean = True
    Public mv_loggedOnSince As String
    Public Server As System.Net.Sockets.TcpListener

    Public selPatient As Patient
    Public selectFormulaDBook As String
    Public selectFormulaBillDetails As String
    Public selectFormulaAgencyBills As String
    Public selectFormulaRecalls As String
    Public selectFormulaBillPayments As String
    Public selectFormulaDBookItems As String
    Public selectFormulaServiceBillItems As String
    Public selectFormulaServiceChart As String
    Public DB_BackupDrive As String
    Public serverDate As String
    Public serverTime As String

    ''' <summary>
    ''' Button captions and single-letter stored codes. In the captions, "&amp;" marks the keyboard
    ''' mnemonic letter for the control.
    ''' </summary>
    Public UPDATE As String = "Save"
    Public AGCY_PRIVATE As String = "PRIVATE"
    Public LOOKUP As String = "Lookup"
    Public MODIFY As String = "Modify"
    Public VIEW As String = "View"
    Public NEO As String = "New"
    Public PAUSE As String = "Pause"
    Public MERGE As String = "Merge"
    Public PAY As String = "Pay"
    Public NONE As String = "NONE"
    Public PRACTICE As String = "P"
    Public SELF As String = "S"
    Public PATIENT As String = "S"
    Public FAMILY As String = "F"
    Public AGENCY As String = "A"
    Public HIC As String = "H"
    Public PARTLY_PAID As String = "P"
    Public FULLY_PAID As String = "F"
    Public NOT_PAID As String = "N"
    Public PRINT As String = "Print"
    Public REFRESH As String = "&Refresh"
    Public CLEAR As String = "&Clear"
    Public CANCEL As String = "Cancel"
    Public WRITEOFF As String = "W"
    Public AG_PRIVATE As String = "Private"
    Public MNU_VIEW As String = "&View Bill"
    Public MNU_UPDATE As String = "&Update Bill"
    Public MNU_PAY As String = "&Make Payment"
    Public MNU_PATDET As String = "View &Patient Details"
    Public MNU_CANCEL As String = "&Cancel Bill"
    Public MNU_WRITEOFF As String = "&Write-Off Bill"
#End Region
End Module
