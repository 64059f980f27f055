Option Explicit On
Imports HWSCommon
Imports System.Data

''' <summary>
''' Reads the radiology observations that can be asked for (RD_OBSERVATION_MASTER).
''' </summary>
Public Class RDObsItemDBLayer
    ''' <summary>
    ''' Every observation, by name, each marked clean and not new; an empty table gives an empty list.
    ''' </summary>
    Public Shared Function GetAll() As RDObsItems
        Dim col As New RDObsItems
        Dim hdlr As IDBHandler
        Dim qry As String = "select * from RD_OBSERVATION_MASTER order by RD_OBSERVATION_MASTER_NAME"
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rdr As IDataReader = hdlr.executeQry(qry)
            While rdr.Read
                Dim item As New RDObsItem
                item.BeginEdit()
                item.ID = DBFunction.DBToInt(rdr, "RD_OBSERVATION_MASTER_ID")
                item.Name = DBFunction.DBtoString(rdr("RD_OBSERVATION_MASTER_NAME"))
                item.clearDirty()
                item.clearNew()
                item.EndEdit()
                col.Add(item)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: RDObsItemDBLayer Method: GetAll " & ex.Message)
            Throw New Exception("Could not get radiology observations! (RDObsItemDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        col.clearDirty()
        Return col
    End Function
End Class
