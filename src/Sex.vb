' Converts a patient's sex between the Enumerations.ESex value, the database codes "M", "F", "I"
' and "N", and display text. Each string reader compares case-insensitively and falls back to
' Unknown when nothing matches, so SetFromDB and SetFromString always overwrite the stored value.
' NotProvided is shown as "Not Stated" and stored as "N". Unknown has no code of its own: it
' displays as an empty string and is written as the text "null".
Imports SearchObject
Public Class Sex : Implements IEnumFormatter
	Private mvarSex As Enumerations.ESex
	Private Const MALEDB As String = "M"
    Private Const FEMALEDB As String = "F"
    Private Const MALEDISP As String = "Male"
    Private Const FEMALEDISP As String = "Female"

    ''' <summary>
    ''' These codes and words for Indeterminate and NotProvided extend the male/female pair. All
    ''' four pairs appear in both conversion directions and in GetDbTextPairs.
    ''' </summary>
    Private Const IndeterminateDB As String = "I"
    Private Const NotStatedDB As String = "N"

    Private Const IndeterminateDisp As String = "Indeterminate"
    Private Const NotStatedDisp As String = "Not Stated"
    Public Property Sex() As Enumerations.ESex
        Get
            Return mvarSex
        End Get
        Set(ByVal Value As Enumerations.ESex)
            mvarSex = Value
        End Set
    End Property

    Public Sub SetFromDB(ByVal dbString As String) Implements SearchObject.IEnumFormatter.SetFromDB
        ' CompareMethod.Text ignores case, so "m" and "M" both read as Male.
        If StrComp(dbString, MALEDB, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.Male
        ElseIf StrComp(dbString, FEMALEDB, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.Female
        ElseIf StrComp(dbString, IndeterminateDB, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.Indeterminate
        ElseIf StrComp(dbString, NotStatedDB, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.NotProvided
        Else
            ' Empty, null or unmatched codes all become Unknown.
            mvarSex = Enumerations.ESex.Unknown
        End If
    End Sub

    Public Sub SetFromString(ByVal dispString As String) Implements SearchObject.IEnumFormatter.SetFromString
        If StrComp(dispString, MALEDISP, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.Male
        ElseIf StrComp(dispString, FEMALEDISP, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.Female
        ElseIf StrComp(dispString, IndeterminateDisp, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.Indeterminate
        ElseIf StrComp(dispString, NotStatedDisp, CompareMethod.Text) = 0 Then
            mvarSex = Enumerations.ESex.NotProvided
        Else
            ' Unmatched text resets to Unknown instead of keeping the previous value.
            mvarSex = Enumerations.ESex.Unknown
        End If
    End Sub

    Public Overrides Function ToString() As String

        Select Case mvarSex
            Case Enumerations.ESex.Female
                Return FEMALEDISP
            Case Enumerations.ESex.Male
                Return MALEDISP
            Case Enumerations.ESex.Indeterminate
                Return IndeterminateDisp
            Case Enumerations.ESex.NotProvided
                Return NotStatedDisp
            ' Unknown and any out-of-range value display as empty, the same as an unmatched code
            ' in ToString(dbString).
            Case Else
                Return ""

        End Select
    End Function

    Public Function GetValueList() As String() Implements SearchObject.IEnumFormatter.GetValueList
        ' Only Male and Female are offered as choices, although SetFromString also accepts the
        ' other two words and GetDbTextPairs lists them.
        Dim Sexes(1) As String
        Sexes(0) = MALEDISP
        Sexes(1) = FEMALEDISP
        Return Sexes
    End Function

    Public Function ToDBString() As String Implements SearchObject.IEnumFormatter.ToDBString
        Select Case mvarSex
            Case Enumerations.ESex.Female
                Return FEMALEDB
            Case Enumerations.ESex.Male
                Return MALEDB
            Case Enumerations.ESex.Indeterminate
                Return IndeterminateDB
            Case Enumerations.ESex.NotProvided
                Return NotStatedDB
            Case Else
                ' Returns the four letters "null" as text, not Nothing, for Unknown and for
                ' out-of-range values.
                Return "null"
        End Select
    End Function

    Public Overloads Function ToString(ByVal dbString As String) As String Implements SearchObject.IEnumFormatter.ToString
        ' Uses the same case-insensitive mapping as SetFromDB, but returns the display word
        ' directly without touching mvarSex.
        If StrComp(dbString, MALEDB, CompareMethod.Text) = 0 Then
            Return MALEDISP
        ElseIf StrComp(dbString, FEMALEDB, CompareMethod.Text) = 0 Then
            Return FEMALEDISP
        ElseIf StrComp(dbString, IndeterminateDB, CompareMethod.Text) = 0 Then
            Return IndeterminateDisp
        ElseIf StrComp(dbString, NotStatedDB, CompareMethod.Text) = 0 Then
            Return NotStatedDisp
        Else
            Return ""
        End If
    End Function

    Public Function GetDbTextPairs() As System.Collections.Hashtable Implements SearchObject.IEnumFormatter.GetDbTextPairs
        ' Keys are database codes and values are display words. "null" has no entry, so Unknown
        ' cannot be chosen through this table.
        Dim sexes As New Hashtable
        sexes.Add(MALEDB, MALEDISP)
        sexes.Add(FEMALEDB, FEMALEDISP)
        sexes.Add(IndeterminateDB, IndeterminateDisp)
        sexes.Add(NotStatedDB, NotStatedDisp)
        Return sexes
    End Function
End Class
