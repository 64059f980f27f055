Option Explicit On
Imports HWSCommon
Imports System.Data
Imports System.Diagnostics

''' <summary>
''' Reads the pathology tests that can be asked for (PD_REQUEST_MASTER) for the request screen and
''' the favourites.
''' </summary>
Public Class RequestMasterDBLayer
    ''' <summary>
    ''' Fills items when one is passed, otherwise a new collection; an empty table gives an empty
    ''' collection, never Nothing. Each test is marked clean and not new after loading.
    ''' </summary>
    Public Shared Function getAllRequests(ByVal items As RequestsCollection) As RequestsCollection
        Dim handler As IDBHandler
        Dim req As Requests
        Dim colReq As RequestsCollection
        If items Is Nothing Then
            colReq = New RequestsCollection
        Else
            colReq = items
        End If
        Dim qry As String = "select * from PD_REQUEST_MASTER order by PD_REQUEST_MASTER_NAME"
        Dim rd As IDataReader
        Try
            handler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            rd = handler.executeQry(qry)
            While (rd.Read())
                req = New Requests
                With req
                    .BeginEdit()
                    .setId(CInt(rd("PD_REQUEST_MASTER_ID")))
                    .Name = DBFunction.DBtoString(rd("PD_REQUEST_MASTER_NAME").ToString)
                    .Code = DBFunction.DBtoString(rd("PD_REQUEST_MASTER_CODE").ToString)
                    .CodeType = DBFunction.DBtoString(rd("PD_REQUEST_MASTER_CODE_TYPE").ToString)
                    .clearDirty()
                    .clearNew()
                    .EndEdit()
                End With
                colReq.Add(req)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: RequestMasterDBLayer Method: getAllRequests " & ex.Message)
            Throw New Exception("Could not get all Requests!")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(handler, False)
        End Try
        Return colReq
    End Function
End Class
