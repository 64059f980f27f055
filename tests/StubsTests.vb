Imports AllDataObjects
Imports Xunit

' The licence check in LicenseManager, through the licensing stand-in in stubs/: no key passes it.
Public Class LicenseManagerTests

    <Fact>
    Public Sub AKeyIsRefusedWithNoUsersAndNoExpiry()
        Const key As String = "ABCDE-12345-FGHIJ-67890"
        ' With a practice id the key is checked for that practice; with none, on its own.
        For Each prac As String In New String() {"prac01", ""}
            Assert.False(LicenseManager.IsValid(key, prac))
            Assert.Equal(0, LicenseManager.GetNoOfUsers(key, prac))
            Assert.Equal(Date.MinValue, LicenseManager.GetExpiryDate(key, prac))
        Next
    End Sub

End Class
