Imports Xunit

' Billing agencies through AgencyDBLayer: insert, update, look up by code, list and search.
<Collection("Database")>
Public Class AgencyTests

    ''' <summary>
    ''' Runs one agency through its whole life in AgencyDBLayer against the shared test database.
    ''' save first inserts the agency and later updates it, and AgencyExists and getAgencyByCode
    ''' find it by code. getAllAgencies lists it until it is flagged deleted, and search reads a
    ''' prefix from a named text box in a control collection. The random code keeps the single-match
    ''' assertions to this run's row.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    <Fact>
    Public Sub SaveFindUpdateAndSearch()
        ' The code is "A" plus eight upper-case hex digits, and the search below uses its first
        ' seven characters.
        Dim code As String = "A" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim a As New Agency
        a.AgencyCode = code
        a.AgencyName = "Workers Comp " & code
        a.AgencyAddr.suburb = "Hobart"
        a.AgencyCtcDetails.Phone1 = "0362000000"
        AgencyDBLayer.save(a)
        Assert.True(a.AgencyID > 0)

        Dim probe As New Agency With {.AgencyCode = code}
        ' A probe that carries only the code is enough for AgencyExists to return the stored
        ' agency.
        Assert.Equal(a.AgencyID, AgencyDBLayer.AgencyExists(probe).AgencyID)
        Assert.Contains(AgencyDBLayer.getAllAgencies().Cast(Of Agency)(), Function(x) x.AgencyID = a.AgencyID)

        a.AgencyName = "Renamed " & code
        a.isDeleted = True
        AgencyDBLayer.save(a)
        Dim back As Agency = AgencyDBLayer.getAgencyByCode(code)
        Assert.Equal("RENAMED " & code, back.AgencyName)
        Assert.Equal("HOBART", back.AgencyAddr.suburb)
        ' A deleted agency drops out of the full list, but getAgencyByCode still returns it.
        Assert.DoesNotContain(AgencyDBLayer.getAllAgencies().Cast(Of Agency)(), Function(x) x.AgencyID = a.AgencyID)
        Assert.Null(AgencyDBLayer.getAgencyByCode(code & "X"))

        ' The form's code box is a prefix match.
        Dim c As New CustomControls.CustomControlCollection()
        c.Add(New CustomControls.CTextBox With {.Name = "txtCode", .Text = code.Substring(0, 7)})
        Dim found As Agencies = AgencyDBLayer.search(c)
        ' Exactly one result relies on no other agency sharing "A" plus these six random hex
        ' digits.
        Assert.Equal(1, found.Count)
        Assert.Equal(a.AgencyID, found.item(0).AgencyID)
    End Sub
End Class
