''' <summary>
''' Replaces the first character of the SMS's corrected phone with "+61", returning Nothing if that
''' throws.
''' </summary>
Public Class SMSFormatterBond : Implements ISMSFormatter

    Public Function GetMobile(ByVal obj As SMS) As String Implements ISMSFormatter.GetMobile
        Try
            Return "+61" & obj.CorrectPhone.Substring(1)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
