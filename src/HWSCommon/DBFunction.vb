Imports System.Globalization

Namespace Global.HWSCommon

    ''' <summary>
    ''' Conversions between the data objects' values and the database. The *ToDB functions give SQL
    ''' literal text ("null" for no value, strings quoted with their quotes doubled, booleans as
    ''' '1'/'0', dates as 'yyyy/MM/dd'); the DBTo* functions read reader values back (DBNull and
    ''' blank give the type's no-value: "" for text, Nothing for dates, -1 or 0 for numbers).
    ''' </summary>
    Public Module DBFunction

        Public Enum TimeRange
            None = 0
            StartOfTheDay = 1
            EndOfTheDay = 2
        End Enum

        ''' <summary>The start of the patient, agency and bill searches; the caller appends the condition.</summary>
        Public Const basePatQry As String = "select * from PATIENT where "
        Public Const baseAgQry As String = "select * from AGENCY where "
        Public Const baseBillQry As String = "select * from BILL where "

        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Function isNull(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse IsDBNull(value)
        End Function

        Private Function isNullOrBlank(ByVal value As Object) As Boolean
            Return isNull(value) OrElse (TypeOf value Is String AndAlso Trim(CStr(value)) = "")
        End Function

#Region " Strings "

        ''' <summary>
        ''' A string as a quoted SQL literal, its single quotes doubled. A blank value gives null,
        ''' or '' when allowNull is False. The text is trimmed and upper-cased unless upperCase is
        ''' False. When the value can't be made a string, throwex True throws, False gives null.
        ''' </summary>
        Public Function StringToDB(ByVal str As Object, Optional ByVal allowNull As Boolean = True, Optional ByVal upperCase As Boolean = True, Optional ByVal throwex As Boolean = True) As String
            Dim s As String
            Try
                If isNull(str) Then
                    s = ""
                Else
                    s = CStr(str)
                End If
            Catch ex As Exception
                If throwex Then Throw
                Return "null"
            End Try
            s = Trim(s)
            If s = "" Then
                If allowNull Then Return "null"
                Return "''"
            End If
            If upperCase Then s = s.ToUpper()
            Return "'" & s.Replace("'", "''") & "'"
        End Function

        ''' <summary>Text of a reader value: DBNull gives "", and the text is trimmed.</summary>
        Public Function DBtoString(ByVal value As Object) As String
            If isNull(value) Then Return ""
            Return Trim(CStr(value))
        End Function

        ''' <summary>Text for a blob parameter: blank gives DBNull, else the UTF-8 bytes.</summary>
        Public Function BlobToDB(ByVal content As String) As Object
            If content Is Nothing OrElse content = "" Then Return DBNull.Value
            Return System.Text.Encoding.UTF8.GetBytes(content)
        End Function

        ''' <summary>A blob read back as text (UTF-8); DBNull gives "".</summary>
        Public Function DBToBlobString(ByVal value As Object) As String
            If isNull(value) Then Return ""
            If TypeOf value Is Byte() Then Return System.Text.Encoding.UTF8.GetString(CType(value, Byte()))
            Return CStr(value)
        End Function

#End Region

#Region " Numbers "

        ''' <summary>An integer literal; a negative value means no value and gives null.</summary>
        Public Function IntToDB(ByVal value As Object) As String
            If isNullOrBlank(value) Then Return "null"
            Dim i As Integer = CInt(value)
            If i < 0 Then Return "null"
            Return i.ToString(Inv)
        End Function

        ''' <summary>
        ''' An integer read back. DBNull or blank gives -1, or 0 when nullAsZero is True.
        ''' </summary>
        Public Function DBToInt(ByVal value As Object, Optional ByVal nullAsZero As Boolean = False) As Integer
            If isNullOrBlank(value) Then Return If(nullAsZero, 0, -1)
            If TypeOf value Is String Then Return CInt(Double.Parse(CStr(value), NumberStyles.Any, Inv))
            Return CInt(value)
        End Function

        Public Function DBToInt(ByVal reader As IDataReader, ByVal column As String, Optional ByVal nullAsZero As Boolean = False) As Integer
            Return DBToInt(reader(column), nullAsZero)
        End Function

        Public Function DBToInt(ByVal reader As IDataReader, ByVal ordinal As Integer, Optional ByVal nullAsZero As Boolean = False) As Integer
            Return DBToInt(reader(ordinal), nullAsZero)
        End Function

        Public Function DBToInt(ByVal column As String, ByVal reader As IDataReader) As Integer
            Return DBToInt(reader(column))
        End Function

        ''' <summary>An integer that stands for an enum value: DBNull gives 0.</summary>
        Public Function DBToIntForEnums(ByVal reader As IDataReader, ByVal column As String) As Integer
            Return DBToInt(reader(column), True)
        End Function

        ''' <summary>A decimal literal with a point, whatever the culture.</summary>
        Public Function DecimalToDB(ByVal value As Decimal) As String
            Return value.ToString(Inv)
        End Function

        Public Function SngToDB(ByVal value As Decimal) As String
            Return value.ToString(Inv)
        End Function

        Public Function NumToDB(ByVal value As Double) As String
            Return value.ToString(Inv)
        End Function

        Private Function toDecimal(ByVal value As Object, ByVal nullAsZero As Boolean) As Decimal
            If isNullOrBlank(value) Then Return If(nullAsZero, 0D, -1D)
            If TypeOf value Is String Then Return Decimal.Parse(CStr(value), NumberStyles.Any, Inv)
            Return CDec(value)
        End Function

        ''' <summary>
        ''' A decimal read back. DBNull or blank gives 0, or -1 when nullAsZero is False.
        ''' </summary>
        Public Function DBToDecimal(ByVal value As Object, Optional ByVal nullAsZero As Boolean = True) As Decimal
            Return toDecimal(value, nullAsZero)
        End Function

        Public Function DBToDecimal(ByVal reader As IDataReader, ByVal column As String, Optional ByVal nullAsZero As Boolean = True) As Decimal
            Return toDecimal(reader(column), nullAsZero)
        End Function

        ''' <summary>Same rule as DBToDecimal.</summary>
        Public Function DBToSng(ByVal value As Object, Optional ByVal nullAsZero As Boolean = True) As Decimal
            Return toDecimal(value, nullAsZero)
        End Function

        Public Function DBToSng(ByVal reader As IDataReader, ByVal column As String, Optional ByVal nullAsZero As Boolean = True) As Decimal
            Return toDecimal(reader(column), nullAsZero)
        End Function

        Public Function DBToSng(ByVal reader As IDataReader, ByVal ordinal As Integer, Optional ByVal nullAsZero As Boolean = True) As Decimal
            Return toDecimal(reader(ordinal), nullAsZero)
        End Function

        ''' <summary>A number read back as Double; DBNull or blank gives 0.</summary>
        Public Function DBToNum(ByVal value As Object) As Double
            If isNullOrBlank(value) Then Return 0
            If TypeOf value Is String Then Return Double.Parse(CStr(value), NumberStyles.Any, Inv)
            Return CDbl(value)
        End Function

#End Region

#Region " Booleans "

        ''' <summary>A boolean stored as '1' or '0'. Text is read as a boolean ("True", "1", ...); blank is False.</summary>
        Public Function BoolToDB(ByVal value As Object) As String
            Dim b As Boolean
            If isNullOrBlank(value) Then
                b = False
            ElseIf TypeOf value Is String Then
                b = CBool(Trim(CStr(value)))
            Else
                b = CBool(value)
            End If
            Return If(b, "'1'", "'0'")
        End Function

        ''' <summary>Only "1" (or a True boolean) reads as True; "0", null and anything else are False.</summary>
        Public Function DBToBool(ByVal value As Object) As Boolean
            If isNull(value) Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            Return Trim(CStr(value)) = "1"
        End Function

#End Region

#Region " Dates and times "

        ''' <summary>A date as 'yyyy/MM/dd'; an empty date (Nothing) gives null.</summary>
        Public Function DateToDB(ByVal value As Date) As String
            If value = Nothing Then Return "null"
            Return "'" & value.ToString("yyyy\/MM\/dd", Inv) & "'"
        End Function

        ''' <summary>A time of day as 'HH:mm:ss'; an empty date (Nothing) gives null.</summary>
        Public Function TimeToDB(ByVal value As Date) As String
            If value = Nothing Then Return "null"
            Return "'" & value.ToString("HH:mm:ss", Inv) & "'"
        End Function

        ''' <summary>
        ''' A timestamp as 'yyyy/MM/dd HH:mm:ss.fff', or the day's first or last moment for
        ''' StartOfTheDay and EndOfTheDay. An empty date (Nothing) gives null.
        ''' </summary>
        Public Function TimeStampToDB(ByVal value As Date, Optional ByVal range As TimeRange = TimeRange.None) As String
            If value = Nothing Then Return "null"
            Select Case range
                Case TimeRange.StartOfTheDay
                    value = value.Date
                Case TimeRange.EndOfTheDay
                    value = value.Date.AddDays(1).AddMilliseconds(-1)
            End Select
            Return "'" & value.ToString("yyyy\/MM\/dd HH:mm:ss.fff", Inv) & "'"
        End Function

        Private Function toDate(ByVal value As Object) As Date
            If isNullOrBlank(value) Then Return Nothing
            If TypeOf value Is Date Then Return CDate(value)
            If TypeOf value Is TimeSpan Then Return Date.MinValue.Add(CType(value, TimeSpan))
            Return CDate(value)
        End Function

        ''' <summary>A date read back; DBNull or blank gives Nothing.</summary>
        Public Function DBToDate(ByVal value As Object) As Date
            Return toDate(value)
        End Function

        ''' <summary>A time of day read back (on the empty date); DBNull or blank gives Nothing.</summary>
        Public Function DBToTime(ByVal value As Object) As Date
            Dim d As Date = toDate(value)
            If d = Nothing Then Return d
            Return Date.MinValue.Add(d.TimeOfDay)
        End Function

        ''' <summary>A timestamp read back; DBNull or blank gives Nothing.</summary>
        Public Function DBToTimeStamp(ByVal value As Object) As Date
            Return toDate(value)
        End Function

        ''' <summary>The day of dt at the time of day of tm.</summary>
        Public Function CombineDateTime(ByVal dt As Date, ByVal tm As Date) As Date
            Return dt.Date.Add(tm.TimeOfDay)
        End Function

#End Region

#Region " Colours and fonts "

        ''' <summary>A colour as its ARGB integer.</summary>
        Public Function ColorToDB(ByVal value As System.Drawing.Color) As Integer
            Return value.ToArgb()
        End Function

        ''' <summary>A colour read back from its ARGB integer; DBNull or blank gives Color.Empty.</summary>
        Public Function DBtoColor(ByVal value As Object) As System.Drawing.Color
            If isNullOrBlank(value) Then Return System.Drawing.Color.Empty
            Return System.Drawing.Color.FromArgb(DBToInt(value))
        End Function

        Public Function FontStyleToDB(ByVal value As System.Drawing.FontStyle) As String
            Return CInt(value).ToString(Inv)
        End Function

        Public Function DBToFontStyle(ByVal value As Object) As System.Drawing.FontStyle
            Return CType(DBToInt(value, True), System.Drawing.FontStyle)
        End Function

#End Region

#Region " Enums "
        ' The examination enums are stored as their number in quotes ('1'); null or blank reads
        ' back as the enum's 0 value.

        Private Function enumToDB(ByVal value As Integer) As String
            Return "'" & value.ToString(Inv) & "'"
        End Function

        Private Function dbToEnum(ByVal value As Object) As Integer
            Return DBToInt(value, True)
        End Function

        Public Function YesNotoDB(ByVal value As Enums.YesNo) As String
            Return enumToDB(value)
        End Function

        ''' <summary>YesNo as an unquoted number, for integer columns.</summary>
        Public Function YesNotoDBInt(ByVal value As Enums.YesNo) As String
            Return CInt(value).ToString(Inv)
        End Function

        Public Function dbToYesNo(ByVal value As Object) As Enums.YesNo
            Return CType(dbToEnum(value), Enums.YesNo)
        End Function

        Public Function dbIntToYesNo(ByVal value As Object) As Enums.YesNo
            Return CType(dbToEnum(value), Enums.YesNo)
        End Function

        Public Function NormalAbnormaltoDB(ByVal value As Enums.NormalAbnormal) As String
            Return enumToDB(value)
        End Function

        Public Function dbToNormalAbnormal(ByVal value As Object) As Enums.NormalAbnormal
            Return CType(dbToEnum(value), Enums.NormalAbnormal)
        End Function

        Public Function RinnaetoDB(ByVal value As Enums.Rinne) As String
            Return enumToDB(value)
        End Function

        Public Function dbToRinne(ByVal value As Object) As Enums.Rinne
            Return CType(dbToEnum(value), Enums.Rinne)
        End Function

        Public Function WebberstoDB(ByVal value As Enums.Webbers) As String
            Return enumToDB(value)
        End Function

        Public Function dbToWebbers(ByVal value As Object) As Enums.Webbers
            Return CType(dbToEnum(value), Enums.Webbers)
        End Function

        Public Function SideTodb(ByVal value As Enums.Side) As String
            Return enumToDB(value)
        End Function

        Public Function dbToSide(ByVal value As Object) As Enums.Side
            Return CType(dbToEnum(value), Enums.Side)
        End Function

        Public Function SeverityToDB(ByVal value As Enums.Severity) As String
            Return enumToDB(value)
        End Function

        Public Function DBToSeverity(ByVal value As Object) As Enums.Severity
            Return CType(dbToEnum(value), Enums.Severity)
        End Function

        Public Function CodeTypeToDB(ByVal value As Enums.ICPCCodeType) As String
            Return enumToDB(value)
        End Function

        Public Function DBToCodeType(ByVal value As Object) As Enums.ICPCCodeType
            Return CType(dbToEnum(value), Enums.ICPCCodeType)
        End Function

        Public Function ReferralTypeToDB(ByVal value As GPC.SMShared.Common.Enums.ReferralType) As String
            Return enumToDB(value)
        End Function

        Public Function DBToReferralType(ByVal value As Object) As GPC.SMShared.Common.Enums.ReferralType
            Return CType(dbToEnum(value), GPC.SMShared.Common.Enums.ReferralType)
        End Function

        Public Function ReferralPeriodTypeToDB(ByVal value As Enums.ReferralPeriodType) As String
            Return enumToDB(value)
        End Function

        Public Function DBToReferralPeriodType(ByVal value As Object) As Enums.ReferralPeriodType
            Return CType(dbToEnum(value), Enums.ReferralPeriodType)
        End Function

        Public Function dbToPulse(ByVal value As Object) As Enums.PulseRegularity
            Return CType(dbToEnum(value), Enums.PulseRegularity)
        End Function

#End Region

    End Module

End Namespace
