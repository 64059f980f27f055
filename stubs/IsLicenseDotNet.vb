' Stands in for the IsLicenseDotNet licensing component (IsLicenseMgrClass), a third-party product that
' no package registry serves. Only the members LicenseManager calls are here.
' This stand-in ALWAYS refuses: whatever key and practice it is given, the status carries a rejecting
' flag, no concurrent users are licensed and there is no expiry date. It holds no key and makes none.
Namespace IsLicenseDotNet

    Public Class IsLicenseMgrClass
        ' Status flag for a key that did not validate. LicenseManager.IsValid treats this flag as
        ' rejecting.
        Private Const STATUS_INVALID As Integer = 8


        Public Sub New()
        End Sub

        ''' <summary>
        ''' Takes the product definition; no key validates against it.
        ''' </summary>
        Public Sub DefineProduct(ByVal productId As Integer, ByVal productName As String, ByVal majorVersion As Integer, _
                                 ByVal minorVersion As Integer, ByVal password As String, ByVal productGuid As String)
        End Sub

        ''' <summary>
        ''' Checks a key. No key is accepted: the result is always an empty string (no licence).
        ''' </summary>
        Public Function ValidateLicense(ByVal key As String) As String
            Return ""
        End Function

        ''' <summary>
        ''' Checks a key for a practice. No key is accepted.
        ''' </summary>
        Public Function ValidateLicenseEx(ByVal key As String, ByVal practiceId As String) As String
            Return ""
        End Function

        ''' <summary>
        ''' The status of the last validation: always the rejecting flag.
        ''' </summary>
        Public Function GetStatus() As Integer
            Return STATUS_INVALID
        End Function

        ''' <summary>
        ''' No licence, so no expiry date (the default Date).
        ''' </summary>
        Public ReadOnly Property ExpiryDate() As Date
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' No licence, so no users.
        ''' </summary>
        Public ReadOnly Property NumberOfConcurrentLicenses() As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

End Namespace
