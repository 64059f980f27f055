Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads the vaccination care plan (PATIENT_VACC_CARE_PLAN, PVCP_* columns) as tables for the
''' immunisation letter merge.
''' </summary>
Public Class PatientVaccineDBLayer

    Private Const SELECT_SQL As String = "select * from PATIENT_VACC_CARE_PLAN"

    Private Shared Function getDataTable(ByVal sql As String, ByVal name As String, ByVal value As Object) As DataTable
        Dim dt As New DataTable
        Dim nhdlr As IDBHandler
        Try
            nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = nhdlr.getCommand
            cmd.CommandText = sql
            If name IsNot Nothing Then cmd.Parameters.Add(name, value)
            Dim da As New FbDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader PatientVaccine method getDataTable:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Every vaccine given or planned for a patient, by due date.
    ''' </summary>
    Public Shared Function getPatientVaccinesbyPatientIDDT(ByVal patientId As Integer) As DataTable
        Return getDataTable(SELECT_SQL & " where PATIENT_ID = @PATIENT_ID order by PVCP_DATE_DUE, PVCP_SEQUENCE", "@PATIENT_ID", patientId)
    End Function

    ''' <summary>
    ''' The one care-plan row with this PVCP_ID (an empty table when there is none).
    ''' </summary>
    Public Shared Function getPatientVaccinesbyIDDT(ByVal id As Integer) As DataTable
        Return getDataTable(SELECT_SQL & " where PVCP_ID = @PVCP_ID", "@PVCP_ID", id)
    End Function

    ''' <summary>
    ''' The vaccines of every patient that are due by today and not yet given, by due date.
    ''' </summary>
    Public Shared Function getPatientVaccinesbyDueDateDT() As DataTable
        Return getDataTable(SELECT_SQL & " where PVCP_DATE_COMPLETED is null and PVCP_DATE_DUE <= current_date order by PVCP_DATE_DUE, PATIENT_ID", Nothing, Nothing)
    End Function
End Class
