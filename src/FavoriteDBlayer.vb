Option Strict Off

Imports System.Data
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads and writes favourites (FAVORITES): prescription instructions (type 'I'), pathology
''' instructions ('T'), pathology test sets ('P', their tests in PATHOLOGY_FAVORITES) and radiology
''' examination sets ('R', their examinations and sides in RADIOLOGY_FAVORITES). A favourite belongs
''' to the staff member who saved it (FAVORITE_SAVED_BY_CODE); shared ones are offered to everyone.
''' </summary>
Public Class FavoriteDBlayer

    ''' <summary>
    ''' The two values of FAVORITE_TYPE that have child rows. setFavorite loads children and save
    ''' rewrites them only for these types; a favourite of any other type is read and written
    ''' without touching a child table.
    ''' </summary>
    Public Const PATHOLOGY_TYPE As String = "P"
    Public Const RADIOLOGY_TYPE As String = "R"

#Region " Retrieve "

    ''' <summary>
    ''' The shared pathology test sets that are not deleted, by name, each with its tests.
    ''' </summary>
    Public Shared Function getAllSharedPathologyFavorites() As Favorites
        ' No staff code is passed, so only @TYPE is bound. A row whose FAVORITE_DELETED is null
        ' counts as not deleted.
        Return getFavorites("select * from FAVORITES where FAVORITE_TYPE = @TYPE and FAVORITE_SHARED = '1' and (FAVORITE_DELETED is null or FAVORITE_DELETED <> '1') order by FAVORITE_NAME", PATHOLOGY_TYPE, Nothing)
    End Function

    ''' <summary>
    ''' The current staff member's radiology examination sets that are not deleted, by name, each
    ''' with its examinations. mv_staff must hold the staff member.
    ''' </summary>
    Public Shared Function getRadiologyFavoritebyStaffCode() As Favorites
        ' The filter is on the saver's code alone, so shared radiology sets saved by others are
        ' not in this list.
        Return getFavorites("select * from FAVORITES where FAVORITE_TYPE = @TYPE and FAVORITE_SAVED_BY_CODE = @CODE and (FAVORITE_DELETED is null or FAVORITE_DELETED <> '1') order by FAVORITE_NAME", RADIOLOGY_TYPE, mv_staff.Key)
    End Function

    Private Shared Function getFavorites(ByVal sql As String, ByVal favType As String, ByVal staffCode As String) As Favorites
        Dim favs As New Favorites
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = hdlr.getCommand
            cmd.CommandText = sql
            cmd.Parameters.Add(New FbParameter("@TYPE", favType))
            ' Only Nothing skips @CODE; an empty string would still be bound and would match rows
            ' saved with an empty code.
            If Not staffCode Is Nothing Then
                cmd.Parameters.Add(New FbParameter("@CODE", staffCode))
            End If
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            While reader.Read
                ' setFavorite runs while this reader is open. For a P or R row it takes another
                ' handler from the pool for the child query, so two handlers are held at once.
                setFavorite(favs.AddNew(), reader)
            End While
            ' Reads release with False whether they succeed or fail, since they write nothing.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class FavoriteDBlayer Method: getFavorites " & ex.Message)
            ' The bare Throw passes the same exception on after it is traced.
            Throw
        End Try
        Return favs
    End Function

    ''' <summary>
    ''' Fills fav (a Favorite, typically just added to its list by AddNew) from the current FAVORITES
    ''' row, with the tests of a pathology set and the examinations of a radiology set. It ends clean
    ''' and not new, so saving it unchanged writes nothing.
    ''' </summary>
    Public Shared Sub setFavorite(ByVal fav As Object, ByVal reader As IDataReader)
        ' The cast throws InvalidCastException if fav is not a Favorite.
        Dim f As Favorite = CType(fav, Favorite)
        ' The clearNew and clearDirty calls come after every assignment, including the child
        ' lists. If they came earlier, save would still see the loaded object as changed and write
        ' it again.
        f.BeginEdit()
        f.ID = DBFunction.DBToInt(reader, "FAVORITE_ID")
        f.Name = DBFunction.DBtoString(reader("FAVORITE_NAME"))
        f.Type = DBFunction.DBtoString(reader("FAVORITE_TYPE"))
        f.Notes = DBFunction.DBtoString(reader("FAVORITE_NOTES"))
        f.SavedByCode = DBFunction.DBtoString(reader("FAVORITE_SAVED_BY_CODE"))
        ' These columns hold the '1' and '0' text that save writes for the two flags.
        f.isShared = DBFunction.DBToBool(reader("FAVORITE_SHARED"))
        f.Deleted = DBFunction.DBToBool(reader("FAVORITE_DELETED"))
        f.OtherSetting = DBFunction.DBtoString(reader("FAVORITE_OTHER_SETTING"))
        f.OtherNotes = DBFunction.DBtoString(reader("FAVORITE_OTHER_NOTES"))
        If f.Type = PATHOLOGY_TYPE Then
            f.myRequests = getRequests(f.ID)
        ElseIf f.Type = RADIOLOGY_TYPE Then
            f.RDRequests = getRDItems(f.ID)
        End If
        f.clearNew()
        f.clearDirty()
        f.EndEdit()
    End Sub

    ''' <summary>
    ''' Loads a pathology set's tests in PF_ID order. Name, code and code type come from the joined
    ''' master row, so they are the master's current values. A link row without a matching master
    ''' row is dropped by the inner join.
    ''' </summary>
    Private Shared Function getRequests(ByVal favID As Integer) As RequestsCollection
        Dim col As New RequestsCollection
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = hdlr.getCommand
            cmd.CommandText = "select PD_REQUEST_MASTER.* from PATHOLOGY_FAVORITES join PD_REQUEST_MASTER on PD_REQUEST_MASTER.PD_REQUEST_MASTER_ID = PATHOLOGY_FAVORITES.PD_REQUEST_MASTER_ID where PATHOLOGY_FAVORITES.FAVORITE_ID = @FAVORITE_ID order by PATHOLOGY_FAVORITES.PF_ID"
            cmd.Parameters.Add(New FbParameter("@FAVORITE_ID", favID))
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            While reader.Read
                Dim r As New Requests(CInt(reader("PD_REQUEST_MASTER_ID")))
                r.BeginEdit()
                r.Name = DBFunction.DBtoString(reader("PD_REQUEST_MASTER_NAME"))
                r.Code = DBFunction.DBtoString(reader("PD_REQUEST_MASTER_CODE"))
                r.CodeType = DBFunction.DBtoString(reader("PD_REQUEST_MASTER_CODE_TYPE"))
                ' Each loaded test is marked unchanged, so reading a set does not make its tests
                ' dirty.
                r.clearDirty()
                r.EndEdit()
                col.Add(r)
            End While
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Loads the radiology examinations with their sides in RF_ID order. Only the master ID, the
    ''' side and the master name are read.
    ''' </summary>
    Private Shared Function getRDItems(ByVal favID As Integer) As RDItems
        Dim col As New RDItems
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = hdlr.getCommand
            cmd.CommandText = "select RADIOLOGY_FAVORITES.RD_REQUEST_MASTER_ID, RADIOLOGY_FAVORITES.RF_SIDE, RD_REQUEST_MASTER.RD_REQUEST_MASTER_NAME from RADIOLOGY_FAVORITES join RD_REQUEST_MASTER on RD_REQUEST_MASTER.RD_REQUEST_MASTER_ID = RADIOLOGY_FAVORITES.RD_REQUEST_MASTER_ID where RADIOLOGY_FAVORITES.FAVORITE_ID = @FAVORITE_ID order by RADIOLOGY_FAVORITES.RF_ID"
            cmd.Parameters.Add(New FbParameter("@FAVORITE_ID", favID))
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            While reader.Read
                Dim item As New RDItem
                item.BeginEdit()
                item.ID = DBFunction.DBToInt(reader, "RD_REQUEST_MASTER_ID")
                item.Name = DBFunction.DBtoString(reader("RD_REQUEST_MASTER_NAME"))
                ' RF_SIDE holds the Side enum's integer as text, which save writes. For example, a
                ' Side of 2 is stored as "2" and read back here.
                item.Side = DBFunction.dbToSide(reader("RF_SIDE"))
                item.clearDirty()
                item.clearNew()
                item.EndEdit()
                col.Add(item)
            End While
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        End Try
        ' The flag is cleared after all items are added, so the collection, like each item, reads
        ' as unchanged.
        col.clearDirty()
        Return col
    End Function

#End Region

#Region " Save "

    ''' <summary>
    ''' A new favourite is inserted and takes its generated ID; an existing one is updated only when
    ''' dirty. The tests of a pathology set and the examinations of a radiology set are written
    ''' again in full with it. All on one handler, released with rollback on failure.
    ''' </summary>
    Public Shared Sub save(ByVal fav As Favorite)
        ' Both early exits return before any handler is taken.
        If fav Is Nothing Then Exit Sub
        ' A new favourite is inserted whatever its dirty flag; an existing one is updated only
        ' when dirty.
        If Not fav.isNew AndAlso Not fav.isDirty Then Exit Sub
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = hdlr.getCommand
            If fav.isNew Then
                ' Firebird's "returning FAVORITE_ID" gives the generated key back as a one-row
                ' result, which is why the insert later runs through executeQry and not
                ' executeCmd.
                cmd.CommandText = "insert into FAVORITES (FAVORITE_NAME, FAVORITE_TYPE, FAVORITE_NOTES, FAVORITE_SAVED_BY_CODE, FAVORITE_SHARED, FAVORITE_DELETED, FAVORITE_OTHER_SETTING, FAVORITE_OTHER_NOTES) " & _
                                  "values (@NAME, @TYPE, @NOTES, @CODE, @SHARED, @DELETED, @OTHER_SETTING, @OTHER_NOTES) returning FAVORITE_ID"
            Else
                cmd.CommandText = "update FAVORITES set FAVORITE_NAME = @NAME, FAVORITE_TYPE = @TYPE, FAVORITE_NOTES = @NOTES, FAVORITE_SAVED_BY_CODE = @CODE, FAVORITE_SHARED = @SHARED, " & _
                                  "FAVORITE_DELETED = @DELETED, FAVORITE_OTHER_SETTING = @OTHER_SETTING, FAVORITE_OTHER_NOTES = @OTHER_NOTES where FAVORITE_ID = @FAVORITE_ID"
                ' @FAVORITE_ID is bound only for the update, since the insert text does not use
                ' it.
                cmd.Parameters.Add(New FbParameter("@FAVORITE_ID", fav.ID))
            End If
            ' textParam sends Nothing as DBNull.Value, so the column is stored as null; an empty
            ' string stays an empty string.
            cmd.Parameters.Add(New FbParameter("@NAME", textParam(fav.Name)))
            cmd.Parameters.Add(New FbParameter("@TYPE", textParam(fav.Type)))
            cmd.Parameters.Add(New FbParameter("@NOTES", textParam(fav.Notes)))
            cmd.Parameters.Add(New FbParameter("@CODE", textParam(fav.SavedByCode)))
            ' The flags are stored as '1' or '0'. The retrieve filters FAVORITE_SHARED = '1' and
            ' FAVORITE_DELETED <> '1' test exactly these values.
            cmd.Parameters.Add(New FbParameter("@SHARED", If(fav.isShared, "1", "0")))
            ' Deleted = True writes '1'. The row stays in the table, but both retrieve queries
            ' skip it.
            cmd.Parameters.Add(New FbParameter("@DELETED", If(fav.Deleted, "1", "0")))
            cmd.Parameters.Add(New FbParameter("@OTHER_SETTING", textParam(fav.OtherSetting)))
            cmd.Parameters.Add(New FbParameter("@OTHER_NOTES", textParam(fav.OtherNotes)))
            If fav.isNew Then
                Dim reader As IDataReader = hdlr.executeQry(cmd)
                ' fav.ID must hold the new key before the child inserts below, which write it into
                ' each link row. If no row comes back, ID keeps its previous value.
                If reader.Read Then fav.ID = CInt(reader(0))
                reader.Close()
            Else
                hdlr.executeCmd(cmd)
            End If

            ' Children are written after the parent, so a new set already has its ID. Deleting and
            ' then reinserting replaces the whole set, so an item taken off the list no longer has
            ' a row. For a new favourite the delete finds nothing.
            If fav.Type = PATHOLOGY_TYPE Then
                deleteChildren(hdlr, "PATHOLOGY_FAVORITES", fav.ID)
                If Not fav.myRequests Is Nothing Then
                    For i As Integer = 0 To fav.myRequests.Count - 1
                        ' Each insert gets a fresh command, so parameters from the previous row do
                        ' not carry over.
                        cmd = hdlr.getCommand
                        cmd.CommandText = "insert into PATHOLOGY_FAVORITES (FAVORITE_ID, PD_REQUEST_MASTER_ID) values (@FAVORITE_ID, @MASTER_ID)"
                        cmd.Parameters.Add(New FbParameter("@FAVORITE_ID", fav.ID))
                        cmd.Parameters.Add(New FbParameter("@MASTER_ID", fav.myRequests(i).ID))
                        hdlr.executeCmd(cmd)
                    Next
                End If
            ElseIf fav.Type = RADIOLOGY_TYPE Then
                deleteChildren(hdlr, "RADIOLOGY_FAVORITES", fav.ID)
                If Not fav.RDRequests Is Nothing Then
                    For i As Integer = 0 To fav.RDRequests.Count - 1
                        cmd = hdlr.getCommand
                        cmd.CommandText = "insert into RADIOLOGY_FAVORITES (FAVORITE_ID, RD_REQUEST_MASTER_ID, RF_SIDE) values (@FAVORITE_ID, @MASTER_ID, @SIDE)"
                        cmd.Parameters.Add(New FbParameter("@FAVORITE_ID", fav.ID))
                        cmd.Parameters.Add(New FbParameter("@MASTER_ID", fav.RDRequests(i).ID))
                        ' The Side enum is written as its integer text, for example 1 becomes "1",
                        ' which dbToSide reads back.
                        cmd.Parameters.Add(New FbParameter("@SIDE", CInt(fav.RDRequests(i).Side).ToString))
                        hdlr.executeCmd(cmd)
                    Next
                End If
            End If
            ' The flags are cleared only after every write has succeeded. On failure the object
            ' stays new or dirty, so a later save writes it again.
            fav.clearNew()
            fav.clearDirty()
            ' False releases the handler without rollback and keeps the writes. The Catch passes
            ' True, so the parent and child writes, which share this one handler, are undone
            ' together.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class FavoriteDBlayer Method: save " & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Removes the stored lines of a set before they are written again.
    ''' </summary>
    Private Shared Sub deleteChildren(ByVal hdlr As IDBHandler, ByVal table As String, ByVal favID As Integer)
        ' The delete runs on the caller's handler, so it rolls back with the inserts that follow
        ' it.
        Dim cmd As IDbCommand = hdlr.getCommand
        cmd.CommandText = "delete from " & table & " where FAVORITE_ID = @FAVORITE_ID"
        cmd.Parameters.Add(New FbParameter("@FAVORITE_ID", favID))
        hdlr.executeCmd(cmd)
    End Sub

    Private Shared Function textParam(ByVal s As String) As Object
        If s Is Nothing Then Return DBNull.Value
        Return s
    End Function

#End Region

End Class
