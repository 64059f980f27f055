Option Strict Off

Imports System.Data
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads and writes the address-book recipients of copies of a pathology request
''' (PD_REQUEST_COPIED) or a radiology request (RD_REQUEST_COPIED).
''' </summary>
Public Class RequestCopyDBLayer

    ''' <summary>
    ''' Copy recipients of one radiology request; empty when there are none.
    ''' </summary>
    Public Shared Function getCopiesbyRadiologyID(ByVal id As Integer) As RequestCopies
        Return getCopies("select * from RD_REQUEST_COPIED where RD_REQUEST_ID = @REQUEST_ID", id, "RD_REQUEST_COPIED_ID", "RD_REQUEST_ID", "RD_RC_DISPLAY_NAME")
    End Function

    ''' <summary>
    ''' Copy recipients of one pathology request; empty when there are none.
    ''' </summary>
    Public Shared Function getCopiesbyRequestID(ByVal id As Integer) As RequestCopies
        Return getCopies("select * from PD_REQUEST_COPIED where PD_REQUEST_ID = @REQUEST_ID", id, "PD_REQUEST_COPIED_ID", "PD_REQUEST_ID", "PD_RC_DISPLAY_NAME")
    End Function

    ''' <summary>
    ''' Each copy read is marked clean and not new, so it is not saved again unchanged.
    ''' </summary>
    Private Shared Function getCopies(ByVal sql As String, ByVal id As Integer, ByVal idField As String, ByVal reqField As String, ByVal nameField As String) As RequestCopies
        Dim col As New RequestCopies
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = hdlr.getCommand
            cmd.CommandText = sql
            cmd.Parameters.Add(New FbParameter("@REQUEST_ID", id))
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            While reader.Read
                Dim rc As New RequestCopy(CInt(reader(idField)))
                rc.BeginEdit()
                rc.RequestID = DBFunction.DBToInt(reader, reqField, False)
                rc.AddBookID = DBFunction.DBToInt(reader, "AB_ID", False)
                rc.DisplayName = DBFunction.DBtoString(reader(nameField).ToString)
                rc.clearDirty()
                rc.clearNew()
                rc.EndEdit()
                col.Add(rc)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: RequestCopyDBLayer Method: getCopies " & ex.Message)
            Throw New Exception("Could not get request copies! (RequestCopyDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Inserts a new copy recipient of a pathology request and takes the ID the procedure returns.
    ''' A copy that is not new is left as it is.
    ''' </summary>
    Public Shared Sub saveRequestCopy(ByVal rc As RequestCopy)
        If rc Is Nothing OrElse Not rc.isNew Then Exit Sub
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = hdlr.getCommand
            cmd.CommandText = "select * from PD_REQUEST_COPIED_INSERT(@PD_REQUEST_ID, @AB_ID, @PD_RC_DISPLAY_NAME)"
            cmd.Parameters.Add(New FbParameter("@PD_REQUEST_ID", rc.RequestID))
            cmd.Parameters.Add(New FbParameter("@AB_ID", rc.AddBookID))
            cmd.Parameters.Add(New FbParameter("@PD_RC_DISPLAY_NAME", If(rc.DisplayName Is Nothing, CObj(DBNull.Value), rc.DisplayName)))
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            If reader.Read Then
                rc.setId(CInt(reader(0)))
            End If
            rc.clearNew()
            rc.clearDirty()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: RequestCopyDBLayer Method: saveRequestCopy " & ex.Message)
            Throw New Exception("Could not save request copy! (RequestCopyDBLayer)")
        End Try
    End Sub
End Class
