Option Explicit On
Imports HWSCommon
Imports System.Data

''' <summary>
''' Reads the radiology examinations that can be asked for (RD_REQUEST_MASTER).
''' </summary>
Public Class RDItemDBLayer
    ''' <summary>
    ''' Every examination not flagged '1' in RD_REQUEST_MASTER_DELETED (a NULL flag counts as not
    ''' deleted), by name. Each item is marked clean and not new; an empty table gives an empty list.
    ''' </summary>
    Public Shared Function GetAllNonDeleted() As RDItems
        Dim col As New RDItems
        Dim hdlr As IDBHandler
        Dim qry As String = "select * from RD_REQUEST_MASTER where RD_REQUEST_MASTER_DELETED is null or RD_REQUEST_MASTER_DELETED <> '1' order by RD_REQUEST_MASTER_NAME"
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rdr As IDataReader = hdlr.executeQry(qry)
            While rdr.Read
                Dim item As New RDItem
                item.BeginEdit()
                item.ID = DBFunction.DBToInt(rdr, "RD_REQUEST_MASTER_ID")
                item.Name = DBFunction.DBtoString(rdr("RD_REQUEST_MASTER_NAME"))
                item.clearDirty()
                item.clearNew()
                item.EndEdit()
                col.Add(item)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: RDItemDBLayer Method: GetAllNonDeleted " & ex.Message)
            Throw New Exception("Could not get radiology examinations! (RDItemDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        col.clearDirty()
        Return col
    End Function
End Class
