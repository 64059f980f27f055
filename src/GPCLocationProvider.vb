' Finds the location ID and sender address of the practice that a claim's doctor belongs to.
' GetLocationByClaim picks a doctor ID from the claim according to its type and passes it to
' GetLocationByProviderID. That lookup, or the one by provider number, runs through
' GetLocationBySql, which joins PRACTICE to STAFF and reads the first row. With no claim, no
' positive doctor ID, no matching row or a database error, the caller gets a Location whose two
' fields are empty strings.
Imports HWSCommon
Imports GPC.HIC.Interfaces


Public Class GPCLocationProvider
    Implements GPC.HIC.Interfaces.ILocationProvider

    Public Function GetLocationByClaim(ByVal clm As GPC.HIC.Interfaces.IClaimBase) As GPC.HIC.Interfaces.Location Implements GPC.HIC.Interfaces.ILocationProvider.GetLocationByClaim
        Dim loc As New GPC.HIC.Interfaces.Location

        loc.LocationID = ""
        loc.Sender = ""
        If clm Is Nothing Then
            Return loc
        End If
        ' PRIVATE_HOSPITAL, PUBLIC and DVA claims take the information doctor of the first ACIR
        ' encounter. GeneralHospital and PublicHospitals claims take the patient claim's own
        ' doctor. Every other type takes the doctor on the first voucher. A zero or negative ID
        ' falls through to the empty location.
        Select Case clm.ClaimType
            Case EClaimTypes.PRIVATE_HOSPITAL, EClaimTypes.PUBLIC, EClaimTypes.DVA
                Dim cc As GPC.HIC.Interfaces.IClaim = clm
                If cc.ACIREncounters.Count > 0 Then
                    Dim ac As ACIREncounter = cc.ACIREncounters(0)
                    If ac.InformationDoctorID > 0 Then
                        Return GetLocationByProviderID(ac.InformationDoctorID)
                    End If
                End If
            Case EClaimTypes.GeneralHospital, EClaimTypes.PublicHospitals
                Dim c As GPC.HIC.Interfaces.IPatientClaim = clm
                If c.DoctorID > 0 Then
                    Return GetLocationByProviderID(c.DoctorID)
                End If
            Case Else
                Dim cc As GPC.HIC.Interfaces.IClaim = clm
                If cc.Vouchers.Count > 0 Then
                    Dim ac As GPC.HIC.Interfaces.IGPCBill = cc.Vouchers(0)
                    If ac.DoctorID > 0 Then
                        Return GetLocationByProviderID(ac.DoctorID)
                    End If
                End If
        End Select

        Return loc
    End Function

    Public Function GetLocationByProviderID(ByVal id As Integer) As GPC.HIC.Interfaces.Location
        Dim sql As String
        sql = "select PRACTICE_MINOR_ID,PRACTICE_PKI_EMAIL " & _
                "from PRACTICE, STAFF where PRACTICE.PRACTICE_ID = STAFF.STAFF_PRACTICE_ID and STAFF.STAFF_ID = " & id
        Return GetLocationBySql(sql)
    End Function

    Public Function GetLocationByProviderNum(ByVal num As String) As GPC.HIC.Interfaces.Location
        Dim sql As String
        sql = "select PRACTICE_MINOR_ID,PRACTICE_PKI_EMAIL " & _
                "from PRACTICE, STAFF where PRACTICE.PRACTICE_ID = STAFF.STAFF_PRACTICE_ID and STAFF.STAFF_PROVIDER_NO = '" & Replace(num, "'", "''") & "'"
        Return GetLocationBySql(sql)
    End Function

    Private Function GetLocationBySql(ByVal sql As String) As GPC.HIC.Interfaces.Location
        Dim dbHander As IDBHandler = Nothing
        Dim loc As New GPC.HIC.Interfaces.Location


        loc.LocationID = ""
        loc.Sender = ""

        ' Failures are traced and swallowed rather than rethrown, so callers get the same empty
        ' Location for a database error as for a provider with no practice row.
        Try
            dbHander = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim ds As System.Data.IDataReader = dbHander.executeQry(sql)

            If ds.Read Then
                loc.LocationID = FBDBFunction.DBtoString(ds("PRACTICE_MINOR_ID"))
                loc.Sender = FBDBFunction.DBtoString(ds("PRACTICE_PKI_EMAIL"))
            End If
            ds.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHander, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHander, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Source:GetLocationBySql" & vbCrLf & ex.Message())
        End Try
        Return loc
    End Function
End Class
