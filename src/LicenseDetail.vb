''' <summary>
''' What LicenseManager.GetLicenseDetail reports of the practice's licence: the number of users
''' and the practice's identifier. A value type: GetLicenseDetail fills a declared variable
''' without creating it.
''' </summary>
Public Structure LicenseDetail
    Private mvarNoOfUser As Integer
    Private mvarPracticeID As String

    Public Property NoOfUser() As Integer
        Get
            Return mvarNoOfUser
        End Get
        Set(ByVal Value As Integer)
            mvarNoOfUser = Value
        End Set
    End Property

    Public Property PracticeID() As String
        Get
            Return mvarPracticeID
        End Get
        Set(ByVal Value As String)
            mvarPracticeID = Value
        End Set
    End Property
End Structure
