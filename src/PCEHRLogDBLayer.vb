' Loads and stores PCEHR_LOG rows as PCEHRLog objects over pooled Firebird database handlers. The
' lookups build SQL text and pass it to GetSingle or GetCollection, which run it and map rows
' through SetData. Save writes one object through the PCEHR_LOG_INS or PCEHR_LOG_UPD stored
' procedure, chosen by its RowState. Each database method takes an optional handler from the
' caller and otherwise borrows one from the pool. It frees the handler with False after success,
' and with True after an exception, which it then rethrows.
Imports GPC.Application.Common

Public Class PCEHRLogDBLayer

    Private Const TABLE_NAME As String = "PCEHR_LOG"

    ''' <summary>
    ''' Maps only the first row and returns Nothing when the result is empty. hasPatientName may be
    ''' True only when the query selects PATIENT_LNAME and PATIENT_FNAME, because SetData reads
    ''' those columns by name.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal hasPatientName As Boolean = False) As PCEHRLog
        Dim hdlrFactory As HWSCommon.IDBHandler = Nothing
        Dim item As PCEHRLog = Nothing

        ' hdlrFactory is assigned only when the handler is borrowed here, so a handler passed in
        ' by the caller is never the one handed to freeDBHandler.
        If hdlr Is Nothing Then
            hdlrFactory = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = hdlrFactory
        End If

        Try
            Dim r As IDataReader = hdlr.executeQry(sql)
            If r.Read Then
                item = New PCEHRLog
                SetData(item, r, hasPatientName)
            End If
            r.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlrFactory, False)
        Catch e As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlrFactory, True)
            Throw
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Uses the same borrow-and-release pattern as GetSingle but maps every row. An empty result
    ''' gives an empty ArrayList rather than Nothing.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal hasPatientName As Boolean = False) As ArrayList
        Dim hdlrFactory As HWSCommon.IDBHandler = Nothing
        Dim collection As New ArrayList
        Dim item As PCEHRLog = Nothing

        If hdlr Is Nothing Then
            hdlrFactory = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = hdlrFactory
        End If

        Try
            Dim r As IDataReader = hdlr.executeQry(sql)
            Do While r.Read
                item = New PCEHRLog
                SetData(item, r, hasPatientName)
                collection.Add(item)
            Loop
            r.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlrFactory, False)
        Catch e As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlrFactory, True)
            Throw
        End Try
        Return collection
    End Function

    ''' <summary>
    ''' Returns Nothing when no row has this ID. This query has no patient columns, so it leaves
    ''' hasPatientName at False.
    ''' </summary>
    Public Shared Function GetByID(ByVal ID As Integer) As PCEHRLog

        Dim sql As String = "select * from " & TABLE_NAME & " where PCEHR_LOG_ID = " & ID
        Return GetSingle(sql)

    End Function

    ''' <summary>
    ''' Only NewState and Updated objects are written. Fetched and Deleted objects return before any
    ''' handler is borrowed.
    ''' </summary>
    Public Shared Sub Save(ByVal item As PCEHRLog, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)
        If item.RowState = ObjectState.Fetched OrElse item.RowState = ObjectState.Deleted Then
            Return
        End If

        Dim hdlrFactory As HWSCommon.IDBHandler = Nothing
        Dim cmd As IDbCommand

        If hdlr Is Nothing Then
            hdlrFactory = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr = hdlrFactory
        End If

        Try
            cmd = hdlr.getCommand
            Dim sql As String

            If item.RowState = ObjectState.NewState Then
                ' The insert is a selectable procedure read with select so that it returns the
                ' generated key as a row, while the update runs with execute procedure and returns
                ' no rows.
                sql = "select * from PCEHR_LOG_INS (@PCEHR_LOG_DATE,@PCEHR_LOG_TIME,@PCEHR_LOG_STAFF_CODE,@PCEHR_LOG_TYPE,@PCEHR_PATIENT_ID,@PCEHR_LOG_TEXT)"
            Else
                sql = "execute procedure PCEHR_LOG_UPD (@PCEHR_LOG_ID,@PCEHR_LOG_DATE,@PCEHR_LOG_TIME,@PCEHR_LOG_STAFF_CODE,@PCEHR_LOG_TYPE,@PCEHR_PATIENT_ID,@PCEHR_LOG_TEXT)"
            End If

            ' All seven parameters are added for both statements, even though the insert text
            ' never uses @PCEHR_LOG_ID.
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCEHR_LOG_ID", FBDBFunction.IntNullToDBParam(item.LogID)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCEHR_LOG_DATE", FBDBFunction.DateNullToDBParam(item.LogDate)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCEHR_LOG_TIME", FBDBFunction.TimeNullToDBParam(item.LogTime)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCEHR_LOG_STAFF_CODE", FBDBFunction.StringToDBParam(item.LogStaffCode, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCEHR_LOG_TYPE", FBDBFunction.IntNullToDBParam(item.LogType)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCEHR_PATIENT_ID", FBDBFunction.IntNullToDBParam(item.PatientID)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCEHR_LOG_TEXT", FBDBFunction.StringToDBParam(item.LogText, True)))
            cmd.CommandText = sql
            If item.RowState = ObjectState.NewState Then
                ' The first column of the insert's row is the new key, and it is stored in LogID
                ' before AcceptChanges. If no row comes back, the code throws, and the Catch below
                ' frees the handler with True.
                Dim r As IDataReader = hdlr.executeQry(cmd)
                If r.Read Then
                    item.LogID = CInt(r.Item(0))
                    item.AcceptChanges()
                    r.Close()
                Else
                    r.Close()
                    Throw New Exception("Insert ID Not retrieved")
                End If
            ElseIf item.RowState = ObjectState.Updated Then
                hdlr.executeCmd(cmd)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlrFactory, False)
        Catch e As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlrFactory, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Copies one reader row into item by column name. With hasPatientName, the display name is the
    ''' last name in capitals, a space, then the first name in title case for the current culture,
    ''' so "ab" and "CD" give "AB Cd". The first name is lowercased first because ToTitleCase leaves
    ''' fully upper-case words unchanged.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As PCEHRLog, ByVal reader As IDataReader, ByVal hasPatientName As Boolean)

        item.LogID = FBDBFunction.DBToNullInt(reader, "PCEHR_LOG_ID")
        item.LogDate = FBDBFunction.DBToNullDate(reader.Item("PCEHR_LOG_DATE"))
        item.LogTime = FBDBFunction.DBToNullTime(reader.Item("PCEHR_LOG_TIME"))
        item.LogStaffCode = FBDBFunction.DBtoString(reader.Item("PCEHR_LOG_STAFF_CODE"))
        item.LogType = FBDBFunction.DBToInt(reader, "PCEHR_LOG_TYPE")
        item.PatientID = FBDBFunction.DBToNullInt(reader, "PATIENT_ID")
        item.LogText = FBDBFunction.DBtoString(reader.Item("PCEHR_LOG_TEXT"))
        If hasPatientName Then
            item.PatientName = FBDBFunction.DBtoString(reader.Item("PATIENT_LNAME")).ToUpper & " " & Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(FBDBFunction.DBtoString(reader.Item("PATIENT_FNAME")).ToLower)
        End If
        ' Runs after every field, including PatientName, has been assigned.
        item.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Returns rows whose log date falls between start and endDT, with both ends included. Only the
    ''' date part is compared, because the format drops the time. The left join keeps log rows that
    ''' have no matching patient. Escaping the slashes makes each separator a literal '/' rather
    ''' than the culture's date separator.
    ''' </summary>
    Public Shared Function GetByDate(ByVal start As Date, ByVal endDT As Date) As ArrayList
        Dim sql As String = "select PCEHR_LOG.*, PATIENT.PATIENT_LNAME, PATIENT.PATIENT_FNAME from " & _
                            "PCEHR_LOG left join PATIENT on PCEHR_LOG.PATIENT_ID = PATIENT.PATIENT_ID where PCEHR_LOG.PCEHR_LOG_DATE >= '" & _
                                start.ToString("yyyy\/MM\/dd") & "' and PCEHR_LOG.PCEHR_LOG_DATE <= '" & _
                                endDT.ToString("yyyy\/MM\/dd") & "'"
        ' Passes True because this query selects the two patient name columns that SetData reads.
        Return GetCollection(sql, , True)
    End Function

End Class
