' Turns a data record into text for template merge fields through three IComplexFieldMerger
' implementations. AgeFieldMerger formats an age from a birth-date column. AggregareFieldMerger
' joins several columns or properties into one string by following a coded field list, with
' casing, prefixes, postfixes and separators. AllergyList renders a patient's allergies as an RTF
' table, or as a plain phrase when there are none. Each GetText sets isRtf so the caller knows
' whether the result is RTF.
Imports HWSCommon

Public Class AgeFieldMerger
    Implements IComplexFieldMerger

    ''' <summary>
    ''' Name of the record column holding the birth date, fixed at construction and read by GetText.
    ''' </summary>
    Private mDOBColName As String

    Sub New(ByVal dobCol As String)
        mDOBColName = dobCol
    End Sub

    ''' <summary>
    ''' Counts the month boundaries DateDiff crosses, floors that count to whole years, then takes
    ''' one year off when both dates fall in the same month and the as-of day is earlier. The
    ''' 1/1/1700 default is a marker for the current time. For example, 120 months gives 10, and
    ''' with birth day 15 and as-of day 10 in the same month the result is 9.
    ''' </summary>
    Public Shared Function GetAge(ByVal Birthdate As Date, Optional ByVal AsOf As Date = #1/1/1700#) As String
        Dim MonthsDiff, BirthMonth, AsOfMonth, BirthDay, AsOfDay, YearsBetwen As Integer
        Dim YearsBetweenD As Decimal

        If AsOf = #1/1/1700# Then
            AsOf = Now
        End If

        BirthDay = DatePart(DateInterval.Day, Birthdate)
        AsOfDay = DatePart(DateInterval.Day, AsOf)

        BirthMonth = DatePart(DateInterval.Month, Birthdate)
        AsOfMonth = DatePart(DateInterval.Month, AsOf)


        MonthsDiff = DateDiff(DateInterval.Month, Birthdate, AsOf)

        YearsBetweenD = CDec(MonthsDiff / 12)
        YearsBetwen = Math.Floor(YearsBetweenD)

        If BirthMonth = AsOfMonth Then
            If AsOfDay < BirthDay Then
                YearsBetwen -= 1
            End If
        End If

        GetAge = YearsBetwen

    End Function

    Private Function getAgeofPatient(ByVal dob As Date) As String
        Dim t, yr, mnth, bDay, nM As Integer
        Dim Age As String
        yr = 0 : mnth = 0

        ' Abs makes a future birth date count as a positive age. A month is taken off when
        ' today's day is before the birth day, borrowing from the years when the month
        ' remainder is already zero.
        nM = Math.Abs(DateDiff(DateInterval.Month, dob, Now()))
        yr = Math.Floor(nM / 12)
        mnth = CInt(Math.Floor(nM Mod 12))
        bDay = Now.Day

        If dob.Day > bDay Then
            If mnth = 0 Then
                If yr > 0 Then
                    yr -= 1
                    mnth = 11
                End If
            Else
                mnth -= 1
            End If
        Else

        End If

        ' More than one year shows years and months; otherwise the total is shown in months, so 1
        ' year 5 months prints as 17 Months.
        If yr > 1 Then

            Age = yr & " Years " & mnth & " Months"

        Else
            t = 0
            t = (yr * 12) + mnth
            Age = t & " Months"

        End If
        Return Age
    End Function


    ''' <summary>
    ''' The record is late-bound and must expose IsNull and Item by column name. A null record or a
    ''' null birth date gives an empty string. Otherwise the result of getAgeofPatient is returned,
    ''' and it is never RTF.
    ''' </summary>
    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim str As String = ""
        Dim dr As Date
        isRtf = False

        If Not (rec Is Nothing) Then
            If Not rec.IsNull(mDOBColName) Then
                dr = rec.Item(mDOBColName)
                Return getAgeofPatient(dr)

            End If

        End If

        Return str.TrimEnd(ControlChars.Cr, ControlChars.Lf, " "c)
    End Function

End Class

Public Class AggregareFieldMerger
    Implements IComplexFieldMerger

    ''' <summary>
    ''' Entries are coded: an optional 1^ (title case) or 2^ (upper case) lead, then either one
    ''' column name or prefix|postfix|col|col... For example, Dr|MD|A|B gives Dr v MD, where v comes
    ''' from A, or from B when A is blank.
    ''' </summary>
    Public ReadOnly Property FieldList() As ArrayList
        Get
            FieldList = mFieldList
        End Get
    End Property

    ''' <summary>
    ''' Indexed in step with FieldList. A value above zero ends that entry's line with CRLF; any
    ''' other value, or a missing slot, adds a space.
    ''' </summary>
    Public ReadOnly Property NewLines() As ArrayList
        Get
            NewLines = mNewLines
        End Get
    End Property

    ''' <summary>
    ''' True, the default, drops the separator after an entry that produced nothing. False always
    ''' adds it, which keeps blank lines and gaps.
    ''' </summary>
    Public Property MergeBlanks() As Boolean
        Get
            MergeBlanks = mMergeBlanks
        End Get
        Set(ByVal value As Boolean)
            mMergeBlanks = value
        End Set
    End Property

    Private mFieldList As New ArrayList()
    Private mNewLines As New ArrayList()
    Private mMergeBlanks As Boolean = True

    ''' <summary>
    ''' Appends prefix, value and postfix, and sets found and lineFound. DataRow columns are skipped
    ''' when null or whitespace. Other objects are read through modDeclare.GetPropertyValue and
    ''' skipped only on Nothing, so an empty string still counts as found. The escaped slashes keep
    ''' a literal slash in dates whatever the culture's separator.
    ''' </summary>
    Private Function GetColValue(ByVal obj As Object, ByVal col As String, ByRef found As Boolean, ByRef lineFound As Boolean, ByVal prefix As String, ByVal postfix As String, ByVal currentString As String) As String
        Dim dr As DataRow
        Dim objOut As Object

        If TypeOf obj Is DataRow Then
            dr = obj
            If Not dr.IsNull(col) AndAlso Trim(dr.Item(col).ToString) <> "" Then
                If TypeOf dr.Item(col) Is Date Then
                    currentString &= prefix & CDate(dr.Item(col)).ToString("dd\/MM\/yyyy") & postfix
                    found = True
                    lineFound = True
                Else
                    currentString &= prefix & dr.Item(col).ToString & postfix
                    found = True
                    lineFound = True
                End If

            End If
        Else
            objOut = modDeclare.GetPropertyValue(col, obj)
            If Not objOut Is Nothing Then
                If TypeOf objOut Is Date Then
                    currentString &= prefix & CDate(objOut).ToString("dd\/MM\/yyyy") & postfix
                    found = True
                    lineFound = True
                Else
                    currentString &= prefix & objOut.ToString & postfix
                    found = True
                    lineFound = True
                End If
            End If
        End If

        Return currentString
    End Function

    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Return MyGetText(rec, isRtf, merger, field)

    End Function


    Public Function GetText(ByVal obj As Object) As String
        ' isRtf receives a literal Nothing, so the flag set inside is discarded.
        Return MyGetText(obj, Nothing)
    End Function

    Private Function MyGetText(ByVal obj As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String
        Dim str As String = ""
        Dim line As Integer = 0
        Dim fld As String
        Dim MyhasFound As Boolean
        Dim lineFound As Boolean
        Dim lines() As String
        Dim prefix As String
        Dim postfix As String
        Dim cs As String
        Dim MyCase As LetterCasing
        Dim mFields As ArrayList
        isRtf = False

        If Not (obj Is Nothing) Then
            mFields = New ArrayList
            For Each fld In Me.FieldList
                Dim j As Integer
                mFields.Clear()
                prefix = "" : postfix = ""
                MyhasFound = False
                MyCase = LetterCasing.nOCaSing
                cs = ""


                ' The casing code is stripped before the spec is parsed. The chosen casing then
                ' applies to this entry's whole output, separator included.
                If fld.StartsWith("1^") Then
                    MyCase = LetterCasing.Title
                    fld = fld.Substring(2)
                ElseIf fld.StartsWith("2^") Then
                    MyCase = LetterCasing.UPPER
                    fld = fld.Substring(2)
                End If
                If fld.IndexOf("|") >= 0 Then
                    lines = fld.Split("|")
                    prefix = ""
                    postfix = ""
                    If lines(0) <> "" Then
                        prefix = lines(0) & " "
                    End If

                    If lines(1) <> "" Then
                        postfix = " " & lines(1)
                    End If
                    j = 2

                    Do While j < lines.Length
                        mFields.Add(lines(j))
                        j += 1
                    Loop
                Else
                    mFields.Add(fld)
                End If

                j = 0
                ' Stops at the first column that yields a value, so the prefix and postfix appear
                ' once, with that value only.
                Do While Not MyhasFound AndAlso (j < mFields.Count)
                    fld = mFields(j)
                    j += 1
                    cs = GetColValue(obj, fld, MyhasFound, lineFound, prefix, postfix, cs)

                Loop

                ' lineFound is not reset for each entry, only when a break is written. A CRLF
                ' therefore follows if any entry since the last break found a value.
                If Me.NewLines.Count > line Then
                    If NewLines(line) > 0 Then
                        If lineFound OrElse Not MergeBlanks Then
                            cs = cs & vbCrLf
                            lineFound = False
                        End If
                    Else
                        If MyhasFound OrElse Not MergeBlanks Then cs = cs & " "

                    End If
                Else
                    If MyhasFound OrElse Not MergeBlanks Then cs = cs & " "
                End If
                cs = MdlLetter.ConvertCasing(cs, MyCase)
                str &= cs
                line += 1
            Next
        End If
        Return str.TrimEnd(ControlChars.Cr, ControlChars.Lf, " "c)
    End Function


End Class

Public Class AllergyList
    Implements IComplexFieldMerger
    ''' <summary>
    ''' Allergies cached from the first GetText call, kept until reset.
    ''' </summary>
    Dim mAlls As Allergies
    Private table As New RTFTableMaker()

    ''' <summary>
    ''' Builds the table layout once: columns bound to AllergyName and Reaction, each of size 2500,
    ''' headed Allergy and Reaction, with the header shown and no border.
    ''' </summary>
    Public Sub New()
        Dim col As RTFColumnDef

        col = New RTFColumnDef
        col.Name = "AllergyName"
        col.Size = "2500"
        table.Columns.Add(col)

        col = New RTFColumnDef
        col.Name = "Reaction"
        col.Size = "2500"
        table.Columns.Add(col)

        table.HeaderAsCol = False
        table.Headers.Add("Allergy")
        table.Headers.Add("Reaction")
        table.IsDataTable = False
        table.ShowHeader = True
        table.TableBorder = False
    End Sub

    ''' <summary>
    ''' Clears the cache so the next GetText loads allergies again.
    ''' </summary>
    Public Sub reset()
        mAlls = Nothing
    End Sub

    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim str As String = ""

        If Not (rec Is Nothing) Then
            If mAlls Is Nothing Then
                ' Loaded by the record's PATIENT_ID on the first call; later calls reuse the
                ' cached list whichever record they pass.
                mAlls = AllDataObjects.AllergyDBLayer.getByPatientID(rec.Item("PATIENT_ID"), Nothing)
            End If

            table.DataSource = mAlls
            str = table.getRTF(Nothing, True)

        End If

        If mAlls Is Nothing Then Return str
        ' A non-empty list returns the RTF table with isRtf True. An empty list replaces the table
        ' with plain text, chosen by whether PATIENT_NO_KNOWN_ALLERGY equals "1".
        If mAlls.Count > 0 Then
            isRtf = True
        Else
            If rec.Item("PATIENT_NO_KNOWN_ALLERGY").ToString = "1" Then
                str = "No Known Allergy"
            Else
                str = "None Recorded"
            End If
        End If


        Return str

    End Function
End Class
