Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads the pap smears of a patient (PAP table).
''' </summary>
Public Class PapSmearDBLayer

    ''' <summary>
    ''' The pap smears of a patient by date, the latest first when descending is set, appended to
    ''' the collection passed in or to a new one.
    ''' </summary>
    Public Shared Function GetByPatientID(ByVal id As Integer, ByVal paps As PapSmears, ByVal descending As Boolean) As PapSmears
        Dim nhdlr As IDBHandler
        Dim reader As IDataReader
        If paps Is Nothing Then paps = New PapSmears
        Try
            nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = nhdlr.getCommand
            cmd.CommandText = "select * from PAP where PATIENT_ID = @PATIENT_ID order by PAPDATE"
            If descending Then cmd.CommandText &= " desc"
            cmd.Parameters.Add("@PATIENT_ID", id)
            reader = cmd.ExecuteReader()
            While reader.Read
                Dim pap As New PapSmear
                pap.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
                pap.PapDate = DBFunction.DBToDate(reader.Item("PAPDATE"))
                pap.ResultCode = DBFunction.DBToInt(reader, "RESULT", False)
                paps.Add(pap)
            End While
            reader.Close()
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader PapSmear method GetByPatientID:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        End Try
        Return paps
    End Function
End Class
