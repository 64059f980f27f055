' Scans free text from an encounter note for BP, height and weight readings and writes them into
' the note's measurement list, then adds a BMI when height and weight are both present. Extract
' runs each regex from GetExtractionData over the text. setMeasurement then reuses or creates the
' note measure with the matching code and a blank subtype, which is the entry GetExistingMeasure
' finds. setDerivedValues runs last, after every pattern has been applied.
Imports System.Text.RegularExpressions
Imports HWSCommon
Public Class ExtractMeasurements

    ''' <summary>
    ''' Pairs a regex with a measurement type and display name; assigning Type also looks up GPCode
    ''' in MeasurementType.GetGPCodes, keyed by that type.
    ''' </summary>
    Private Class ExtractionData
        Private mtype As MeasurementEnum
        Private mRegex As String
        Private mUnitMeasure As String
        Private mName As String
        Private mGPCode As String
        Public Sub New(ByVal t As MeasurementEnum, ByVal reg As String, ByVal name As String)
            Type = t
            Regex = reg
            Me.Name = name
        End Sub
        Public Property Type() As MeasurementEnum
            Get
                Return mtype
            End Get
            Set(ByVal Value As MeasurementEnum)
                mtype = Value
                mGPCode = CStr(MeasurementType.GetGPCodes().Item(Value))
            End Set
        End Property
        Public Property Regex() As String
            Get
                Return mRegex
            End Get
            Set(ByVal Value As String)
                mRegex = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return mName
            End Get
            Set(ByVal Value As String)
                mName = Value
            End Set
        End Property

        Public Property UnitMeasure() As String
            Get
                Return mUnitMeasure
            End Get
            Set(ByVal Value As String)
                mUnitMeasure = Value
            End Set
        End Property

        Public ReadOnly Property GPCode() As String
            Get
                Return mGPCode
            End Get
        End Property

    End Class
    Public Shared Sub Extract(ByVal note As EncounterNote, ByVal txt As String, ByVal p As Patient)
        Dim lst As ArrayList
        Dim measure As PatientMeasure
        Dim pattern As Regex
        Dim thisDat As ExtractionData
        Dim val1 As String
        Dim val2 As String
        Dim matches As MatchCollection
        Dim match As Match
        Dim counter As Integer

        lst = GetExtractionData(p)

        For Each thisDat In lst
            val1 = ""
            val2 = ""
            pattern = New Regex(thisDat.Regex)
            matches = pattern.Matches(txt)
            ' Each match overwrites the same measure, because setMeasurement finds the existing
            ' one by code, so "BP 120/80 ... BP 130/85" leaves 130 and 85.
            For Each match In matches
                val1 = match.Groups("val1").ToString
                val2 = match.Groups("val2").ToString
                measure = Nothing
                If Trim(val1) <> "" OrElse Trim(val2) <> "" Then
                    setMeasurement(thisDat.GPCode, note, thisDat.UnitMeasure, thisDat.Name, val1, val2)
                Else
                    Dim thisMeasure As PatientMeasure
                    counter = 0
                    While counter < note.Measurements.Count
                        thisMeasure = note.Measurements(counter)
                        If thisMeasure.GPCode = thisDat.GPCode AndAlso Trim(thisMeasure.SubType) = "" Then
                            ' counter is not advanced after a removal, because the next entry has
                            ' moved into the same index.
                            note.Measurements.Remove(thisMeasure)
                        Else
                            counter = counter + 1
                        End If
                    End While

                End If
            Next

        Next
        setDerivedValues(note)
    End Sub

    Private Shared Sub setDerivedValues(ByVal note As EncounterNote)
        Dim height As PatientMeasure
        Dim weight As PatientMeasure
        Dim bmi As Single
        ' BMI needs both a HEIGHT and a WEIGHT measure with a blank subtype; if either is missing,
        ' the note is left unchanged.
        height = GetExistingMeasure(note, "HEIGHT")
        If Not height Is Nothing Then
            weight = GetExistingMeasure(note, "WEIGHT")
            If Not weight Is Nothing Then
                Try
                    ' The formula is weight times 10000 over height squared, so 70 and 175 give
                    ' 700000 / 30625 = 22.857, rounded to 22.86. Any exception is caught and
                    ' ignored, and a result that is not positive is not stored.
                    bmi = CSng(Math.Round(weight.ValNum1 * 10000 / (height.ValNum1 * height.ValNum1), 2))
                    If bmi > 0 Then
                        setMeasurement("BMI", note, "", "BMI", CStr(bmi), "")
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Shared Function GetExistingMeasure(ByVal note As EncounterNote, ByVal gpcode As String) As PatientMeasure
        Dim measure As PatientMeasure
        For Each measure In note.Measurements
            ' Only the first entry with this code and a blank subtype is returned; Trim turns
            ' Nothing into empty, and entries that have a subtype are never matched.
            If measure.GPCode = gpcode AndAlso Trim(measure.SubType) = "" Then
                Return measure
            End If
        Next
        Return Nothing
    End Function

    Private Shared Sub setMeasurement(ByVal gpcode As String, ByVal note As EncounterNote, ByVal UnitMeasure As String, ByVal name As String, ByVal val1 As String, ByVal val2 As String)
        Dim measure As PatientMeasure
        ' find existing measure in note
        measure = GetExistingMeasure(note, gpcode)
        ' A new measure takes its dates from the note and its record time from the clock; an
        ' existing one only has its two value strings replaced.
        If measure Is Nothing Then
            measure = New PatientMeasure
            measure.GPCode = gpcode
            measure.MeaDate = note.NotesDate
            measure.RecTime = Now
            measure.RecDate = note.NotesDate
            measure.UnitMeasure = UnitMeasure
            measure.Name = name
            measure.SymptomGroup = SymptomGroup.Measurement
            note.Measurements.Add(measure)
        End If
        measure.ValStr1 = val1
        measure.ValStr2 = val2
    End Sub

    Private Shared Function GetExtractionData(ByVal p As Patient) As ArrayList
        Dim lst As New ArrayList
        Dim d As ExtractionData
        ' Patterns are applied in the order BP, height, weight; "Bp: 120/80" gives val1 120 and
        ' val2 80, and each side needs at least two digits.
        d = New ExtractionData(MeasurementEnum.BP, "[Bb][pP]\s*:?\s*(?<val1>\d\d+)\s*/\s*(?<val2>\d\d+)", "BP")
        lst.Add(d)
        ' The short form Ht must follow the start of text or a non-word character, while Height or
        ' height need not; the value takes two or three digits and at most one decimal digit.
        d = New ExtractionData(MeasurementEnum.HT, "(((^|\W)[Hh][tT]\s*)|(Height\s*)|(height\s*)):?\s*(?<val1>\d\d\d?(\.\d{0,1})?)", "Height")
        lst.Add(d)
        ' Under age 10, weight takes one or two whole digits, otherwise two or three; a Nothing
        ' patient gets the second form, so "Wt 8.5" matches only for a child.
        If Not p Is Nothing AndAlso p.Age < 10 Then
            d = New ExtractionData(MeasurementEnum.WT, "(((^|\W)[Ww][tT]\s*)|(Weight\s*)|(weight\s*)):?\s*(?<val1>\d{1,2}(\.\d)?)", "Weight")
        Else
            d = New ExtractionData(MeasurementEnum.WT, "(((^|\W)[Ww][tT]\s*)|(Weight\s*)|(weight\s*)):?\s*(?<val1>\d{2,3}(\.\d)?)", "Weight")
        End If
        lst.Add(d)
        Return lst
    End Function
End Class
