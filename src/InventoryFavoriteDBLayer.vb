' Loads the inventory items saved under one favourite id. It reads the matching
' INVENTORY_FAVORITES rows, fetches each full Inventory through InventoryDBLayer.getInventoryById
' and attaches the favourite row id and quantity.
Imports HWSCommon

Public Class InventoryFavoriteDBLayer


#Region " Retrieve Functions "

    Public Shared Function getSavedInvByFavId(ByVal id As Integer) As InventoryCollection

        Dim invColl As InventoryCollection = New InventoryCollection
        Dim strSQL As String

        strSQL = "select * from INVENTORY_FAVORITES where FAVORITE_ID =" & id

        Dim db As HWSCommon.IDBHandler

        Try
            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Using reader As IDataReader = db.executeQry(strSQL)

            Dim inv As Inventory

            While reader.Read()

                ' Each favourite row triggers its own lookup with its own pooled handler, so five
                ' favourites cost six queries.
                inv = InventoryDBLayer.getInventoryById(CInt(reader("INVENTORY_ID")))
                inv.favoriteID = HWSCommon.DBFunction.IntToDB(CInt(reader("IF_ID")))
                inv.QtyForFav = HWSCommon.DBFunction.IntToDB(CInt(reader("IF_QTY")))
                invColl.add(inv)
            End While
            End Using

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryFavoriteDBLayer Method: getSavedInvByFavId " & ex.Message)
            ' Any failure, including one already wrapped by getInventoryById, reaches the caller
            ' only as this generic message.
            Throw New Exception("Could not retrieve saved favorites!")

        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        End Try

        Return invColl

    End Function


#End Region

End Class
