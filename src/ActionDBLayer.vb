Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads the actions taken on a recall (RECALL_ACTION rows, one per call, letter or SMS made
''' for it) into an Actions collection, on a pooled handler.
''' </summary>
Public Class ActionDBLayer

    ''' <summary>
    ''' Adds the recall's actions, oldest first, to actions. The loaded actions are marked stored
    ''' and clean. A recall that is not saved yet (id of zero or less) has none.
    ''' </summary>
    Public Shared Sub GetByRecallID(ByVal recallId As Integer, ByVal actions As Actions)
        If actions Is Nothing OrElse recallId <= 0 Then Exit Sub
        Dim hdlr As IDBHandler = Nothing
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.CommandText = "select * from RECALL_ACTION where RECALL_ID = @RECALL_ID order by RECALL_ACTION_DATE, RECALL_ACTION_TIME, RECALL_ACTION_ID"
            cmd.Parameters.Add("@RECALL_ID", FbDbType.Integer).Value = recallId
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            While reader.Read
                Dim a As New Action
                a.BeginEdit()
                a.ID = DBFunction.DBToInt(reader, "RECALL_ACTION_ID")
                a.ParentID = recallId
                a.StaffID = DBFunction.DBToInt(reader, "STAFF_ID")
                a.StaffName = DBFunction.DBtoString(reader("RECALL_ACTION_STAFF_NAME"))
                a.Name = DBFunction.DBtoString(reader("RECALL_ACTION_NAME"))
                a.Notes = DBFunction.DBtoString(reader("RECALL_ACTION_NOTES"))
                a.ActionDate = DBFunction.DBToDate(reader("RECALL_ACTION_DATE"))
                a.ActionTime = DBFunction.DBToTime(reader("RECALL_ACTION_TIME").ToString)
                a.ActionType = DBFunction.DBtoString(reader("RECALL_ACTION_TYPE"))
                a.EndEdit()
                a.clearDirty()
                a.clearNew()
                actions.Add(a)
            End While
            reader.Close()
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ActionDBLayer Method: GetByRecallID " & ex.Message)
            Throw New Exception(ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
    End Sub
End Class
