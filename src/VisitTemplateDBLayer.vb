' Reads and writes visit template rows in VISIT_TEMPLATE through an IDBHandler, and carries work
' down to the item templates under each visit. Loaders build SQL text, run it through GetSingle,
' GetCollection or GetCollectionRecur, and map each row with SetData; the Recur loader also fills
' each template's item list. Save and SaveRecur call the VISIT_TEMPLATE_INS or VISIT_TEMPLATE_UPD
' procedure, chosen by RowState, then copy the generated ID and timestamps back and accept
' changes. Most public methods take an optional handler: when one is supplied it is reused,
' including for nested item-layer calls in the save and delete paths; when it is omitted, a pooled
' handler is taken and released here.
Option Strict Off
Option Explicit On 

Imports System
Imports System.Data
Imports HWSCommon

Public Class VisitTemplateDBLayer


    Private Const TABLE_NAME As String = "VISIT_TEMPLATE"

    ''' <summary>
    ''' Maps only the first row and returns Nothing when the query yields none. localHandler is set
    ''' only when this method took a handler from the pool, and that variable is what goes to
    ''' freeDBHandler: False after success, and True in the Catch before the exception is rethrown.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As VisitTemplate
        Dim localHandler As IDBHandler = Nothing
        Dim t As VisitTemplate = Nothing

        If hdlr Is Nothing Then
            localHandler = DBPoolHandlerFactory.getInstance().getNewHandler()
            hdlr = localHandler
        End If

        Try
            Dim ds As IDataReader = hdlr.executeQry(sql)

            If ds.Read Then
                t = New VisitTemplate()
                SetData(t, ds)
            End If

            ' The reader is closed before the handler is handed back to the pool.
            ds.Close()

            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, False)

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, True)
            ' A bare Throw keeps the original stack trace for the caller.
            Throw

        End Try

        Return t
    End Function

    ''' <summary>
    ''' Uses the same handler pattern as GetSingle but maps every row. An empty result gives an
    ''' empty HList, not Nothing.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As GPC.Application.Common.HList(Of VisitTemplate)
        Dim localHandler As IDBHandler = Nothing
        Dim list As GPC.Application.Common.HList(Of VisitTemplate) = New GPC.Application.Common.HList(Of VisitTemplate)
        Dim t As VisitTemplate = Nothing

        If hdlr Is Nothing Then
            localHandler = DBPoolHandlerFactory.getInstance.getNewHandler()
            hdlr = localHandler
        End If

        Try
            Dim ds As IDataReader = hdlr.executeQry(sql)

            While ds.Read
                t = New VisitTemplate()
                SetData(t, ds)
                list.Add(t)

            End While

            ds.Close()

            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, False)

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, True)
            Throw

        End Try

        Return list
    End Function


    ''' <summary>
    ''' Like GetCollection, but it appends to vlist when one is given, so a caller can fill its own
    ''' list, and it also loads each template's item templates.
    ''' </summary>
    Private Shared Function GetCollectionRecur(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal vlist As GPC.Application.Common.HList(Of VisitTemplate) = Nothing) As GPC.Application.Common.HList(Of VisitTemplate)
        Dim localHandler As IDBHandler = Nothing
        Dim list As GPC.Application.Common.HList(Of VisitTemplate) = New GPC.Application.Common.HList(Of VisitTemplate)
        Dim t As VisitTemplate = Nothing
        If Not vlist Is Nothing Then
            list = vlist
        End If

        If hdlr Is Nothing Then
            localHandler = DBPoolHandlerFactory.getInstance.getNewHandler()
            hdlr = localHandler
        End If

        Try
            Dim ds As IDataReader = hdlr.executeQry(sql)

            While ds.Read
                t = New VisitTemplate()
                SetData(t, ds)
                ' Items are loaded by the ID just read from the row, so SetData must run before
                ' this call.
                VisitItemTemplateDBLayer.FillByVisitID(t.ID, t.VisitItems, Nothing, False)
                ' Cleared after the fill so that loading the items does not leave the template
                ' flagged as having item changes.
                t.VisitItemsDirty = False
                list.Add(t)
            End While

            ds.Close()

            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, False)

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, True)
            Throw

        End Try

        Return list
    End Function

    ''' <summary>
    ''' For ID 42 this runs select * from VISIT_TEMPLATE where VST_ID = 42, and returns Nothing if
    ''' no row matches.
    ''' </summary>
    Public Shared Function GetByID(ByVal ID As Integer) As VisitTemplate
        Dim sql As String = "select * from VISIT_TEMPLATE where VST_ID = " & ID
        Return GetSingle(sql, Nothing)
    End Function

    ''' <summary>
    ''' Writes one template without touching its items. Clean and Deleted templates return without
    ''' any database work, so only Added and Modified templates reach a procedure call.
    ''' </summary>
    Public Shared Sub Save(ByVal item As VisitTemplate, Optional ByVal hdlr As IDBHandler = Nothing)
        Dim localHandler As IDBHandler = Nothing

        If item.RowState <> GPC.Application.Common.ObjectState.Clean Then
            ' Deleted templates are left to Delete or DeletedForTreatment.
            If item.RowState = GPC.Application.Common.ObjectState.Deleted Then
                Exit Sub
            ElseIf item.RowState = GPC.Application.Common.ObjectState.Modified _
                OrElse item.RowState = GPC.Application.Common.ObjectState.Added Then

                If hdlr Is Nothing Then
                    localHandler = DBPoolHandlerFactory.getInstance().getNewHandler()
                    hdlr = localHandler
                End If

                Try

                    Dim cmd As IDbCommand = hdlr.getCommand()
                    Dim query As String

                    ' The insert procedure takes no ID, while the update procedure takes VS_ID
                    ' first to select the row it changes.
                    If item.RowState = GPC.Application.Common.ObjectState.Added Then
                        query = "select * from VISIT_TEMPLATE_INS (@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@VS_VISIT_DUE_TYPE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
                    Else
                        query = "select * from VISIT_TEMPLATE_UPD (@VS_ID,@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@VS_VISIT_DUE_TYPE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
                    End If


                    ' All nine parameters are added in both cases, including @VS_ID, which only
                    ' the update text names.
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_TREATMENT_ID", FBDBFunction.IntNullToDBParam(item.TreatmentID)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_NO", FBDBFunction.IntNullToDBParam(item.VisitNo)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_COMMENT", FBDBFunction.StringToDBParam(item.VisitComment, True)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_DUE", FBDBFunction.IntNullToDBParam(item.VisitDue)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_DUE_TYPE", FBDBFunction.IntNullToDBParam(item.VisitDueType)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))

                    cmd.CommandText = query

                    ' Both procedures are selected from and return a row. On insert, the row
                    ' carries the new ID in column 0 and a LastUpdated value; on update, only
                    ' LastUpdated is read.
                    If item.RowState = GPC.Application.Common.ObjectState.Added Then
                        Dim drnew As IDataReader = hdlr.executeQry(cmd)
                        If drnew.Read Then
                            item.ID = CInt(drnew(0))
                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(drnew("LastUpdated"))
                            ' Both timestamps of a newly inserted template start equal, taken from
                            ' the single value the procedure returned.
                            item.CreatedTimestamp = item.LastUpdatedTimestamp
                            ' Runs only after the returned values are copied, so the accepted
                            ' state includes the database ID and timestamp.
                            item.AcceptChanges()
                            drnew.Close()
                        Else
                            drnew.Close()
                            ' A procedure that returns no row counts as a failure: the Catch below
                            ' releases the handler with True and rethrows.
                            Throw New Exception("Insert ID Not retrieved")
                        End If
                    ElseIf item.RowState = GPC.Application.Common.ObjectState.Modified Then
                        Dim dr As IDataReader = hdlr.executeQry(cmd)
                        If dr.Read Then
                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(dr("LastUpdated"))
                            item.AcceptChanges()
                            dr.Close()
                        Else
                            dr.Close()
                            Throw New Exception("Timestamp Not retrieved")
                        End If

                    End If

                    DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, False)

                Catch ex As Exception
                    DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, True)
                    Throw

                End Try
            End If
        End If

    End Sub


    ''' <summary>
    ''' Performs the same write as Save, then saves the template's visit items on the same handler.
    ''' Items are reached only when the template itself is Added or Modified; a Clean template
    ''' returns before its items are looked at.
    ''' </summary>
    Public Shared Sub SaveRecur(ByVal item As VisitTemplate, Optional ByVal hdlr As IDBHandler = Nothing)
        Dim localHandler As IDBHandler = Nothing

        If item.RowState <> GPC.Application.Common.ObjectState.Clean Then
            If item.RowState = GPC.Application.Common.ObjectState.Deleted Then
                Exit Sub
            ElseIf item.RowState = GPC.Application.Common.ObjectState.Modified _
                OrElse item.RowState = GPC.Application.Common.ObjectState.Added Then

                If hdlr Is Nothing Then
                    localHandler = DBPoolHandlerFactory.getInstance().getNewHandler()
                    hdlr = localHandler
                End If
                ' Records that this call inserted the template, which decides below whether the
                ' item deletion step runs.
                Dim newID As Boolean = False
                Try

                    Dim cmd As IDbCommand = hdlr.getCommand()
                    Dim query As String

                    If item.RowState = GPC.Application.Common.ObjectState.Added Then
                        query = "select * from VISIT_TEMPLATE_INS (@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@VS_VISIT_DUE_TYPE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
                    Else
                        query = "select * from VISIT_TEMPLATE_UPD (@VS_ID,@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@VS_VISIT_DUE_TYPE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
                    End If


                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_TREATMENT_ID", FBDBFunction.IntNullToDBParam(item.TreatmentID)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_NO", FBDBFunction.IntNullToDBParam(item.VisitNo)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_COMMENT", FBDBFunction.StringToDBParam(item.VisitComment, True)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_DUE", FBDBFunction.IntNullToDBParam(item.VisitDue)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@VS_VISIT_DUE_TYPE", FBDBFunction.IntNullToDBParam(item.VisitDueType)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
                    cmd.Parameters.Add(New FireBirdSql.Data.FirebirdClient.FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))

                    cmd.CommandText = query

                    If item.RowState = GPC.Application.Common.ObjectState.Added Then
                        Dim drnew As IDataReader = hdlr.executeQry(cmd)
                        If drnew.Read Then
                            item.ID = CInt(drnew(0))
                            ' Set only here; an update leaves it False.
                            newID = True
                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(drnew("LastUpdated"))
                            item.CreatedTimestamp = item.LastUpdatedTimestamp
                            item.AcceptChanges()
                            drnew.Close()
                        Else
                            drnew.Close()
                            Throw New Exception("Insert ID Not retrieved")
                        End If
                    ElseIf item.RowState = GPC.Application.Common.ObjectState.Modified Then
                        Dim dr As IDataReader = hdlr.executeQry(cmd)
                        If dr.Read Then
                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(dr("LastUpdated"))
                            item.AcceptChanges()
                            dr.Close()
                        Else
                            dr.Close()
                            Throw New Exception("Timestamp Not retrieved")
                        End If

                    End If

                    ' The item deletion step runs only for a template that already existed before
                    ' this call, and it runs before the remaining items are saved.
                    If Not newID Then
                        VisitItemTemplateDBLayer.DeletedForVisit(item, hdlr)
                    End If

                    Dim vItem As VisitItem
                    For Each vItem In item.VisitItemsList
                        ' Items that are Clean or Deleted are skipped.
                        If vItem.RowState <> GPC.Application.Common.ObjectState.Clean AndAlso vItem.RowState <> GPC.Application.Common.ObjectState.Deleted Then
                            ' Assigned on every pass, so after an insert each item picks up the ID
                            ' the procedure has just returned.
                            vItem.VisitID = item.ID
                            VisitItemDBLayer.Save(vItem, hdlr)
                        End If
                    Next

                    DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, False)

                Catch ex As Exception
                    DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, True)
                    Throw

                End Try
            End If
        End If

    End Sub


    ''' <summary>
    ''' Maps one reader row onto item between BeginEdit and EndEdit, then calls AcceptChanges, the
    ''' same call Save makes after a successful write, so the values read become the template's
    ''' starting point.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As VisitTemplate, ByVal reader As IDataReader)
        item.BeginEdit()

        ' Columns use the VST_ prefix, while the procedure parameters in Save use VS_.
        item.ID = CType(FBDBFunction.DBToNullInt(reader, "VST_ID"), Integer)
        item.TreatmentID = CType(FBDBFunction.DBToNullInt(reader, "VST_TREATMENT_ID"), Integer)
        item.VisitNo = CType(FBDBFunction.DBToNullInt(reader, "VST_VISIT_NO"), Integer)
        item.VisitComment = FBDBFunction.DBtoString(reader("VST_VISIT_COMMENT"))
        item.VisitDue = FBDBFunction.DBToNullInt(reader, "VST_VISIT_DUE")

        ' Read with DBToInt rather than DBToNullInt, then cast to the VisitDueType enum.
        item.VisitDueType = CType(FBDBFunction.DBToInt(reader, "VST_VISIT_DUE_TYPE"), VisitDueType)
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP"))
        item.AcceptChanges()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' For id 7 this runs select * from VISIT_TEMPLATE where VST_TREATMENT_ID = 7 and appends the
    ''' results to list through GetCollectionRecur, so each template arrives with its items.
    ''' </summary>
    Public Shared Function FillByTreatmentIDRecur(ByVal id As Integer, ByVal list As GPC.Application.Common.HList(Of VisitTemplate), Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False) As GPC.Application.Common.HList(Of VisitTemplate)
        Dim sql As String = "select * from  " & TABLE_NAME & "  where VST_TREATMENT_ID = " & id
        Return GetCollectionRecur(sql, hdlr, list)
    End Function


    ''' <summary>
    ''' Deletes the visit's item templates first and then the template row, both on one handler. A
    ''' failure in either step releases that handler with True.
    ''' </summary>
    Public Shared Sub Delete(ByVal v As VisitTemplate, Optional ByVal hdlr As IDBHandler = Nothing)
        Dim localHandler As IDBHandler = Nothing

        If hdlr Is Nothing Then
            localHandler = DBPoolHandlerFactory.getInstance().getNewHandler()
            hdlr = localHandler
        End If

        Try

            ' Runs before the template row is deleted, so the item templates go first.
            VisitItemTemplateDBLayer.DeletedForAllVisit(v, hdlr)
            Dim sql As String = "Delete from VISIT_TEMPLATE where VST_ID = " & v.ID
            hdlr.executeCmd(sql)
            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, False)

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Processes each template in the treatment's DeletedList: first its item templates, then its
    ''' row, matched on both the treatment ID and the template ID.
    ''' </summary>
    Public Shared Sub DeletedForTreatment(ByVal Bill As TreatmentPlanTemplate, Optional ByVal hdlr As IDBHandler = Nothing)
        Dim localHandler As IDBHandler = Nothing

        If hdlr Is Nothing Then
            localHandler = DBPoolHandlerFactory.getInstance().getNewHandler()
            hdlr = localHandler
        End If

        Try
            Dim i As Integer = 0
            ' i is never advanced. Each pass takes item 0 and Remove drops it, so a list of three
            ' shrinks 3, 2, 1, 0 and the loop ends.
            While (i < Bill.VisitsList.DeletedList.Count)

                Dim b As VisitTemplate = CType(Bill.VisitsList.DeletedList.Item(i), VisitTemplate)

                VisitItemTemplateDBLayer.DeletedForAllVisit(b, hdlr)
                hdlr.executeCmd("Delete from VISIT_TEMPLATE where VST_TREATMENT_ID = " & Bill.ID & " and VST_ID = " & b.ID)
                ' Removal happens only after both deletes succeed, so a template whose delete
                ' throws stays in DeletedList.
                Bill.VisitsList.DeletedList.Remove(b)
            End While
            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(localHandler, True)
            Throw
        End Try

    End Sub

End Class
