Public Class IHIRules

    ''' <summary>
    ''' Decides whether the IHI that a search returned should be stored on the patient, with the
    ''' message the caller shows. The number must be a well-formed IHI: 16 digits, starting with the
    ''' IHI prefix 800360 and ending with its Luhn check digit. An expired or resolved IHI is not
    ''' stored. An active, deceased or retired one is; one whose record is not verified
    ''' (unverified or provisional) is stored with a warning that it is not yet to be used in
    ''' clinical documents.
    ''' </summary>
    Public Shared Function CheckSearch(ByVal criteria As IHISearchCriteria, ByVal ihiNumber As String, ByVal recordStatus As String, ByVal ihiStatus As String) As IHISearchCheckResult
        Dim result As New IHISearchCheckResult
        Dim number As String = If(ihiNumber, "").Replace(" ", "")
        Dim status As String = Trim(If(ihiStatus, ""))
        Dim record As String = Trim(If(recordStatus, ""))
        If number = "" Then
            result.Message = "No IHI was found for this patient."
        ElseIf Not IsValidIHI(number) Then
            result.Message = "The IHI returned (" & number & ") is not a valid IHI number."
        ElseIf StrComp(status, "Expired", CompareMethod.Text) = 0 OrElse StrComp(status, "Resolved", CompareMethod.Text) = 0 Then
            result.Message = "The IHI found is " & LCase(status) & " and cannot be used; search again for the patient's current IHI."
        ElseIf StrComp(status, "Active", CompareMethod.Text) <> 0 AndAlso StrComp(status, "Deceased", CompareMethod.Text) <> 0 AndAlso StrComp(status, "Retired", CompareMethod.Text) <> 0 Then
            result.Message = "The IHI found has an unknown status (" & status & ")."
        Else
            result.UpdateIHI = True
            If StrComp(record, "Verified", CompareMethod.Text) <> 0 Then
                result.Message = "The IHI was found but its record is " & If(record = "", "not verified", LCase(record)) & ": do not use it in clinical documents until it is verified."
            ElseIf StrComp(status, "Active", CompareMethod.Text) <> 0 Then
                result.Message = "The IHI was found and verified; its status is " & LCase(status) & "."
            Else
                result.Message = "The IHI was found and verified."
            End If
        End If
        Return result
    End Function

    ''' <summary>16 digits, the IHI prefix 800360, and a valid Luhn check digit.</summary>
    Private Shared Function IsValidIHI(ByVal number As String) As Boolean
        If number.Length <> 16 OrElse Not number.StartsWith("800360") Then Return False
        Dim sum As Integer = 0
        For i As Integer = 0 To 15
            If Not Char.IsDigit(number(15 - i)) Then Return False
            Dim d As Integer = AscW(number(15 - i)) - AscW("0"c)
            If i Mod 2 = 1 Then
                d *= 2
                If d > 9 Then d -= 9
            End If
            sum += d
        Next
        Return sum Mod 10 = 0
    End Function

End Class

Public Class IHISearchCriteria

End Class

''' <summary>
''' Outcome of CheckSearch: whether the identifier should be updated, and a message.
''' </summary>
Public Class IHISearchCheckResult

    Public UpdateIHI As Boolean
    Public Message As String

End Class
