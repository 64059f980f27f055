' Converts a bill's held-or-printed flag between the database codes "0" and "1", the display words
' "Held" and "Printed", and the Printed Boolean. Every reader compares case-insensitively. An
' unrecognized database code counts as held, while an unrecognized display word leaves the flag as
' it was.
Imports SearchObject
Public Class BillHeld : Implements IEnumFormatter
	Private Const HELDDB As String = "0"
    Private Const PRINTEDDB As String = "1"
    Private Const HELDDISP As String = "Held"
    Private Const PRINTEDDISP As String = "Printed"

    Private mvarPrinted As Boolean
    Public Property Printed() As Boolean
        Get
            Return mvarPrinted
        End Get
        Set(ByVal Value As Boolean)
            mvarPrinted = Value
        End Set
    End Property

    Public Sub SetFromDB(ByVal dbString As String) Implements SearchObject.IEnumFormatter.SetFromDB
        ' Anything other than "1", including null or empty, is treated as held.
        If StrComp(dbString, PRINTEDDB, CompareMethod.Text) = 0 Then
            Me.Printed = True
        Else
            Me.Printed = False
        End If
    End Sub

    Public Sub SetFromString(ByVal dispString As String) Implements SearchObject.IEnumFormatter.SetFromString
        ' There is no Else branch, so text matching neither word keeps the previous value rather
        ' than resetting it.
        If StrComp(dispString, HELDDISP, CompareMethod.Text) = 0 Then
            mvarPrinted = False
        ElseIf StrComp(dispString, PRINTEDDISP, CompareMethod.Text) = 0 Then
            mvarPrinted = True
        End If
    End Sub

    Public Overrides Function ToString() As String
        If Me.Printed Then
            Return PRINTEDDISP
        Else
            Return HELDDISP
        End If
    End Function

    Public Function GetValueList() As String() Implements SearchObject.IEnumFormatter.GetValueList
        ' Dim d(1) declares two slots, indexes 0 and 1.
        Dim d(1) As String
        d(0) = HELDDISP
        d(1) = PRINTEDDISP
        Return d
    End Function

    Public Function ToDBString() As String Implements SearchObject.IEnumFormatter.ToDBString
        If Me.Printed Then
            Return PRINTEDDB
        Else
            Return HELDDB
        End If
    End Function

    Public Overloads Function ToString(ByVal dbString As String) As String Implements SearchObject.IEnumFormatter.ToString
        ' Uses the same mapping as SetFromDB but returns the word without changing Printed.
        If StrComp(dbString, PRINTEDDB, CompareMethod.Text) = 0 Then
            Return PRINTEDDISP
        Else
            Return HELDDISP
        End If
    End Function

    Public Function GetDbTextPairs() As System.Collections.Hashtable Implements SearchObject.IEnumFormatter.GetDbTextPairs
        ' Keys are the database codes and values are the display words, the same direction as
        ' ToString(dbString).
        Dim h As New Hashtable
        h.Add(HELDDB, HELDDISP)
        h.Add(PRINTEDDB, PRINTEDDISP)
        Return h
    End Function
End Class
