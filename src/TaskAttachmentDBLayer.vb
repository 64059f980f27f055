' Loads task attachment rows into a collection and writes attachment changes back to the database,
' pairing each insert or delete with a file operation on the document store. GetByTaskID builds a
' query that GetData runs on a pooled handler, and Make turns each row into a TaskAttachment
' marked clean. The collection Save passes every item to the single-item Save on one shared
' handler and stops at the first failure. Only when every item succeeds does it drop the deleted
' items from the collection. When a caller supplies a handler, these methods neither roll it back
' nor release it; otherwise they take one from the pool and return it in Finally.
Imports System.ComponentModel
Imports HWSCommon

Public Class TaskAttachmentDBLayer

    Public Shared Function GetData(ByVal cmd As String) As TaskAttachments

        Dim dbHdlr As IDBHandler
        Dim cols As New TaskAttachments
        Dim theReader As IDataReader = Nothing
        Try
            dbHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()

            theReader = dbHdlr.executeQry(cmd)
            ' Make consumes the whole reader, which is closed in Finally whether or not conversion
            ' succeeded.
            cols = Make(theReader)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr, False)

            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: TaskAttachmentDBLayer Method: GetData(): " & ex.Message)
            ' The underlying message only reaches the trace; callers see this generic exception.
            Throw New Exception("Could not retrieve all ! (GetAll)")
        Finally
            If theReader IsNot Nothing Then theReader.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr, False)
        End Try
        Return cols
    End Function

    Public Shared Function GetByTaskID(ByVal taskid As Integer) As TaskAttachments
        Dim strCommand As String
        ' The id is formatted by DBFunction.IntToDB and concatenated straight into the query text.
        strCommand = "select * from Task_Attachment where taskid = " & DBFunction.IntToDB(taskid)
        Return (GetData(strCommand))
    End Function

    Public Shared Function Save(ByVal col As TaskAttachments, Optional ByVal hdlr As IDBHandler = Nothing) As Boolean

        Dim i As TaskAttachment

        Dim dbHdlr As IDBHandler = hdlr
        If dbHdlr Is Nothing Then
            dbHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
        End If
        Try
            ' The same handler goes to every item, so the single-item Save never rolls back or
            ' frees it; only this method does, and only when it took the handler from the pool
            ' itself.
            For Each i In col
                If Not Save(i, dbHdlr) Then
                    If hdlr Is Nothing Then dbHdlr.rollbackTransaction(False)
                    Return False
                End If
            Next i

            ' Only remove deleted members if no rollback 
            For idx As Integer = col.Count - 1 To 0 Step -1
                ' Walking backward keeps unvisited indexes stable: with three items where index 2
                ' is deleted, removing it leaves indexes 0 and 1 untouched.
                i = col(idx)
                If i.IsDeleted Then
                    col.Remove(i)
                End If
            Next

        Catch ex As Exception
            If hdlr Is Nothing Then dbHdlr.rollbackTransaction(False)

            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: TaskAttachmentDBLayer Method: Save Collection(): " & ex.Message)
            Throw New Exception("Could not save ! (Save)")
        Finally
            If hdlr Is Nothing Then DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr, False)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' saves the current TaskAttachment.
    ''' </summary>
    Public Shared Function Save(ByVal obj As TaskAttachment, Optional ByVal hdlr As IDBHandler = Nothing) As Boolean
        Dim dbHdlr As IDBHandler
        Dim theReader As IDataReader
        Dim strCmd As String
        Dim bSuccess As Boolean = False

        dbHdlr = hdlr
        If dbHdlr Is Nothing Then
            dbHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
        End If
        Try
            ' An item created and deleted before any save never reached the database, so there is
            ' nothing to do.
            If obj.IsNew() AndAlso obj.IsDeleted Then
                bSuccess = True
            ElseIf obj.IsNew() Then
                ' The file is stored before the row is inserted; if storing returns False,
                ' bSuccess stays False, which triggers the rollback below and a False result.
                If DocumentStoreManager.SaveFileToServer(obj, 9999) Then


                    strCmd = "select * from Task_Attachment_INS("
                    strCmd &= DBFunction.IntToDB(obj.Taskid) & ","
                    strCmd &= DBFunction.StringToDB(obj.Attachmentdisplayname, False, True, True) & ","
                    strCmd &= DBFunction.IntToDB(obj.Attachmenttype) & ","
                    strCmd &= DBFunction.IntToDB(obj.Attachmenttypeid) & ","
                    strCmd &= DBFunction.StringToDB(obj.FileName, False, True, True)
                    strCmd &= ")"
                    Try 'insert
                        theReader = dbHdlr.executeQry(strCmd)
                        If theReader.Read Then
                            ' The insert function returns the new row, whose first column becomes
                            ' the Id; if no row comes back, Id and IsDirty are left as they were,
                            ' yet the save still counts as successful.
                            obj.Id = DBFunction.DBToInt(theReader.Item(0).ToString, False)
                            obj.IsDirty = False
                            theReader.Close()
                        End If
                        bSuccess = True
                    Catch ex As Exception
                        ' A failed insert removes the file just stored, so the store keeps no file
                        ' without a row, then the error goes to the outer handler.
                        DocumentStoreManager.deleteDocument(obj.FileName)
                        Throw ex
                    End Try
                End If
            ElseIf obj.IsDirty Then
                If Not obj.IsDeleted Then
                    strCmd = "select * from Task_Attachment_UPD("
                    strCmd &= DBFunction.IntToDB(obj.Taskid) & ","
                    strCmd &= DBFunction.IntToDB(obj.Id) & ","
                    strCmd &= DBFunction.StringToDB(obj.Attachmentdisplayname, False, True, True) & ","
                    strCmd &= DBFunction.IntToDB(obj.Attachmenttype) & ","
                    strCmd &= DBFunction.IntToDB(obj.Attachmenttypeid) & ","
                    strCmd &= DBFunction.StringToDB(obj.FileName, False, True, True)
                    strCmd &= ")"
                Else
                    ' Here the Id is passed through StringToDB rather than IntToDB.
                    strCmd &= "DELETE FROM TASK_attachment WHERE TASK_attachment.ID = " & DBFunction.StringToDB(CStr(obj.Id), False, True, True)
                End If
                Try ' update
                    dbHdlr.executeCmd(strCmd)
                    obj.IsDirty = False
                    If theReader IsNot Nothing Then theReader.Close()
                    ' The stored file is removed only after the DELETE statement has run without
                    ' error.
                    If obj.IsDeleted Then
                        DocumentStoreManager.deleteDocument(obj.FileName)
                    End If
                    bSuccess = True
                Catch ex As Exception
                    Throw ex
                End Try

            Else
                ' An existing item with no changes needs no work and counts as saved.
                bSuccess = True
            End If

            ' Only a failed file store leaves bSuccess False at this point.
            If Not bSuccess Then
                If hdlr Is Nothing Then dbHdlr.rollbackTransaction(False)
            End If

        Catch ex As Exception
            If hdlr Is Nothing Then dbHdlr.rollbackTransaction(False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: TaskActionDBLayer Method: Save Object(): " & ex.Message)
            Throw New Exception("Could not save ! (Save)")
        Finally
            If hdlr Is Nothing Then DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHdlr, False)
        End Try

        Return bSuccess
    End Function


    Private Shared Function Make(ByVal r As IDataReader) As TaskAttachments

        Dim col As New TaskAttachments
        Dim obj As TaskAttachment
        ' A row whose conversion throws is skipped, so the collection can hold fewer items than
        ' the query returned.
        While r.Read
            Try
                obj = New TaskAttachment
                With obj
                    .BeginEdit()
                    .Taskid = DBFunction.DBToInt(r("taskid"), False)
                    .Id = DBFunction.DBToInt(r("id"), False)
                    .Attachmentdisplayname = DBFunction.DBtoString(r("attachment_displayname"))
                    .Attachmenttype = DBFunction.DBToInt(r("attachment_type"), False)
                    .Attachmenttypeid = DBFunction.DBToInt(r("attachment_type_id"), False)
                    .FileName = DBFunction.DBtoString(r("attachment_filename"))
                    .EndEdit()
                    ' IsDirty is cleared after EndEdit so a freshly loaded item is treated as
                    ' unchanged by Save until it is edited.
                    .IsDirty = False
                End With
                col.Add(obj)
            Catch ex As Exception
            End Try

        End While
        Return (col)

    End Function

End Class
