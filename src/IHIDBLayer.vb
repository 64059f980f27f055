Public Class IHIRules

    Public Shared Function CheckSearch(ByVal criteria As IHISearchCriteria, ByVal ihiNumber As String, ByVal recordStatus As String, ByVal ihiStatus As String) As IHISearchCheckResult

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
