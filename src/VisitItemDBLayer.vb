Imports FirebirdSql.Data.FirebirdClient
Imports GPC.Application.Common

''' <summary>
''' The items of visits (VISIT_ITEM rows, VI_VISIT_ID their visit): what a treatment-plan visit
''' bills. Template visits keep their items in the same table (VisitItemTemplateDBLayer reads them
''' back), and both kinds are written through Save here.
''' </summary>
Public Class VisitItemDBLayer
    Friend Const TABLE_NAME As String = "VISIT_ITEM"

    ''' <summary>
    ''' Appends the items of the visit to list. A pooled handler is taken only when the caller
    ''' passes none, and only that one is freed here.
    ''' </summary>
    Public Shared Sub FillByVisitID(ByVal id As Integer, ByVal list As IList, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False)
        Dim ip As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.Parameters.Clear()
            cmd.CommandText = "select * from " & TABLE_NAME & " where VI_VISIT_ID = @VI_VISIT_ID order by VI_ID"
            cmd.Parameters.Add(New FbParameter("@VI_VISIT_ID", id))
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            Do While reader.Read
                Dim item As New VisitItem
                SetData(item, reader)
                list.Add(item)
            Loop
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one item by its RowState: Added is inserted and takes the new VI_ID, Modified is
    ''' updated, Deleted is removed; the item is then accepted. Runs on the caller's handler.
    ''' </summary>
    Public Shared Sub Save(ByVal item As VisitItem, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)
        If item.RowState <> ObjectState.Added AndAlso item.RowState <> ObjectState.Modified AndAlso item.RowState <> ObjectState.Deleted Then
            Exit Sub
        End If
        Dim ip As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.Parameters.Clear()
            If item.RowState = ObjectState.Deleted Then
                cmd.CommandText = "delete from " & TABLE_NAME & " where VI_ID = @VI_ID"
                cmd.Parameters.Add(New FbParameter("@VI_ID", item.ID))
                hdlr.executeCmd(cmd)
            Else
                cmd.Parameters.Add(New FbParameter("@VI_VISIT_ID", item.VisitID))
                cmd.Parameters.Add(New FbParameter("@VI_ITEM_NUM", FBDBFunction.StringToDBParam(item.ItemNum, False)))
                cmd.Parameters.Add(New FbParameter("@VI_ITEM_DESC", FBDBFunction.StringToDBParam(item.ItemDesc, False)))
                cmd.Parameters.Add(New FbParameter("@VI_PRICE", item.Price))
                cmd.Parameters.Add(New FbParameter("@VI_GST", item.Gst))
                cmd.Parameters.Add(New FbParameter("@VI_TOTAL", item.Total))
                cmd.Parameters.Add(New FbParameter("@VI_DISCOUNT", item.Discount))
                cmd.Parameters.Add(New FbParameter("@VI_MEDICARE_REBATE", item.MedicareRebate))
                cmd.Parameters.Add(New FbParameter("@VI_PRIVATE_REBATE", item.PrivateRebate))
                cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
                cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
                cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
                If item.RowState = ObjectState.Added Then
                    cmd.CommandText = "insert into " & TABLE_NAME & " (VI_VISIT_ID,VI_ITEM_NUM,VI_ITEM_DESC,VI_PRICE,VI_GST,VI_TOTAL,VI_DISCOUNT,VI_MEDICARE_REBATE,VI_PRIVATE_REBATE,LASTUPDATEDBYCODE,CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP) " &
                        "values (@VI_VISIT_ID,@VI_ITEM_NUM,@VI_ITEM_DESC,@VI_PRICE,@VI_GST,@VI_TOTAL,@VI_DISCOUNT,@VI_MEDICARE_REBATE,@VI_PRIVATE_REBATE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP) returning VI_ID"
                    Dim reader As IDataReader = hdlr.executeQry(cmd)
                    If reader.Read Then
                        item.ID = CInt(reader.Item(0))
                    Else
                        reader.Close()
                        Throw New Exception("Insert ID Not retrieved")
                    End If
                    reader.Close()
                Else
                    cmd.CommandText = "update " & TABLE_NAME & " set VI_VISIT_ID = @VI_VISIT_ID, VI_ITEM_NUM = @VI_ITEM_NUM, VI_ITEM_DESC = @VI_ITEM_DESC, VI_PRICE = @VI_PRICE, VI_GST = @VI_GST, VI_TOTAL = @VI_TOTAL, VI_DISCOUNT = @VI_DISCOUNT, " &
                        "VI_MEDICARE_REBATE = @VI_MEDICARE_REBATE, VI_PRIVATE_REBATE = @VI_PRIVATE_REBATE, LASTUPDATEDBYCODE = @LASTUPDATEDBYCODE, CREATEDTIMESTAMP = @CREATEDTIMESTAMP, LASTUPDATEDTIMESTAMP = @LASTUPDATEDTIMESTAMP where VI_ID = @VI_ID"
                    cmd.Parameters.Add(New FbParameter("@VI_ID", item.ID))
                    hdlr.executeCmd(cmd)
                End If
            End If
            item.AcceptChanges()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies one row into item and accepts it.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As VisitItem, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = FBDBFunction.DBToInt(reader, "VI_ID")
        item.VisitID = FBDBFunction.DBToInt(reader, "VI_VISIT_ID")
        item.ItemNum = FBDBFunction.DBtoString(reader("VI_ITEM_NUM"))
        item.ItemDesc = FBDBFunction.DBtoString(reader("VI_ITEM_DESC"))
        item.Price = FBDBFunction.DBToDecimal(reader, "VI_PRICE")
        item.Gst = FBDBFunction.DBToDecimal(reader, "VI_GST")
        item.Total = FBDBFunction.DBToDecimal(reader, "VI_TOTAL")
        item.Discount = FBDBFunction.DBToDecimal(reader, "VI_DISCOUNT")
        item.MedicareRebate = FBDBFunction.DBToDecimal(reader, "VI_MEDICARE_REBATE")
        item.PrivateRebate = FBDBFunction.DBToDecimal(reader, "VI_PRIVATE_REBATE")
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP"))
        item.AcceptChanges()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Deletes the rows of the items taken out of the visit's list (its DeletedList), on the
    ''' caller's handler; each is dropped from DeletedList once its row is gone.
    ''' </summary>
    Public Shared Sub DeletedForVisit(ByVal v As Visit, ByVal hdlr As HWSCommon.IDBHandler)
        DeleteItems(v.VisitItemsList.DeletedList, hdlr)
    End Sub

    ''' <summary>
    ''' Deletes every item row of the visit, on the caller's handler.
    ''' </summary>
    Public Shared Sub DeletedForAllVisit(ByVal v As Visit, ByVal hdlr As HWSCommon.IDBHandler)
        DeleteAllOf(v.ID, hdlr)
    End Sub

    Friend Shared Sub DeleteItems(ByVal deleted As List(Of VisitItem), ByVal hdlr As HWSCommon.IDBHandler)
        While deleted.Count > 0
            Dim item As VisitItem = deleted(0)
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.Parameters.Clear()
            cmd.CommandText = "delete from " & TABLE_NAME & " where VI_ID = @VI_ID"
            cmd.Parameters.Add(New FbParameter("@VI_ID", item.ID))
            hdlr.executeCmd(cmd)
            deleted.Remove(item)
        End While
    End Sub

    Friend Shared Sub DeleteAllOf(ByVal visitId As Integer, ByVal hdlr As HWSCommon.IDBHandler)
        Dim cmd As FbCommand = hdlr.getCommand
        cmd.Parameters.Clear()
        cmd.CommandText = "delete from " & TABLE_NAME & " where VI_VISIT_ID = @VI_VISIT_ID"
        cmd.Parameters.Add(New FbParameter("@VI_VISIT_ID", visitId))
        hdlr.executeCmd(cmd)
    End Sub
End Class

''' <summary>
''' The items of template visits. VisitTemplateDBLayer saves them through VisitItemDBLayer.Save,
''' so they are VISIT_ITEM rows whose VI_VISIT_ID is the template visit's ID.
''' </summary>
Public Class VisitItemTemplateDBLayer

    Public Shared Sub FillByVisitID(ByVal id As Integer, ByVal list As IList, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False)
        VisitItemDBLayer.FillByVisitID(id, list, hdlr, GetSubItems)
    End Sub

    ''' <summary>
    ''' Deletes the rows of the items taken out of the template visit's list.
    ''' </summary>
    Public Shared Sub DeletedForVisit(ByVal v As VisitTemplate, ByVal hdlr As HWSCommon.IDBHandler)
        VisitItemDBLayer.DeleteItems(v.VisitItemsList.DeletedList, hdlr)
    End Sub

    ''' <summary>
    ''' Deletes every item row of the template visit.
    ''' </summary>
    Public Shared Sub DeletedForAllVisit(ByVal v As VisitTemplate, ByVal hdlr As HWSCommon.IDBHandler)
        VisitItemDBLayer.DeleteAllOf(v.ID, hdlr)
    End Sub
End Class
