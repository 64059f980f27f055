' Stores report queries in a Firebird database: a query's own row lives in saved_query, keyed by
' sq_qry_id, and each login it is shared with gets a row in shared_query with the same id. Every
' database method takes a handler from the DBPoolHandlerFactory pool, runs its statement, and
' hands the handler back with the flag False on success, or True in the catch block before
' rethrowing. Writes go through save, which picks insert or update from the query's type and its
' new and dirty state, then reconciles shares by comparing DbShares (filled by setQuerySharings)
' with UpdShares. Loaders fill Query objects and clear their new and dirty flags. Querys is the
' bindable list that holds them and reports their property changes.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

Public Class QueryDBLayer

    Const QUERY_INSERT_PROC_NAME As String = "saved_query_insert"
    Const QUERY_UPDATE_PROC_NAME As String = "saved_query_update"

    Const SHARED_QUERY_INSERT_PROC As String = "shared_query_insert"
    Const SHARED_QUERY_UPDATE_PROC As String = "shared_query_update"

    Const SHARED_QUERY_TABLE As String = "shared_query"
    Const QUERY_TABLE As String = "saved_query"

    ''' <summary>
    ''' Removes a query together with every share row that points at it. The shared_query rows go
    ''' first, and both statements run on the same pooled handler.
    ''' </summary>
    Public Shared Sub delete(ByVal qry As Query)
        Dim sqlString1, sqlString2 As String
        sqlString1 = "delete from " & SHARED_QUERY_TABLE & " where sq_qry_id = " & qry.QryID
        sqlString2 = "delete from " & QUERY_TABLE & " where sq_qry_id = " & qry.QryID

        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler()

            mydb.executeCmd(sqlString1)
            mydb.executeCmd(sqlString2)

            ' The handler is released only after both deletes succeed. If either one throws, the
            ' catch releases it with True and rethrows.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try

    End Sub

    Public Shared Sub save(ByVal qry As Query)
        Dim sharedQry As Query
        ' The shared flag is derived before saving, so it is true exactly when the pending share
        ' list is non-empty.
        qry.QryShared = qry.UpdShares.Count > 0
        ' The query's own row is written first. For a new query, insertQuery sets the id on qry
        ' before any clone below is made, and the share rows are keyed by that id.
        saveQry(qry)

        Dim i As Integer
        Dim qrySharing As QueryShares
        ' This is an index loop rather than For Each because RemoveAt shifts later items down, so
        ' i only advances when nothing was removed. Example: DbShares [A,B,C] and UpdShares [B,D].
        ' A is deleted and the list becomes [B,C] with i still 0. B is kept and i becomes 1. C is
        ' deleted, leaving [B].
        While i < qry.DbShares.Count
            If Not qry.UpdShares.Contains(qry.DbShares(i)) Then
                qrySharing = CType(qry.DbShares(i), QueryShares)
                deleteShared(qrySharing.LoginId, qry.QryID)
                qry.DbShares.RemoveAt(i)
            Else
                i = i + 1
            End If
        End While

        ' This adds shares that are pending but not yet stored. Continuing the example, B is
        ' skipped and D gets a new share row, so DbShares ends as [B,D], matching UpdShares.
        For Each qrySharing In qry.UpdShares
            If Not qry.DbShares.Contains(qrySharing) Then
                sharedQry = qry.clone
                ' Marking the clone new and Shared makes the recursive save route it to
                ' insertSharedQuery, not to the saved_query procedures.
                sharedQry.setNew()
                sharedQry.QueryType = Enumerations.QueryType.Shared
                sharedQry.setSharedLoginID(qrySharing.LoginId)
                sharedQry.ShouldDisplay = True
                QueryDBLayer.save(sharedQry)
                ' DbShares is updated only after the insert returns, so a failed insert leaves it
                ' out of the stored list.
                qry.DbShares.Add(qrySharing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the single share row for one login and one query id. Other logins' shares of the
    ''' same query are left alone.
    ''' </summary>
    Private Shared Sub deleteShared(ByVal loginId As Integer, ByVal qryId As Integer)
        Dim sqlString As String
        sqlString = "delete from " & SHARED_QUERY_TABLE & " where login_id = " & loginId _
                                    & " and sq_qry_id = " & qryId

        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler()

            mydb.executeCmd(sqlString)

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the write from QueryType and state. A Saved query is inserted if new, and updated
    ''' only when dirty. A Shared query is inserted if new and otherwise always updated. A query of
    ''' any other type, or Nothing, is not written.
    ''' </summary>
    Private Shared Sub saveQry(ByVal qry As Query)
        If qry Is Nothing Then
            Exit Sub
        End If
        If qry.QueryType = Enumerations.QueryType.Saved Then
            If qry.IsNew Then
                insertQuery(qry)
            Else
                If qry.IsDirty Then
                    ' HasDetails is set True only by setQueryDetails. A query loaded through
                    ' getOwnQueries or getAllQueries must therefore be passed to setQueryDetails
                    ' before an update, or this throws.
                    If Not qry.HasDetails Then
                        Throw (New Exception("This query do not have enough information to be updated"))
                    End If
                    updateQuery(qry)
                End If
            End If
        ElseIf (qry.QueryType = Enumerations.QueryType.Shared) Then
            If qry.IsNew Then
                insertSharedQuery(qry)
            Else
                updateSharedQuery(qry)
            End If
        End If
    End Sub

    Private Shared Sub insertQuery(ByVal qry As Query)
        Dim utf As New System.Text.ASCIIEncoding
        Dim params, sqlString As String
        Dim fbCmd As FbCommand
        ' The insert procedure is called with select so that it returns a result row, which
        ' carries the generated id in INSERT_ID.
        sqlString = "select * from " & QUERY_INSERT_PROC_NAME & "("
        ' The query text and layout go in as named binary parameters, while the scalar fields are
        ' formatted by DBFunction straight into the statement. The order here must match the
        ' procedure's argument list.
        params = "@QRY_TEXT"
        params = params & "," & DBFunction.StringToDB(qry.QryDescription, False, True, True)
        params = params & "," & DBFunction.StringToDB(qry.QryName, False, True, True)
        ' The stored date is the current clock time when the row is written, not a value taken
        ' from the query.
        params = params & "," & DBFunction.DateToDB(Now())
        params = params & "," & DBFunction.BoolToDB(CStr(qry.QryShared))
        params = params & "," & DBFunction.IntToDB(qry.QryJoins)
        params = params & "," & DBFunction.IntToDB(qry.QryRating)
        params = params & "," & DBFunction.IntToDB(qry.CreatedById)
        params = params & ",@QRY_LAYOUT)"


        Dim mydb As IDBHandler = Nothing
        Dim dr As IDataReader
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler

            fbCmd = CType(mydb.getCommand(), FbCommand)
            fbCmd.Parameters.Clear()

            fbCmd.CommandText = sqlString & params
            fbCmd.CommandType = CommandType.Text
            With fbCmd.Parameters.Add("@QRY_TEXT", FbDbType.Binary)
                .Value = utf.GetBytes(qry.QryText)
            End With

            ' A blank or whitespace-only layout is sent as Nothing rather than as an empty byte
            ' array.
            If Trim(qry.QryLayout) = "" Then
                fbCmd.Parameters.Add("@QRY_LAYOUT", FbDbType.Binary).Value = Nothing
            Else
                With fbCmd.Parameters.Add("@QRY_LAYOUT", FbDbType.Binary)
                    .Value = utf.GetBytes(qry.QryLayout)
                End With
            End If

            dr = mydb.executeQry(fbCmd)

            ' The id and the cleared flags are applied only if the procedure returns a row. With
            ' no row, the query stays new and would be inserted again on the next save.
            While dr.Read
                qry.setID(CInt(dr("INSERT_ID")))
                qry.clearNew()
                qry.clearDirty()
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try
    End Sub

    Private Shared Sub updateQuery(ByVal qry As Query)
        Dim utf As New System.Text.ASCIIEncoding
        Dim params, sqlString As String
        Dim fbCmd As FbCommand
        ' The update uses the same argument list as the insert, with the existing QryID as an
        ' extra first argument. The date argument is again the current time.
        sqlString = "execute procedure " & QUERY_UPDATE_PROC_NAME & "("
        sqlString = sqlString & qry.QryID
        params = ",@QRY_TEXT"
        params = params & "," & DBFunction.StringToDB(qry.QryDescription, False, True, True)
        params = params & "," & DBFunction.StringToDB(qry.QryName, False, True, True)
        params = params & "," & DBFunction.DateToDB(Now())
        params = params & "," & DBFunction.BoolToDB(CStr(qry.QryShared))
        params = params & "," & DBFunction.IntToDB(qry.QryJoins)
        params = params & "," & DBFunction.IntToDB(qry.QryRating)
        params = params & "," & DBFunction.IntToDB(qry.CreatedById)
        params = params & ",@QRY_LAYOUT)"

        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler

            fbCmd = CType(mydb.getCommand(), FbCommand)
            fbCmd.Parameters.Clear()

            fbCmd.CommandText = sqlString & params
            fbCmd.CommandType = CommandType.Text
            With fbCmd.Parameters.Add("@QRY_TEXT", FbDbType.Binary)
                .Value = utf.GetBytes(qry.QryText)
            End With
            If Trim(qry.QryLayout) = "" Then
                fbCmd.Parameters.Add("@QRY_LAYOUT", FbDbType.Binary).Value = Nothing
            Else
                With fbCmd.Parameters.Add("@QRY_LAYOUT", FbDbType.Binary)
                    .Value = utf.GetBytes(qry.QryLayout)
                End With
            End If

            ' This executes as a command with no result set. The new and dirty flags are cleared
            ' only once it returns without error.
            mydb.executeCmd(fbCmd)

            qry.clearNew()
            qry.clearDirty()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the share row for one login. ShareLoginID is set by setSharedLoginID, and QryID is
    ''' the id of the saved query being shared. All values are formatted into the statement text.
    ''' </summary>
    Private Shared Sub insertSharedQuery(ByVal qry As Query)
        Dim sqlString As String
        sqlString = "execute procedure " & SHARED_QUERY_INSERT_PROC & "("
        sqlString = sqlString & qry.ShareLoginID
        sqlString = sqlString & "," & qry.QryID
        sqlString = sqlString & "," & DBFunction.StringToDB(qry.CreatedByName, False, True, True)
        sqlString = sqlString & "," & DBFunction.StringToDB(qry.QryDescription, False, True, True)
        sqlString = sqlString & "," & DBFunction.StringToDB(qry.QryName, False, True, True)
        sqlString = sqlString & "," & DBFunction.BoolToDB(CStr(qry.ShouldDisplay))
        sqlString = sqlString & ")"

        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler
            mydb.executeCmd(sqlString)

            qry.clearNew()
            qry.clearDirty()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try
    End Sub

    Private Shared Sub updateSharedQuery(ByVal qry As Query)
        Dim sqlString As String
        ' Takes the same arguments in the same order as the insert. Which share row changes
        ' depends on the procedure, given ShareLoginID and QryID.
        sqlString = "execute procedure " & SHARED_QUERY_UPDATE_PROC & "("
        sqlString = sqlString & qry.ShareLoginID
        sqlString = sqlString & "," & qry.QryID
        sqlString = sqlString & "," & DBFunction.StringToDB(qry.CreatedByName, False, True, True)
        sqlString = sqlString & "," & DBFunction.StringToDB(qry.QryDescription, False, True, True)
        sqlString = sqlString & "," & DBFunction.StringToDB(qry.QryName, False, True, True)
        sqlString = sqlString & "," & DBFunction.BoolToDB(CStr(qry.ShouldDisplay))
        sqlString = sqlString & ")"

        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler
            mydb.executeCmd(sqlString)

            qry.clearNew()
            qry.clearDirty()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DbShares from the database so that save can compare it with UpdShares. The join
    ''' with login_detail supplies the staff code and returns only shares whose login has a
    ''' login_detail row.
    ''' </summary>
    Public Shared Sub setQuerySharings(ByVal vQry As Query)
        Dim sqlString As String
        sqlString = "select shared_query.login_id, login_staff_code from shared_query,login_detail where sq_qry_id = " & vQry.QryID _
                            & " and shared_query.login_id = login_detail.login_id "

        Dim mydb As IDBHandler = Nothing
        Dim dr As IDataReader
        Dim qrySharing As QueryShares
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler

            dr = mydb.executeQry(sqlString)
            ' The list is cleared only after the query has run, so a failed query leaves the
            ' previous contents in place.
            vQry.DbShares.Clear()
            While dr.Read()
                qrySharing = New QueryShares(CInt(dr("login_id")), dr("login_staff_code").ToString)
                vQry.DbShares.Add(qrySharing)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try
    End Sub

    'This set Query Details with property SQ_QRY_TEXT
    Public Shared Sub setQueryDetails(ByVal vQry As Query)
        Dim sqlString As String
        ' Loads the full row for a single query and marks it as having details. This is what lets
        ' saveQry update it later.
        sqlString = "select * from " & QUERY_TABLE & " where sq_qry_id = " & vQry.QryID

        Dim mydb As IDBHandler = Nothing
        Dim dr As IDataReader
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler

            dr = mydb.executeQry(sqlString)
            ' If no row matches the id, the query object is left unchanged, including its new and
            ' dirty flags.
            If dr.Read Then
                setOwnQryDetail(dr, vQry, True)
                vQry.clearDirty()
                vQry.clearNew()
            End If

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the share rows addressed to one login as Shared queries, without text or layout.
    ''' When vQrys is given, the rows are appended to it and that same instance is returned, so
    ''' callers can gather own and shared queries into one list.
    ''' </summary>
    Public Shared Function getSharedQueries(ByVal staffId As Integer, Optional ByVal vQrys As Querys = Nothing) As Querys
        Dim qrys As Querys
        If vQrys Is Nothing Then
            qrys = New Querys
        Else
            qrys = vQrys
        End If
        Dim sqlString As String = "select * from " & SHARED_QUERY_TABLE _
                                & " where login_id = " & staffId
        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As IDataReader
            dr = mydb.executeQry(sqlString)
            While dr.Read
                Dim sharedQuery As Query = New Query
                setSharedQryDetail(dr, sharedQuery)
                ' Flags are cleared after the fields are filled, because the property setters may
                ' have marked the object dirty.
                sharedQuery.clearDirty()
                sharedQuery.clearNew()
                qrys.Add(sharedQuery)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try

        Return qrys
    End Function

    ''' <summary>
    ''' Loads every saved_query row regardless of owner. It is the unfiltered form of getOwnQueries.
    ''' </summary>
    Public Shared Function getAllQueries() As Querys
        Dim qrys As New Querys
        Dim sqlString As String = "select * from saved_query"

        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As IDataReader
            dr = mydb.executeQry(sqlString)
            While dr.Read
                Dim query As New Query
                ' Passing False leaves HasDetails unset even though text and layout are read, so
                ' these objects cannot be updated until setQueryDetails runs.
                setOwnQryDetail(dr, query, False)
                query.QueryType = Enumerations.QueryType.Saved
                query.clearDirty()
                query.clearNew()
                qrys.Add(query)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try

        Return qrys
    End Function

    ''' <summary>
    ''' Loads the saved queries created by one login. Like getSharedQueries, it appends to vQrys
    ''' when one is supplied and returns that same list.
    ''' </summary>
    Public Shared Function getOwnQueries(ByVal staffId As Integer, Optional ByVal vQrys As Querys = Nothing) As Querys
        Dim qrys As Querys
        If vQrys Is Nothing Then
            qrys = New Querys
        Else
            qrys = vQrys
        End If
        Dim sqlString As String = "select * from saved_query" _
                                & " where login_id = " & staffId

        Dim mydb As IDBHandler = Nothing
        Try
            mydb = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As IDataReader
            dr = mydb.executeQry(sqlString)
            While dr.Read
                Dim query As New Query
                setOwnQryDetail(dr, query, False)
                query.QueryType = Enumerations.QueryType.Saved
                query.clearDirty()
                query.clearNew()
                qrys.Add(query)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mydb, True)
            Throw ex
        End Try

        Return qrys
    End Function

    ''' <summary>
    ''' Copies one saved_query row onto a Query. The detail argument is stored only as HasDetails,
    ''' and text and layout are read either way. QueryType is not set here, so callers set it
    ''' themselves.
    ''' </summary>
    Private Shared Sub setOwnQryDetail(ByVal reader As IDataReader, ByVal vQry As Query, ByVal detail As Boolean)
        vQry.HasDetails = detail
        vQry.setID(CInt(reader("sq_qry_id")))
        vQry.CreatedById = CInt(reader("login_id"))
        ' The creator's staff code is looked up with a separate LoginFactory call for each row
        ' read.
        vQry.CreatedByName = LoginFactory.getStaffCodebyLoginID(vQry.CreatedById)
        vQry.ShouldDisplay = True
        vQry.QryName = reader("sq_qry_name").ToString
        vQry.QryDescription = reader("sq_qry_description").ToString
        ' Joins and rating go through DBToInt with the reader and the column name, not through a
        ' direct cast like the id.
        vQry.QryJoins = HWSCommon.DBFunction.DBToInt(reader, "sq_qry_joins", False)
        vQry.QryRating = HWSCommon.DBFunction.DBToInt(reader, "sq_qry_rating", False)
        vQry.QryShared = DBFunction.DBToBool(reader("sq_qry_shared").ToString)
        vQry.QryText = reader("sq_qry_text").ToString
        vQry.QryLayout = reader("sq_qry_layout").ToString
    End Sub

    ''' <summary>
    ''' Builds a Shared query from a shared_query row. Only the id, login, creator name, display
    ''' flag, name and description are available, so HasDetails is False and the text is not loaded.
    ''' </summary>
    Private Shared Sub setSharedQryDetail(ByVal reader As IDataReader, ByVal vQry As Query)
        vQry.QueryType = Enumerations.QueryType.Shared
        vQry.HasDetails = False
        vQry.QryShared = True
        vQry.setID(CInt(reader("sq_qry_id")))
        vQry.setSharedLoginID(CInt(reader("login_id")))
        vQry.CreatedByName = reader("shq_qry_created_by").ToString
        ' The display column is read as a string and converted with CBool, so it must hold a value
        ' that CBool accepts.
        vQry.ShouldDisplay = CBool(reader("shq_qry_display").ToString)
        vQry.QryName = reader("shq_qry_name").ToString
        vQry.QryDescription = reader("shq_qry_description").ToString

    End Sub

End Class

''' <summary>
''' Bindable collection of Query objects. It hooks each item's PropertyChanged when it is inserted
''' and unhooks it when it is removed.
''' </summary>
Public Class Querys
    Inherits BindingListAdapter

    ''' <summary>
    ''' Creates an empty Query and adds it through Add, so it goes through the same insert hook and
    ''' gets its change handler.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim qry As New Query
        Add(qry)
        Return qry
    End Function

    Public Sub Add(ByVal item As Query)
        MyBase.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Query)
        MyBase.List.Remove(item)
    End Sub

    Public Function Contains(ByVal item As Query) As Boolean
        Return MyBase.List.Contains(item)
    End Function

    Public Function IndexOf(ByVal item As Query) As Integer
        Return MyBase.List.IndexOf(item)
    End Function

    Private Sub addHandlers(ByVal item As Query)
        AddHandler item.PropertyChanged, AddressOf PropertyChangedMethod
    End Sub

    Private Sub removeHandlers(ByVal item As Query)
        RemoveHandler item.PropertyChanged, AddressOf PropertyChangedMethod
    End Sub

    ''' <summary>
    ''' Runs after every insert into the underlying list, so each Query is subscribed no matter
    ''' which method added it.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        Dim item As Query
        item = CType(value, Query)
        addHandlers(item)
    End Sub

    ''' <summary>
    ''' Unsubscribes the removed item, so later changes to it no longer raise events on this list.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        Dim item As Query
        item = CType(value, Query)
        removeHandlers(item)
    End Sub

    ''' <summary>
    ''' Turns an item's property change into an ItemChanged list event at its current position. The
    ''' index comes from IndexOf on the sender, so it follows any earlier inserts or removals.
    ''' </summary>
    Private Sub PropertyChangedMethod(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

End Class
