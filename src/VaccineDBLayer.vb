''' <summary>
''' Reads the vaccine master table into an ArrayList of Vaccine records, skipping rows flagged as
''' deleted and vaccines whose name contains an asterisk. populateVaccine fills each record inside
''' an edit session and clears its flags, so each record reads as stored and unchanged.
''' </summary>
Public Class VaccineDBLayer
    Public Shared Function GetVaccineList() As ArrayList
        Dim conn As HWSCommon.IDBHandler
        Dim ar As New ArrayList
        Dim dr As IDataReader = Nothing
        Dim qry As String = "select * from hvaccine_master where HVACM_ISDEL is null or HVACM_ISDEL <> '1'"
        conn = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            dr = conn.executeQry(qry)
            While dr.Read()
                Dim v As New Vaccine
                populateVaccine(dr, v)
                ' The name is checked after filling, so a skipped row still passes through
                ' populateVaccine.
                If Trim(v.Name).IndexOf("*") < 0 Then
                    ar.Add(v)
                End If
            End While
            ' On success the reader is closed and the handler is returned with False; on failure
            ' it is returned with True, and the exception is thrown on.
            dr.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        Catch ex As Exception
            If dr IsNot Nothing Then dr.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, True)
            Throw ex
        End Try
        Return ar
    End Function

    Private Shared Sub populateVaccine(ByVal reader As IDataReader, ByVal vac As Vaccine)
        vac.BeginEdit()
        vac.ID = HWSCommon.DBFunction.DBToInt(reader, "HVACM_ID", False)
        vac.Name = HWSCommon.DBFunction.DBtoString(reader("HVACM_VAC_NAME"))
        vac.Type = HWSCommon.DBFunction.DBtoString(reader("HVACM_TYPE"))
        vac.clearDirty()
        vac.clearNew()
        vac.EndEdit()
    End Sub

End Class
