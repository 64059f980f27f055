' Reads, deletes and writes autofill entries in a Firebird database through pooled handlers, and
' turns the rows it reads into an AutoFills collection. Each public method takes a handler from
' the pool and frees it in a Finally block, so the handler goes back whether the call succeeds or
' throws. Failures are traced when tracing is enabled and then rethrown. Save reads IsNew and
' SetDirty on the entry to choose between insert, update or doing nothing, and it clears the dirty
' flag once the write is accepted.
Imports HWSCommon
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient

Public Class AutoFillDBLayer

    Public Shared Function GetAll() As AutoFills
        Dim sSQl As String
        Dim r As IDataReader
        Dim h As IDBHandler
        sSQl = "select * from AUTOFILL"
        ' Admins get every row, while others get only shared rows and rows they own. Both values
        ' pass through the DB conversion helpers before being formatted into the SQL text.
        If Not IsAdmin Then
            sSQl &= " where ISSHARE = {0} or OWNER_STAFF_ID = {1}"
            sSQl = String.Format(sSQl, DBFunction.BoolToDB(True), DBFunction.IntToDB(CurrStaff.ID))
        End If
        Try
            h = DBPoolHandlerFactory.GetInstance.getNewHandler
            r = h.executeQry(sSQl)
            Return Make(r)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AutofillDBLayer Method: GetAll " & ex.Message)
            ' The underlying exception text reaches only the trace, and callers see this fixed
            ' message.
            Throw New Exception("Could not retrieve AutoFill Entries. (GetAll)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row by ID only and does not touch any in-memory collection, so callers must
    ''' remove the entry there themselves. Returns True or throws.
    ''' </summary>
    Public Shared Function Delete(ByVal obj As AutoFill) As Boolean
        Dim sSQL As String

        sSQL = "delete from AUTOFILL "
        sSQL = sSQL & " where ID = {0}"
        sSQL = String.Format(sSQL, DBFunction.IntToDB(obj.ID))
        Dim h As IDBHandler
        Try
            h = DBPoolHandlerFactory.GetInstance.getNewHandler()
            h.executeCmd(sSQL)
            Return True
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AutoFillDBLayer Method: Delete " & ex.Message)
            Throw New Exception("Could not delete autofill entry.")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
    End Function

    ''' <summary>
    ''' Returns True on success, including when a stored entry is not dirty, in which case no
    ''' command runs. A new entry returns from inside the insert path, so the update block runs only
    ''' for entries that are already stored.
    ''' </summary>
    Public Shared Function Save(ByVal obj As AutoFill) As Boolean
        Dim h As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
        Dim cmd As IDbCommand = h.getCommand

        Try
            If obj.IsNew Then
                Dim sSQL As String
                ' The insert procedure is selected as a rowset so that its first returned column
                ' carries the new ID. Owner ID and share flag are formatted into the text. The
                ' other four values go as named parameters: strings become DBNull when Nothing,
                ' and content is sent as binary blobs.
                sSQL = "select * from AUTOFILL_INS("
                sSQL &= "@SHORTCUT,"
                sSQL &= "@TEXT,"
                sSQL &= "@FORMAT,"
                sSQL &= DBFunction.IntToDB(obj.OwnerID) & ","
                sSQL &= "@OWNERCODE,"
                sSQL &= DBFunction.BoolToDB(obj.IsShare)
                sSQL &= ")"

                Dim p As FbParameter
                p = New FbParameter
                p.ParameterName = "@SHORTCUT"
                p.DbType = DbType.String
                p.Value = If(obj.Shortcut Is Nothing, DBNull.Value, CObj(obj.Shortcut))
                cmd.Parameters.Add(p)

                p = New FbParameter
                p.ParameterName = "@TEXT"
                p.DbType = DbType.Binary
                p.Value = DBFunction.BlobToDB(obj.ContentText)
                cmd.Parameters.Add(p)

                p = New FbParameter
                p.ParameterName = "@FORMAT"
                p.DbType = DbType.Binary
                p.Value = DBFunction.BlobToDB(obj.ContentFormat)
                cmd.Parameters.Add(p)

                p = New FbParameter
                p.ParameterName = "@OWNERCODE"
                p.DbType = DbType.String
                p.Value = If(obj.OwnerCode Is Nothing, DBNull.Value, CObj(obj.OwnerCode))
                cmd.Parameters.Add(p)

                cmd.CommandText = sSQL
                cmd.CommandType = CommandType.Text

                Dim r As IDataReader
                Try
                    r = h.executeQry(cmd)
                    If r.Read Then
                        ' Assigning ID marks the entry dirty, so the flag is cleared right after.
                        ' If no row comes back, ID stays unset and the method still returns True.
                        Dim id As Integer = DBFunction.DBToInt(r(0), False)
                        obj.ID = id
                        obj.SetDirty = False
                        r.Close()
                    End If
                    Return True
                Catch ex As Exception
                    ' Any error whose text mentions AUTOFILL_SHORTCUT is reported as a duplicate,
                    ' e.g. "Shortcut: ABC already exists."; other errors are traced and rethrown.
                    If InStr(ex.Message, "AUTOFILL_SHORTCUT", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AutoFillDBLayer Method: save " & ex.Message)
                        Dim msg As String = String.Format("Shortcut: {0} already exists.", obj.Shortcut)
                        Throw New Exception(msg)
                    End If
                    Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AutoFillDBLayer Method: save " & ex.Message)
                    Throw ex
                End Try
            End If
            ' Only entries with unsaved changes are written. The stored ID is placed inline as the
            ' procedure's first argument, followed by the same parameter set as the insert.
            If obj.SetDirty Then
                Dim sSQL As String
                sSQL = "execute procedure AUTOFILL_UPD("
                sSQL &= DBFunction.IntToDB(obj.ID) & ","
                sSQL &= "@SHORTCUT,"
                sSQL &= "@TEXT,"
                sSQL &= "@FORMAT,"
                sSQL &= DBFunction.IntToDB(obj.OwnerID) & ","
                sSQL &= "@OWNERCODE,"
                sSQL &= DBFunction.BoolToDB(obj.IsShare)
                sSQL &= ")"

                Dim p As FbParameter
                p = New FbParameter
                p.ParameterName = "@SHORTCUT"
                p.DbType = DbType.String
                p.Value = If(obj.Shortcut Is Nothing, DBNull.Value, CObj(obj.Shortcut))
                cmd.Parameters.Add(p)

                p = New FbParameter
                p.ParameterName = "@TEXT"
                p.DbType = DbType.Binary
                p.Value = DBFunction.BlobToDB(obj.ContentText)
                cmd.Parameters.Add(p)

                p = New FbParameter
                p.ParameterName = "@FORMAT"
                p.DbType = DbType.Binary
                p.Value = DBFunction.BlobToDB(obj.ContentFormat)
                cmd.Parameters.Add(p)

                p = New FbParameter
                p.ParameterName = "@OWNERCODE"
                p.DbType = DbType.String
                p.Value = If(obj.OwnerCode Is Nothing, DBNull.Value, CObj(obj.OwnerCode))
                cmd.Parameters.Add(p)

                cmd.CommandText = sSQL
                cmd.CommandType = CommandType.Text

                Try
                    h.executeCmd(cmd)
                    obj.SetDirty = False
                Catch ex As Exception
                    If InStr(ex.Message, "AUTOFILL_SHORTCUT", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AutoFillDBLayer Method: save " & ex.Message)
                        Dim msg As String = String.Format("Shortcut: {0} already exists.", obj.Shortcut)
                        Throw New Exception(msg)
                    End If
                    Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AutoFillDBLayer Method: save " & ex.Message)
                    Throw ex
                End Try
            End If
        Catch ex As Exception
            ' A failure from either path rolls back before it is rethrown, and Finally still frees
            ' the handler.
            h.rollbackTransaction(False)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(h, False)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds one entry per row. Each setter marks the entry dirty, so the flag is reset last.
    ''' Setting Shortcut raises ShortcutChanged, but no handler exists until Rv.Add subscribes one.
    ''' A row that fails to convert, or whose uppercased shortcut is already a key, throws and is
    ''' skipped silently.
    ''' </summary>
    Private Shared Function Make(ByVal r As IDataReader) As AutoFills
        Dim Rv As AutoFills
        Rv = New AutoFills
        Do While r.Read
            Try
                Dim c As New AutoFill
                With c
                    .ID = DBFunction.DBToInt(r("ID"), False)
                    .ContentText = DBFunction.DBToBlobString(r("CONTENT_TEXT"))
                    .ContentFormat = DBFunction.DBToBlobString(r("CONTENT_FORMATTED"))
                    .IsShare = DBFunction.DBToBool(r("ISSHARE"))
                    .OwnerCode = DBFunction.DBtoString(r("OWNER_STAFFCODE"))
                    .OwnerID = DBFunction.DBToInt(r("OWNER_STAFF_ID"), False)
                    .Shortcut = DBFunction.DBtoString(r("SHORTCUT"))
                    .SetDirty = False
                End With
                Rv.Add(c)
            Catch ex As Exception
            End Try
        Loop
        Return Rv
    End Function

End Class
