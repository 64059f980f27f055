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

    Private Function NewPatient(ByVal surname As String) As Integer
        Return CInt(Scalar("insert into PATIENT (PATIENT_LNAME, PATIENT_FNAME) values ('" & surname & "', 'TEST') returning PATIENT_ID"))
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

End Class
