' Converts values between .NET types and the Firebird database in two styles. The *ToDBParam
' helpers and the AddParam overloads produce values for command parameters, while the *ToDB and
' *ToQry helpers produce SQL literal text with its quotes already added. The DBTo* helpers read
' reader columns back, mapping DBNull to a default or a sentinel. The helpers share conventions so
' values round-trip: booleans are the strings "1" and "0", a negative integer or the default Date
' stands for null, and strings are uppercased unless told otherwise.
Imports HWSCommon
Imports GPC.HIC.Interfaces


Public Class FBDBFunction

    Public Shared Sub AddParam(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal name As String, ByVal item As Integer)
        cmd.Parameters.AddWithValue(name, item)
    End Sub

    Public Shared Sub AddParam(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal name As String, ByVal item As Nullable(Of Integer))
        cmd.Parameters.AddWithValue(name, item)
    End Sub

    Public Shared Sub AddParam(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal name As String, ByVal item As String)
        cmd.Parameters.AddWithValue(name, item)
    End Sub

    Public Shared Sub AddParam(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal name As String, ByVal item As Decimal)
        cmd.Parameters.AddWithValue(name, item)
    End Sub

    Public Shared Sub AddParam(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal name As String, ByVal item As Date)
        cmd.Parameters.AddWithValue(name, item)
    End Sub

    Public Shared Sub AddParam(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal name As String, ByVal item As Nullable(Of Date))
        cmd.Parameters.AddWithValue(name, item)
    End Sub

    ''' <summary>
    ''' Booleans go in as the text "1" or "0" rather than a boolean value, the same encoding
    ''' DBToBool reads back and BoolToDBParam returns.
    ''' </summary>
    Public Shared Sub AddParam(ByVal cmd As FirebirdSql.Data.FirebirdClient.FbCommand, ByVal name As String, ByVal item As Boolean)
        If item Then
            cmd.Parameters.AddWithValue(name, "1")
        Else
            cmd.Parameters.AddWithValue(name, "0")
        End If
    End Sub

    ''' <summary>
    ''' Negative values mean no value: DBToInt returns -1 for a null column, so writing that -1 back
    ''' through here stores DBNull; zero and positive numbers pass through.
    ''' </summary>
    Public Shared Function IntToDBParam(ByVal item As Integer) As Object
        If item < 0 Then
            Return DBNull.Value
        End If
        Return item
    End Function

    Public Shared Function IntNullToDBParam(ByVal item As Nullable(Of Integer)) As Object
        If item Is Nothing OrElse Not item.HasValue Then
            Return Nothing
        End If
        Return item.Value
    End Function

    ''' <summary>
    ''' Returns SQL text, either the unquoted word null or the number's digits (42 becomes "42"),
    ''' for splicing into a statement.
    ''' </summary>
    Public Shared Function IntNullToDB(ByVal item As Nullable(Of Integer)) As String
        If item Is Nothing OrElse Not item.HasValue Then
            Return "null"
        End If
        Return item.Value
    End Function

    ''' <summary>
    ''' Cuts a string to at most max characters, so "abcdef" with max 4 gives "abcd"; Nothing and
    ''' shorter strings come back unchanged.
    ''' </summary>
    Public Shared Function MaxTruc(ByVal str As String, ByVal max As Integer) As String
        If Not str Is Nothing Then
            If str.Length > max Then
                str = str.Substring(0, max)
            End If
        End If
        Return str
    End Function

    ''' <summary>
    ''' A Nothing, empty or all-space string becomes Nothing; otherwise the string is uppercased
    ''' unless uppCase is False, but it is not trimmed, so " ab " is sent as " AB ".
    ''' </summary>
    Public Shared Function StringToDBParam(ByVal item As String, Optional ByVal uppCase As Boolean = True) As Object
        If Trim(item) = "" Then
            Return Nothing
        End If
        If uppCase Then
            item = UCase(item)
        End If
        Return item
    End Function

    Public Shared Function BoolToDBParam(ByVal item As Boolean) As String
        If item Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' Unlike BoolToDBParam, the result carries its own quotes, ready to place directly in SQL
    ''' text.
    ''' </summary>
    Public Shared Function BoolToDB(ByVal item As Boolean) As String
        If item Then
            Return "'1'"
        Else
            Return "'0'"
        End If
    End Function

    ''' <summary>
    ''' A value equal to Nothing is the default Date (Date.MinValue), and it is treated like a
    ''' missing value, so it is never sent as a real date.
    ''' </summary>
    Public Shared Function DateNullToDBParam(ByVal item As Nullable(Of Date)) As Object
        If item Is Nothing OrElse Not item.HasValue Then
            Return Nothing
        End If
        If item.Value = Nothing Then
            Return Nothing
        End If
        Return item.Value
    End Function

    ''' <summary>
    ''' The backslashes make the slashes literal, because an unescaped / in a .NET format string is
    ''' replaced by the current culture's date separator; the result is always year/month/day inside
    ''' quotes.
    ''' </summary>
    Public Shared Function DateNullToDB(ByVal item As Nullable(Of Date)) As String
        If item Is Nothing OrElse Not item.HasValue Then
            Return "null"
        End If
        If item.Value = Nothing Then
            Return "null"
        End If
        Return "'" & item.Value.ToString("yyyy\/MM\/dd") & "'"
    End Function

    ''' <summary>
    ''' Same as DateNullToDB with a 24-hour time added after a space; milliseconds are dropped.
    ''' </summary>
    Public Shared Function DateTimeNullToDB(ByVal item As Nullable(Of Date)) As String
        If item Is Nothing OrElse Not item.HasValue Then
            Return "null"
        End If
        If item.Value = Nothing Then
            Return "null"
        End If
        Return "'" & item.Value.ToString("yyyy\/MM\/dd HH:mm:ss") & "'"
    End Function

    Public Shared Function TimeNullToDBParam(ByVal item As Nullable(Of Date)) As Object
        If item Is Nothing OrElse Not item.HasValue Then
            Return Nothing
        End If
        If item.Value = Nothing Then
            Return Nothing
        End If
        Return item.Value
    End Function

    ''' <summary>
    ''' Writes only the time of day; the date part of the value is ignored.
    ''' </summary>
    Public Shared Function TimeNullToDB(ByVal item As Nullable(Of Date)) As String
        If item Is Nothing OrElse Not item.HasValue Then
            Return "null"
        End If
        If item.Value = Nothing Then
            Return "null"
        End If
        Return "'" & item.Value.ToString("HH:mm:ss") & "'"
    End Function

    Public Shared Function DecNullToDBParam(ByVal item As Nullable(Of Decimal)) As Object
        If item Is Nothing OrElse Not item.HasValue Then
            Return Nothing
        End If
        Return item.Value
    End Function

    Public Shared Function DecToDBParam(ByVal item As Decimal) As Decimal
        Return item
    End Function

    ''' <summary>
    ''' Joins hours and minutes with a dot, so Hr 8 and Min 30 give "8.30"; a missing part counts as
    ''' zero, and when both are zero the result is Nothing.
    ''' </summary>
    Public Shared Function HrMinToDBParam(ByVal item As HourMin) As Object
        If item.Hr.GetValueOrDefault() = 0 AndAlso item.Min.GetValueOrDefault() = 0 Then
            Return Nothing
        End If
        Return item.Hr.GetValueOrDefault() & "." & item.Min.GetValueOrDefault()
    End Function

    ''' <summary>
    ''' A null column yields the default HourMin; otherwise the column's text is parsed by
    ''' GetHourMinFromText.
    ''' </summary>
    Public Shared Function DBToHrMin(ByVal reader As IDataReader, ByVal item As String) As HourMin
        Dim ret As HourMin

        If IsDBNull(reader.Item(item)) Then
            Return ret
        End If
        Return GetHourMinFromText(reader.Item(item).ToString)
    End Function

    ''' <summary>
    ''' A null column gives an empty Nullable instead of the -1 sentinel that DBToInt uses.
    ''' </summary>
    Public Shared Function DBToNullInt(ByVal reader As IDataReader, ByVal item As String) As Nullable(Of Integer)
        Dim ret As Nullable(Of Integer)

        If IsDBNull(reader.Item(item)) Then
            Return ret
        End If
        Return CType(reader.Item(item), Integer)
    End Function

    Public Shared Function DBToNullDecimal(ByVal reader As IDataReader, ByVal item As String) As Nullable(Of Decimal)
        Dim ret As Nullable(Of Decimal)

        If IsDBNull(reader.Item(item)) Then
            Return ret
        End If
        Return CType(reader.Item(item), Decimal)
    End Function

    ''' <summary>
    ''' Null reads as 0, so a null column and a stored zero look the same to the caller.
    ''' </summary>
    Public Shared Function DBToDecimal(ByVal reader As IDataReader, ByVal item As String) As Decimal
        If IsDBNull(reader.Item(item)) Then
            Return 0
        End If
        Return CType(reader.Item(item), Decimal)
    End Function

    Public Shared Function DBToNullDate(ByVal item As Object) As Nullable(Of Date)
        Dim ret As Nullable(Of Date)

        If IsDBNull(item) Then
            Return ret
        End If

        Return CType(item, Date)
    End Function

    ''' <summary>
    ''' Merges a date column and a time column into one value: the year, month and day come from dt,
    ''' and the hour, minute and second come from time, so fractions of a second are lost. If dt is
    ''' null, the time alone is returned, with a date part of Date.MinValue when it came from a
    ''' TimeSpan. If both are null, the result is empty.
    ''' </summary>
    Public Shared Function DBToNullDateTime(ByVal dt As Object, ByVal time As Object) As Nullable(Of Date)
        Dim hours As Integer = 0
        Dim min As Integer = 0
        Dim second As Integer = 0
        ' The Firebird client reads a TIME column as a TimeSpan.
        If TypeOf time Is TimeSpan Then time = Date.MinValue.Add(CType(time, TimeSpan))

        If Not IsDBNull(dt) Then
            If Not IsDBNull(time) Then
                hours = CType(time, Date).Hour
                min = CType(time, Date).Minute
                second = CType(time, Date).Second
            End If
            Return New Date(CType(dt, Date).Year, CType(dt, Date).Month, CType(dt, Date).Day, hours, min, second)
        Else
            If Not IsDBNull(time) Then
                Return CType(time, Date)
            End If
            Dim ret As Nullable(Of Date)
            Return ret
        End If
    End Function

    ''' <summary>
    ''' A value that can't be cast to Date is swallowed and, like DBNull, yields the default Date.
    ''' </summary>
    Public Shared Function DBToDateTime(ByVal dt As Object) As Date
        Try
            If Not IsDBNull(dt) Then
                Return CType(dt, Date)
            End If
        Catch ex As Exception
        End Try
        Dim vad As Date
        Return vad
    End Function

    ''' <summary>
    ''' Same merge as DBToNullDateTime, but when both columns are null the result is the default
    ''' Date rather than an empty Nullable.
    ''' </summary>
    Public Shared Function DBToDateTime(ByVal dt As Object, ByVal time As Object) As Date
        Dim hours As Integer = 0
        Dim min As Integer = 0
        Dim second As Integer = 0
        ' The Firebird client reads a TIME column as a TimeSpan.
        If TypeOf time Is TimeSpan Then time = Date.MinValue.Add(CType(time, TimeSpan))

        If Not IsDBNull(dt) Then
            If Not IsDBNull(time) Then
                hours = CType(time, Date).Hour
                min = CType(time, Date).Minute
                second = CType(time, Date).Second
            End If
            Return New Date(CType(dt, Date).Year, CType(dt, Date).Month, CType(dt, Date).Day, hours, min, second)
        Else
            If Not IsDBNull(time) Then
                Return CType(time, Date)
            End If
            Dim ret As Date
            Return ret
        End If
    End Function

    ''' <summary>
    ''' Timestamps and times are read with the same cast as dates.
    ''' </summary>
    Public Shared Function DBToNullTimestamp(ByVal item As Object) As Nullable(Of Date)
        Return DBToNullDate(item)
    End Function

    Public Shared Function DBToNullTime(ByVal item As Object) As Nullable(Of Date)
        Return DBToNullDate(item)
    End Function

    Public Shared Function TimestampNullToDBParam(ByVal item As Nullable(Of Date)) As Object
        If item Is Nothing OrElse Not item.HasValue Then
            Return Nothing
        End If
        If item.Value = Nothing Then
            Return Nothing
        End If
        Return item.Value
    End Function

    ''' <summary>
    ''' Returns a whole comparison to append after a column name: "is null" for a missing value,
    ''' otherwise " = '...'" with the timestamp, so callers must not add their own equals sign.
    ''' </summary>
    Public Shared Function TimestampNullToDBQry(ByVal item As Nullable(Of Date)) As String
        If item Is Nothing OrElse Not item.HasValue Then
            Return "is null"
        End If
        If item.Value = Nothing Then
            Return "is null"
        End If
        ' Milliseconds are padded to three digits after the seconds, so 7 ms gives ".007".
        Return " = '" & item.Value.ToString("yyyy\/MM\/dd HH:mm:ss") & "." & String.Format("{0:000}", item.Value.Millisecond) & "'"
    End Function

    Public Shared Function TimestampNullToDB(ByVal item As Nullable(Of Date)) As String
        If item Is Nothing OrElse Not item.HasValue Then
            Return "null"
        End If
        If item.Value = Nothing Then
            Return "null"
        End If
        Return "'" & item.Value.ToString("yyyy\/MM\/dd HH:mm:ss") & "." & String.Format("{0:000}", item.Value.Millisecond) & "'"
    End Function

    Public Shared Function TimestampToDB(ByVal item As Date) As String
        Return "'" & item.ToString("yyyy\/MM\/dd HH:mm:ss") & "." & String.Format("{0:000}", item.Millisecond) & "'"
    End Function

    ''' <summary>
    ''' Decodes a byte-array column as ASCII, the same encoding BlobToDBParam writes with; string
    ''' columns are trimmed through DBtoString, and DBNull becomes an empty string.
    ''' </summary>
    Public Shared Function DBtoByteString(ByVal str As Object) As String
        If IsDBNull(str) Then
            Return ""
        End If
        If TypeOf str Is String Then
            Return DBtoString(str)
        End If
        If IsArray(str) Then
            Return System.Text.Encoding.ASCII.GetString(CType(str, Byte()))
        End If
    End Function

    ''' <summary>
    ''' DBNull becomes an empty string, and other values are trimmed of leading and trailing spaces.
    ''' </summary>
    Public Shared Function DBtoString(ByVal str As Object) As String
        If IsDBNull(str) Then
            Return ""
        End If

        str = Trim(CType(str, String))
        If String.IsNullOrEmpty(str) Then
            Return String.Empty
        End If

        Return str
    End Function

    ''' <summary>
    ''' Doubling each single quote keeps it inside a SQL literal; uppercasing happens first when
    ''' uppCase is True.
    ''' </summary>
    Public Shared Function ReplaceString(ByVal str As String, ByVal uppCase As Boolean) As String
        If uppCase Then
            str = UCase(str)
        End If
        str = str.Replace("'", "''")
        Return str
    End Function

    ''' <summary>
    ''' Always returns a quoted literal, even for empty input, which gives ''.
    ''' </summary>
    Public Shared Function StringToQry(ByVal str As String, Optional ByVal uppCase As Boolean = True) As String
        str = Trim(str)
        Return "'" & ReplaceString(str, uppCase) & "'"
    End Function

    ''' <summary>
    ''' For blank input the result is a full condition, field is null or field = '', not a literal,
    ''' so it fits only where a whole predicate can go; otherwise it is a quoted literal, as from
    ''' StringToQry.
    ''' </summary>
    Public Shared Function StringToQryWhereNull(ByVal field As String, ByVal str As String, Optional ByVal uppCase As Boolean = True) As String
        If Trim(str) = "" Then
            Return field & " is null or " & field & " = ''"
        End If
        str = Trim(str)
        Return "'" & ReplaceString(str, uppCase) & "'"
    End Function

    ''' <summary>
    ''' Trims first, then returns an unquoted null for empty text, otherwise the quoted and escaped
    ''' literal, so " it's " becomes 'IT''S'.
    ''' </summary>
    Public Shared Function StringToDB(ByVal str As String, Optional ByVal uppCase As Boolean = True) As String
        str = Trim(str)
        If String.IsNullOrEmpty(str) Then
            Return "null"
        End If
        str = ReplaceString(str, uppCase)
        Return "'" & Trim(str) & "'"
    End Function

    ''' <summary>
    ''' Only the value "1" reads as True; DBNull and anything else read as False.
    ''' </summary>
    Public Shared Function DBToBool(ByVal str As Object) As Boolean
        If IsDBNull(str) Then
            Return False
        End If
        If str = "1" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Both DBToInt overloads return -1 for a null column; they differ only in argument order.
    ''' </summary>
    Public Shared Function DBToInt(ByVal str As String, ByVal reader As IDataReader) As Integer
        If Not IsDBNull(reader(str)) Then
            Return reader(str)
        End If
        Return -1
    End Function

    Public Shared Function DBToInt(ByVal reader As IDataReader, ByVal str As String) As Integer
        If Not IsDBNull(reader(str)) Then
            Return reader(str)
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Blank content becomes Nothing; other text is encoded as ASCII, which turns any non-ASCII
    ''' character into a question mark.
    ''' </summary>
    Public Shared Function BlobToDBParam(ByVal content As String) As Byte()
        If Trim(content) = "" Then
            Return Nothing
        End If
        Return System.Text.Encoding.ASCII.GetBytes(content)
    End Function

    ''' <summary>
    ''' Like DBToInt, but returns 0 for a null column.
    ''' </summary>
    Public Shared Function DBToIntZero(ByVal reader As IDataReader, ByVal str As String) As Integer
        If Not IsDBNull(reader(str)) Then
            Return reader(str)
        End If
        Return 0
    End Function
End Class
