Imports System.Data
Imports HWSCommon.DBFunction
Imports HWSCommon.ErrorHandler

Public Class InstructionFavDBLayer

    ''' <summary>
    ''' Returns the current staff member's instruction favourites, one per matching row; the
    ''' collection is empty when none are saved.
    ''' </summary>
    Public Shared Function GetForStaffCode() As Favorites

        Dim hDb As HWSCommon.IDBHandler = Nothing 'database handler
        Dim data As IDataReader = Nothing 'table data
        Dim sql As String 'SQL string
        GetForStaffCode = New Favorites

        'note: this does is misuse the StaffCode class to store a staft code.
        'note: I could have used the Search class so the staff code becomes the ID,
        'note: but that is not very nice, for with the search class the Id is an integer
        'note: which means the code must be hidden in the description, exactly opposite
        'note the key should be staff code which is a string,
        'note: and i want just want to retrieve by key.

        sql = "select * from FAVORITES where  "
        ' The staff key comes from mv_staff, so it must hold the current staff member before this
        ' runs.
        sql = sql & " FAVORITE_SAVED_BY_CODE = " & _
                      StringToDB(mv_staff.Key, False, True, True)
        ' Type 'I' keeps the pathology instruction favourites, stored as 'T', out of this list.
        sql = sql & " AND FAVORITE_TYPE = 'I'"
        Try
            hDb = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            data = hDb.executeQry(sql)
            While data.Read
                ' AddNew puts the object in the collection first, then setFavorite fills it from
                ' the current row.
                FavoriteDBlayer.setFavorite(GetForStaffCode.AddNew(), data) 'add object to collection and record the addnew too
            End While
            data.Close()
            'close
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hDb, False)
        Catch ex As Exception
            ' The handler goes back to the pool on failure too, before the error is rethrown.
            If Not data Is Nothing Then data.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hDb, False)
            System.Diagnostics.Trace.WriteLineIf(TraceBS.Enabled, "Class InstructionFavDbLayer Method: GetForStaffCode" & vbNewLine & ex.Message)
            Throw ex
        End Try


    End Function

    Public Shared Sub Save(ByVal fav As Favorite)

        Call FavoriteDBlayer.save(fav)

    End Sub

    ''' <summary>
    ''' Same query as GetForStaffCode but for type 'T', the pathology instruction favourites.
    ''' </summary>
    Public Shared Function GetPathInstructionForStaffCode() As Favorites

        GetPathInstructionForStaffCode = New Favorites
        Dim hDb As HWSCommon.IDBHandler 'database handler
        Dim data As IDataReader = Nothing 'table data
        Dim sql As String 'SQL string

        'note: this does is misuse the StaffCode class to store a staft code.
        'note: I could have used the Search class so the staff code becomes the ID,
        'note: but that is not very nice, for with the search class the Id is an integer
        'note: which means the code must be hidden in the description, exactly opposite
        'note the key should be staff code which is a string,
        'note: and i want just want to retrieve by key.

        sql = "select * from FAVORITES where  "
        sql = sql & " FAVORITE_SAVED_BY_CODE = " & _
                      StringToDB(mv_staff.Key, False, True, True)
        sql = sql & " AND FAVORITE_TYPE = 'T'"
        Try
            hDb = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            data = hDb.executeQry(sql)
            While data.Read
                FavoriteDBlayer.setFavorite(GetPathInstructionForStaffCode.AddNew(), data) 'add object to collection and record the addnew too
            End While
            data.Close()
            'close
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hDb, False)
        Catch ex As Exception
            If Not data Is Nothing Then data.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(hDb, False)
            System.Diagnostics.Trace.WriteLineIf(TraceBS.Enabled, "Class InstructionFavDbLayer Method: GetForStaffCode" & vbNewLine & ex.Message)
            Throw ex
        End Try


    End Function


End Class
