Imports Xunit

' Patients and families through PatientFactory, PatientDBLayer and FamilyDBLayer on a fresh
' database: register, update, move, small edits, find, counters.
<Collection("Database")>
Public Class PatientTests

    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>A new patient with a last name unique to the test, saved through PatientDBLayer.</summary>
    Friend Shared Function Register(ByVal first As String, Optional ByVal familyId As Integer = Integer.MaxValue) As PatientDetails
        Dim p As PatientDetails = CType(PatientFactory.createNewPatient(), PatientDetails)
        p.name.firstName = first
        p.name.lastName = "T" & Guid.NewGuid().ToString("N").Substring(0, 10)
        p.DOB = New Date(1980, 5, 17)
        p.sex = "F"
        p.rAddr.addr1 = "1 Main St"
        p.rAddr.suburb = "Hobart"
        p.ctcDet.mobile = "0412345678"
        p.FamilyID = familyId
        PatientDBLayer.save(p)
        Return p
    End Function

    <Fact>
    Public Sub RegisterNewPatientMakesHeadOfNewFamily()
        Dim p As PatientDetails = Register("Anna")
        Assert.True(p.ID > 0)
        Assert.True(p.FamilyID > 0 AndAlso p.FamilyID <> Integer.MaxValue)

        Dim back As PatientDetails = PatientDBLayer.getPatientDetailsByID(p.ID)
        Assert.Equal("ANNA", back.name.firstName)
        Assert.Equal(p.name.lastName.ToUpper(), back.name.lastName)
        Assert.Equal(New Date(1980, 5, 17), back.DOB)
        Assert.Equal("1 MAIN ST", back.rAddr.addr1)
        Assert.Equal(p.FamilyID, back.FamilyID)
        Assert.True(back.IsHead)
        Assert.False(back.isInactive)
        Assert.True(back.PatientNumber > 0)
    End Sub
End Class
