' Reads every row of PD_OBSERVATION_MASTER and builds one Observations object per row, collected
' into an ObservationsCollection. The database handler comes from DBPoolHandlerFactory and is
' handed back in Finally, whether or not the read succeeds.
Option Explicit On 
Imports HWSCommon
Imports System.Data
Imports System.Diagnostics

Public Class ObservationMasterDBLayer
    Public Shared Function getAllObservations() As ObservationsCollection
        Dim handler As IDBHandler
        'objects
        Dim observe As Observations
        Dim colObserve As ObservationsCollection = New ObservationsCollection
        'var
        Dim qry As String
        qry = "select * from PD_OBSERVATION_MASTER"
        Dim rd As System.Data.IDataReader
        Try
            handler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            rd = handler.executeQry(qry)
            While (rd.Read())
                observe = New Observations
                With observe
                    .BeginEdit()
                    ' Values are set between BeginEdit and EndEdit, and clearDirty runs after both
                    ' fields are filled.
                    .setId(CInt(rd("PD_OBSERVATION_MASTER_ID")))
                    .Name = CStr(rd("PD_OBSERVATION_MASTER_NAME"))
                    .clearDirty()
                    .EndEdit()
                End With
                colObserve.Add(observe)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ObservationMasterDBLayer Method: getAllObservations " & ex.Message)
            ' The original message goes only to the trace, and the caller gets a generic
            ' exception.
            Throw New Exception("Could not get all Observations!")
        Finally
            ' rd stays Nothing if getting the handler or running the query failed, so it is
            ' checked first.
            If Not rd Is Nothing Then rd.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        End Try
        Return colObserve
    End Function
End Class
