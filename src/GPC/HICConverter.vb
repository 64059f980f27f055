Namespace Global.GPC.HIC.Interfaces

    ''' <summary>
    ''' Converts the claim codes between the text the claiming service and the database carry and
    ''' the enums of the data objects. Each enum's Empty (0) stands for no code and gives ""; a code
    ''' is read without regard to case or surrounding blanks, and a blank or unknown code gives
    ''' Empty. The optical script code is its number in two digits ("01" for 1).
    ''' </summary>
    Public NotInheritable Class HICConverter

        Private Shared ReadOnly ServiceTypeCodes() As String = {"", "O", "S", "P"}
        Private Shared ReadOnly SelfDeemedCodes() As String = {"", "SD", "SS"}
        Private Shared ReadOnly RestrictiveOverrideCodes() As String = {"", "NR", "SP"}
        Private Shared ReadOnly UpperLowerJawCodes() As String = {"", "U", "L"}

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The code at the enum's value, or "" for a value outside the table.
        ''' </summary>
        Private Shared Function CodeOf(ByVal codes() As String, ByVal value As Integer) As String
            If value < 0 OrElse value >= codes.Length Then Return ""
            Return codes(value)
        End Function

        ''' <summary>
        ''' The enum value of the code, or 0 (Empty) for a blank or unknown code.
        ''' </summary>
        Private Shared Function ValueOf(ByVal codes() As String, ByVal code As String) As Integer
            If code Is Nothing Then Return 0
            Dim c As String = code.Trim().ToUpperInvariant()
            If c = "" Then Return 0
            For i As Integer = 1 To codes.Length - 1
                If codes(i) = c Then Return i
            Next
            Return 0
        End Function

        Public Shared Function GetCode(ByVal value As EServiceTypeCde) As String
            Return CodeOf(ServiceTypeCodes, value)
        End Function

        Public Shared Function GetCode(ByVal value As ESelfDeemedCde) As String
            Return CodeOf(SelfDeemedCodes, value)
        End Function

        Public Shared Function GetCode(ByVal value As ERestrictiveOverrideCde) As String
            Return CodeOf(RestrictiveOverrideCodes, value)
        End Function

        Public Shared Function GetCode(ByVal value As EUpperLowerJawCde) As String
            Return CodeOf(UpperLowerJawCodes, value)
        End Function

        Public Shared Function GetCode(ByVal value As EOpticalScript) As String
            If value <= EOpticalScript.Empty Then Return ""
            Return CInt(value).ToString("00")
        End Function

        Public Shared Function GetEnumFromServiceTypeCde(ByVal code As String) As EServiceTypeCde
            Return CType(ValueOf(ServiceTypeCodes, code), EServiceTypeCde)
        End Function

        Public Shared Function GetEnumFromSelfDeemedCde(ByVal code As String) As ESelfDeemedCde
            Return CType(ValueOf(SelfDeemedCodes, code), ESelfDeemedCde)
        End Function

        Public Shared Function GetEnumFromRestrictiveOverrideCde(ByVal code As String) As ERestrictiveOverrideCde
            Return CType(ValueOf(RestrictiveOverrideCodes, code), ERestrictiveOverrideCde)
        End Function

        Public Shared Function GetEnumFromUpperLowerJawCde(ByVal code As String) As EUpperLowerJawCde
            Return CType(ValueOf(UpperLowerJawCodes, code), EUpperLowerJawCde)
        End Function

    End Class

End Namespace
