' Loads DevResultFile records from the DEV_FILE table and writes them back through insert and
' update stored procedures. Reads go through getSingle or getCollection, which take a pooled
' handler, run the query, hand each row to populateObject and close the reader and return the
' handler in Finally. Save instead runs on a handler supplied by the caller, which keeps
' connection and transaction handling with the caller.
Imports HWSCommon

Public Class DevResultFileDBLayer
#Region "Constants"
    Private Const TABLE_NAME As String = "DEV_FILE"
    Private Const INS_PROC As String = "DEV_FILE_INSERT"
    Private Const UPD_PROC As String = "DEV_FILE_UPDATE"
    Private Const ID_FIELD As String = "DEV_FILE_ID"
#End Region

    ' populate the object from the datareader
    Private Shared Sub populateObject(ByVal item As DevResultFile, ByVal reader As IDataReader)
        ' Loading between BeginEdit and EndEdit keeps per-field PropertyChanged quiet; clearDirty
        ' and clearNew then undo the dirty mark set by the setters and the initial new flag, and
        ' EndEdit makes a later CancelEdit restore rather than remove the object.
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.DeviceID = DBFunction.DBToInt(reader, "DEV_ID", False)
        item.DevType = DBFunction.DBtoString(reader.Item("DEV_TYPE").ToString)
        item.DevFileName = DBFunction.DBtoString(reader.Item("DEV_FILE_FILENAME").ToString)
        item.DevFileNumber = DBFunction.DBtoString(reader.Item("DEV_FILE_NUMBER").ToString)
        item.DevOriginalFilename = DBFunction.DBtoString(reader.Item("DEV_FILE_ORIGINAL_NAME").ToString)
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As DevResultFile = Nothing) As DevResultFile
        Dim Hdlr As IDBHandler
        Dim Item As DevResultFile
        Dim r As IDataReader = Nothing
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            r = Hdlr.executeQry(str)
            ' Only the first row is used. With no row the result is Nothing, even when an existing
            ' object i was passed in; otherwise i is filled in place.
            If r.Read Then
                If i Is Nothing Then
                    Item = New DevResultFile
                Else
                    Item = i
                End If
                DevResultFileDBLayer.populateObject(Item, r)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader DevResultFile method getSingle:" & ex.Message)
            Throw ex
        Finally
            If r IsNot Nothing Then r.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(Hdlr)
        End Try
        Return Item
    End Function

    Private Shared Function getCollection(ByVal str As String) As DevResultFiles
        Dim hdlr As IDBHandler
        Dim colItems As New DevResultFiles
        Dim item As DevResultFile
        Dim r As IDataReader = Nothing
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            r = hdlr.executeQry(str)
            ' No rows yields an empty collection rather than Nothing.
            While r.Read
                item = New DevResultFile
                Call DevResultFileDBLayer.populateObject(item, r)
                colItems.Add(item)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader DevResultFile method getCollection:" & ex.Message)
            Throw ex
        Finally
            If r IsNot Nothing Then r.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return colItems
    End Function

    Public Shared Function GetByID(ByVal id As Integer) As DevResultFile
        Return DevResultFileDBLayer.getSingle("select * from DEV_FILE where DEV_FILE_ID = " & id)
    End Function

    Public Shared Function GetByECGID(ByVal id As Integer) As DevResultFile
        ' first 1 limits the result to a single row when several match the device ID and type.
        Return DevResultFileDBLayer.getSingle("select first 1 * from DEV_FILE where DEV_ID = " & id & " and DEV_TYPE = 'E'")
    End Function

    Public Shared Function GetBySpiroID(ByVal id As Integer) As DevResultFiles
        Return DevResultFileDBLayer.getCollection("select * from DEV_FILE where DEV_ID = " & id & " and DEV_TYPE = 'S'")
    End Function

    Public Shared Sub Save(ByVal item As DevResultFile, ByVal hdlr As IDBHandler)
        Dim bIsIns As Boolean = False
        Dim Qry As String
        ' Insert calls the procedure as a selectable query because it returns the new key; update
        ' uses execute procedure with the ID as first argument. Example: a stored item with ID 12
        ' gives execute procedure DEV_FILE_UPDATE(12, followed by the five converted values.
        If item.IsNew Then
            Qry = "select * from DEV_FILE_INSERT("
            bIsIns = True
        Else
            Qry = "execute procedure DEV_FILE_UPDATE("
            Qry &= item.ID & ","
        End If
        Qry &= DBFunction.IntToDB(item.DeviceID) & ","
        Qry &= DBFunction.StringToDB(item.DevType) & ","
        Qry &= DBFunction.StringToDB(item.DevFileName) & ","
        Qry &= DBFunction.StringToDB(item.DevFileNumber) & ","
        Qry &= DBFunction.StringToDB(item.DevOriginalFilename) & ","

        ' Every value is appended with a comma after it, so the trailing one is trimmed before the
        ' closing parenthesis.
        Qry = Qry.TrimEnd(New [Char]() {","c})
        Qry &= ")"

        Try
            ' An insert runs whatever IsDirty says; an update runs only for a dirty item. Either
            ' way the item ends clean and not new.
            If bIsIns Then
                Dim r As IDataReader = hdlr.executeQry(Qry)
                Try
                    ' Setting ID through its setter marks the item dirty again, which clearDirty
                    ' below undoes.
                    If r.Read Then item.ID = CType(r.Item(0), Integer)
                Finally
                    r.Close()
                End Try
            ElseIf item.IsDirty Then
                hdlr.executeCmd(Qry)
            End If
            item.clearDirty()
            item.clearNew()
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving DevResultFile method save:" & ex.Message)
            Throw ex
        End Try
    End Sub

End Class
