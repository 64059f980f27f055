Imports AllDataObjects
Imports FirebirdSql.Data.FirebirdClient
Imports HWSCommon
Imports Xunit

' Clinical search, saved queries and reports over the test database.
<Collection("Database")>
Public Class ReportTests
    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    Private Function Scalar(ByVal sql As String) As Object
        Using conn As New FbConnection(db.ConnectionString)
            conn.Open()
            Using cmd As New FbCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Function NewPatient(ByVal surname As String, Optional ByVal sex As String = "F") As Integer
        Return CInt(Scalar("insert into PATIENT (PATIENT_LNAME, PATIENT_FNAME, PATIENT_SEX) values ('" & surname & "', 'TEST', '" & sex & "') returning PATIENT_ID"))
    End Function

    Private Sub Exec(ByVal sql As String, ParamArray values As Object())
        Using conn As New FbConnection(db.ConnectionString)
            conn.Open()
            Using cmd As New FbCommand(sql, conn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Tag() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    Private Shared Function Ids(ByVal sql As String) As List(Of Integer)
        Dim hdlr As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            Return hdlr.getDataTable(sql).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToList()
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
    End Function

    <Fact>
    Public Sub AMeasurementConditionSelectsThePatientsWithThatMeasurement()
        Dim measured = NewPatient("MEASURED")
        Dim other = NewPatient("UNMEASURED")
        Scalar("insert into PATIENT_MEASUREMENTS (PAT_MEA_ID, PATIENT_ID, PAT_MEA_RECDATE, PAT_MEA_GPCODE, PAT_MEA_NUM1) values (gen_id(GEN_PAT_MEA_ID, 1), " & measured & ", current_date, 'HBA1C', 7.1) returning PAT_MEA_ID")
        Dim cond = New PatientMeasurementSearch().GetWhereCondition(New MeasureItem With {.TypeGPCode = "HBA1C"}, SearchObject.operator.PatientHasMeasurement, SearchObject.TimeRange.AnyTime)
        Dim found = Ids("select PATIENT_ID from PATIENT where PATIENT_ID in (" & measured & "," & other & ") and " & cond.Replace("<PARENTTABLE>", "PATIENT"))
        Assert.Equal({measured}, found)
    End Sub

    <Fact>
    Public Sub ASavedClinicalSearchSelectsThePatientsItsCriteriaDescribe()
        Dim t = Tag()
        Dim diabeticF = NewPatient("DIAB" & t, "F")
        Dim diabeticM = NewPatient("DIAB" & t, "M")
        Dim oldCaseF = NewPatient("OLD" & t, "F")
        Dim healthyF = NewPatient("WELL" & t, "F")
        Exec("insert into MED_CODE_LOOKUP (MED_LOOKUP_CODE, MED_LOOKUP_NAME, MED_LOOKUP_TYPE) values (@p0, @p1, 'D')", "T90" & t, "DIABETES " & t)
        For Each p In {diabeticF, diabeticM, oldCaseF}
            Exec("insert into MEDICAL_HISTORY (MEDICAL_HISTORY_ID, PATIENT_ID, MED_CODE, MEDICAL_HISTORY_DATE_RECORDED) values (gen_id(GEN_MEDICAL_HISTORY_ID, 1), @p0, @p1, @p2)",
                 p, "T90" & t, If(p = oldCaseF, Today.AddDays(-100), Today.AddDays(-10)))
        Next
        Dim item As SearchListItem = SearchListFactory.GetMedicalHistory("Diabetes " & t).Cast(Of SearchListItem)().Single()
        Dim crits As New ArrayList From {
            SearchCriteriaFactory.MakeSearchCriteria(New ArrayList From {item}, False, "Medical History", Nothing, Nothing, 30, "Days"),
            SearchCriteriaFactory.MakePatientSearchCriteria(PatientCriteriaType.Sex, "Sex", "=", False, "F", "")}
        Exec("insert into SAVED_CLINICAL_SEARCH (STAFF_ID, SCS_NAME, SCS_SEARCH_TEXT, SCS_QUERY) values (901, @p0, @p1, @p2)",
             "Diabetic women " & t, SavedClinicalSearch.GetSavedClinicalSearchText(crits, False), SavedClinicalSearch.GetSavedClinicalSearchQuery(crits, False))

        Dim saved = SavedClinicalSearchDBLayer.GetByStaffID(901).Cast(Of SavedClinicalSearch)().Single(Function(s) s.Name = "Diabetic women " & t)
        Dim found = Ids("select PATIENT_ID from (" & SavedClinicalSearch.ParseSavedQry(saved) & ") where PATIENT_LNAME in ('DIAB" & t & "', 'OLD" & t & "', 'WELL" & t & "')")
        Assert.Equal({diabeticF}, found)
    End Sub

    <Fact>
    Public Sub AnyMeasurementOrsTheMeasurementsAndNotExcludesTheVaccinated()
        Dim t = Tag()
        Dim highSugar = NewPatient("HIGH" & t)
        Dim highPressure = NewPatient("BP" & t)
        Dim vaccinated = NewPatient("VACC" & t)
        Dim normal = NewPatient("NORM" & t)
        For Each m In {({highSugar, "HBA1C", 8.2}), ({highPressure, "SBP", 170}), ({vaccinated, "HBA1C", 9.0}), ({normal, "HBA1C", 5.5})}
            Exec("insert into PATIENT_MEASUREMENTS (PAT_MEA_ID, PATIENT_ID, PAT_MEA_GPCODE, PAT_MEA_NUM1, PAT_MEA_RECDATE) values (gen_id(GEN_PAT_MEA_ID, 1), @p0, @p1, @p2, current_date)", m(0), m(1), m(2))
        Next
        Exec("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, VM_ID, PVCP_VM_NAME, PVCP_DATE_COMPLETED) values (@p0, 77, 'FLU', current_date)", vaccinated)
        Dim flu As New SearchListItem With {.CriteriaListID = 77, .CriteriaListName = "FLU"}
        Dim crits As New ArrayList From {
            SearchCriteriaFactory.MakePatientMeasureSearchCriteria("HBA1C", "HbA1c", ">", False, "7", "", Nothing, Nothing, False, 0, "", False),
            SearchCriteriaFactory.MakePatientMeasureSearchCriteria("SBP", "Systolic", ">=", False, "160", "", Nothing, Nothing, False, 3, "Months", False),
            SearchCriteriaFactory.MakeSearchCriteria(New ArrayList From {flu}, True, "Vaccine", Nothing, Nothing, 0, "")}
        Dim query = SavedClinicalSearch.ParseSavedQry(New SavedClinicalSearch With {.Query = SavedClinicalSearch.GetSavedClinicalSearchQuery(crits, True)})
        Dim found = Ids("select PATIENT_ID from (" & query & ") where PATIENT_LNAME in ('HIGH" & t & "', 'BP" & t & "', 'VACC" & t & "', 'NORM" & t & "') order by PATIENT_ID")
        Assert.Equal({highSugar, highPressure}, found)
    End Sub

End Class
