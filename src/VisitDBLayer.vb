' Loads, saves and deletes VISIT rows in a Firebird database, mapping each row to a Visit object
' and cascading to its visit items through VisitItemDBLayer. Most public methods accept an
' optional IDBHandler so that several calls can share one handler. When none is given, a handler
' is taken from the DBPoolHandlerFactory pool and freed at the end, with a True flag when an
' exception occurs, after which the exception is rethrown. Reads go through GetSingle,
' GetCollection or GetCollectionRecur, which all fill objects through SetData. Writes call the
' VISIT_INS or VISIT_UPD selectable procedures and copy back the key and timestamps those
' procedures return.
Option Explicit On 

Imports System
Imports System.Data.SqlTypes
Imports FirebirdSql.Data.FirebirdClient
Imports HWSCommon
Imports GPC.Application.Common
Imports GPC.Application.Common.GPCException

Public Class VisitDBLayer
    ''' <summary>
    ''' Table name used in every query here and as the prefix of the VISIT_INS and VISIT_UPD
    ''' procedure names.
    ''' </summary>
    Private Const TABLE_NAME As String = "VISIT"
    ''' <summary>
    ''' Runs sql and maps only the first row returned; any further rows are ignored, and Nothing is
    ''' returned when the query yields no rows.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As Visit
        Dim myhand As IDBHandler = Nothing
        Dim item As Visit = Nothing
        ' myhand stays Nothing when the caller supplies hdlr, so the freeDBHandler calls below are
        ' given Nothing rather than the caller's handler.
        If hdlr Is Nothing Then
            myhand = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myhand
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            If reader.Read Then
                item = New Visit
                SetData(item, reader)
            End If
            reader.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myhand)
        Catch ex As Exception
            ' The True argument is passed only on the failure path, and the exception is then
            ' rethrown unchanged to the caller.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myhand, True)
            Throw
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Maps every row of sql into a new Visit in result order; an empty result gives an empty list,
    ''' never Nothing.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As HList(Of Visit)
        Dim myhand As IDBHandler = Nothing
        Dim list As New HList(Of Visit)
        Dim item As Visit = Nothing
        If hdlr Is Nothing Then
            myhand = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myhand
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            While reader.Read
                item = New Visit
                SetData(item, reader)
                list.Add(item)
            End While
            reader.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand, True)
            Throw
        End Try
        Return list
    End Function

    ''' <summary>
    ''' Works like GetCollection but also loads each visit's items; when vlist is given, the rows
    ''' are appended to that caller's list, which is also the list returned.
    ''' </summary>
    Private Shared Function GetCollectionRecur(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal vlist As HList(Of Visit) = Nothing) As HList(Of Visit)
        Dim myhand As IDBHandler = Nothing
        Dim list As HList(Of Visit) = New HList(Of Visit)
        Dim item As Visit = Nothing
        If Not vlist Is Nothing Then
            list = vlist
        End If
        If hdlr Is Nothing Then
            myhand = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myhand
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            While reader.Read
                item = New Visit
                SetData(item, reader)
                ' The items are filled with Nothing in place of hdlr, so this child query is not
                ' given the handler used for the visit query.
                VisitItemDBLayer.FillByVisitID(item.ID, item.VisitItems, Nothing, False)
                ' Cleared after the fill so that loading the items is not left flagged in
                ' VisitItemsDirty.
                item.VisitItemsDirty = False
                list.Add(item)
            End While
            reader.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand, True)
            Throw
        End Try
        Return list
    End Function

    ''' <summary>
    ''' Returns the Visit whose VS_ID equals ID, or Nothing if there is none; it always uses its own
    ''' pooled handler, since none can be passed in.
    ''' </summary>
    Public Shared Function GetByID(ByVal ID As Integer) As Visit
        Dim sql As String
        sql = "select * from " & TABLE_NAME & " where VS_ID = " & ID
        Return GetSingle(sql)
    End Function

    ''' <summary>
    ''' Writes one visit without touching its items: Added rows go to VISIT_INS, Modified rows go to
    ''' VISIT_UPD, and Clean or Deleted rows return at once without taking a handler.
    ''' </summary>
    Public Shared Sub Save(ByVal item As Visit, Optional ByVal hdlr As IDBHandler = Nothing)
        If item.RowState = ObjectState.Clean Then Return
        If item.RowState = ObjectState.Deleted Then Return

        Dim myhand As IDBHandler = Nothing
        If hdlr Is Nothing Then
            myhand = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myhand
        End If

        Try
            Dim cmd As IDbCommand = hdlr.getCommand
            Dim SQL As String
            ' The insert procedure takes no VS_ID because the key comes back from it, while the
            ' update procedure takes VS_ID first.
            If item.RowState = ObjectState.Added Then
                SQL = "select * from " & TABLE_NAME & "_INS (@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            Else
                SQL = "select * from " & TABLE_NAME & "_UPD (@VS_ID,@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            End If
            ' All eight parameters are added for both statements, and each value passes through an
            ' FBDBFunction conversion before it is bound.
            cmd.Parameters.Add(New FbParameter("@VS_ID", FBDBFunction.IntNullToDBParam(item.ID)))
            cmd.Parameters.Add(New FbParameter("@VS_TREATMENT_ID", FBDBFunction.IntNullToDBParam(item.TreatmentID)))
            cmd.Parameters.Add(New FbParameter("@VS_VISIT_NO", FBDBFunction.IntNullToDBParam(item.VisitNo)))
            cmd.Parameters.Add(New FbParameter("@VS_VISIT_COMMENT", FBDBFunction.StringToDBParam(item.VisitComment, True)))
            cmd.Parameters.Add(New FbParameter("@VS_VISIT_DUE", FBDBFunction.DateNullToDBParam(item.VisitDue)))
            cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
            cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
            cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
            cmd.CommandText = SQL
            ' Only the first row the procedure returns is read: column 0 gives the new VS_ID, and
            ' LastUpdated gives the stored timestamp, which is also copied into CreatedTimestamp
            ' so that both match for a fresh row.
            If item.RowState = ObjectState.Added Then
                Using rd As IDataReader = hdlr.executeQry(cmd)
                If rd.Read Then
                    item.ID = rd.Item(0)
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(rd.Item("LastUpdated"))
                    item.CreatedTimestamp = item.LastUpdatedTimestamp
                    ' AcceptChanges runs only after the ID and timestamps are copied in; if no row
                    ' comes back, it is never reached and an exception is thrown instead.
                    item.AcceptChanges()
                Else
                    Throw New Exception("Insert ID Not retrieved")
                End If
                End Using
            ElseIf item.RowState = ObjectState.Modified Then
                ' For an update only the new LastUpdated timestamp is read back, because the ID
                ' does not change.
                Using rd As IDataReader = hdlr.executeQry(cmd)
                If rd.Read Then
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(rd.Item("LastUpdated"))
                    item.AcceptChanges()
                Else
                    Throw New Exception("Timestamp Not retrieved")
                End If
                End Using
            End If
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves the visit the same way Save does, then cascades to its items, so the visit and all its
    ''' item writes go through one hdlr.
    ''' </summary>
    Public Shared Sub SaveRecur(ByVal item As Visit, Optional ByVal hdlr As IDBHandler = Nothing)

        If item.RowState = ObjectState.Clean Then Return
        If item.RowState = ObjectState.Deleted Then Return
        Dim myhand As IDBHandler = Nothing
        If hdlr Is Nothing Then
            myhand = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myhand
        End If
        ' Set only once VISIT_INS has returned the new key; it decides below whether removed items
        ' must be deleted.
        Dim flagInsertedOK As Boolean = False
        Try
            Dim cmd As IDbCommand = hdlr.getCommand()
            Dim SQL As String
            If item.RowState = ObjectState.Added Then
                SQL = "select * from " & TABLE_NAME & "_INS (@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            Else
                SQL = "select * from " & TABLE_NAME & "_UPD (@VS_ID,@VS_TREATMENT_ID,@VS_VISIT_NO,@VS_VISIT_COMMENT,@VS_VISIT_DUE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            End If

            cmd.Parameters.Add(New FbParameter("@VS_ID", FBDBFunction.IntNullToDBParam(item.ID)))
            cmd.Parameters.Add(New FbParameter("@VS_TREATMENT_ID", FBDBFunction.IntNullToDBParam(item.TreatmentID)))
            cmd.Parameters.Add(New FbParameter("@VS_VISIT_NO", FBDBFunction.IntNullToDBParam(item.VisitNo)))
            cmd.Parameters.Add(New FbParameter("@VS_VISIT_COMMENT", FBDBFunction.StringToDBParam(item.VisitComment, True)))
            cmd.Parameters.Add(New FbParameter("@VS_VISIT_DUE", FBDBFunction.DateNullToDBParam(item.VisitDue)))
            cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
            cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
            cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))

            cmd.CommandText = SQL
            If item.RowState = ObjectState.Added Then
                Using rd As IDataReader = hdlr.executeQry(cmd)
                If rd.Read Then
                    item.ID = rd.Item(0)
                    flagInsertedOK = True
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(rd.Item("LastUpdated"))
                    item.CreatedTimestamp = item.LastUpdatedTimestamp
                    item.AcceptChanges()
                Else
                    Throw New Exception("Insert ID Not retrieved")
                End If
                End Using
            ElseIf item.RowState = ObjectState.Modified Then
                Using rd As IDataReader = hdlr.executeQry(cmd)
                If rd.Read Then
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(rd.Item("LastUpdated"))
                    item.AcceptChanges()
                Else
                    Throw New Exception("Timestamp Not retrieved")
                End If
                End Using
            End If

            ' A visit that was just inserted has a brand-new key, so no stored item rows can refer
            ' to it yet; only an existing visit goes through VisitItemDBLayer.DeletedForVisit
            ' before its items are saved.
            If (Not flagInsertedOK) Then
                VisitItemDBLayer.DeletedForVisit(item, hdlr)
            End If
            For Each subItem As VisitItem In item.VisitItemsList
                ' Clean and Deleted items are skipped. Every other item first receives the visit's
                ' ID, which for a new visit is the key just returned by VISIT_INS, and is then
                ' saved through the shared handler.
                If Not subItem.RowState = ObjectState.Clean AndAlso Not subItem.RowState = ObjectState.Deleted Then
                    subItem.VisitID = item.ID
                    VisitItemDBLayer.Save(subItem, hdlr)
                End If
            Next
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myhand, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies one reader row's columns into item by column name; the reader must already be
    ''' positioned on a row, as every caller here ensures by calling Read first.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As Visit, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "VS_ID")
        item.TreatmentID = FBDBFunction.DBToNullInt(reader, "VS_TREATMENT_ID")
        item.VisitNo = FBDBFunction.DBToNullInt(reader, "VS_VISIT_NO")
        item.VisitComment = FBDBFunction.DBtoString(reader.Item("VS_VISIT_COMMENT"))
        item.VisitDue = FBDBFunction.DBToNullDate(reader.Item("VS_VISIT_DUE"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader.Item("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("LASTUPDATEDTIMESTAMP"))
        ' AcceptChanges follows all the assignments, inside the BeginEdit/EndEdit pair, so the
        ' loaded values become the item's accepted state.
        item.AcceptChanges()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Appends every visit of treatment id, each with its items, to list through GetCollectionRecur
    ''' and returns that same list, or a new list when list is Nothing.
    ''' </summary>
    Public Shared Function FillByTreatmentIDRecur(ByVal id As Integer, ByVal list As HList(Of Visit), Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False) As HList(Of Visit)
        Return GetCollectionRecur("select * from  " & TABLE_NAME & "  where VS_TREATMENT_ID = " & id, hdlr, list)
    End Function

    ''' <summary>
    ''' Deletes the visit's items through VisitItemDBLayer first and then its VISIT row, both on the
    ''' same handler and regardless of RowState.
    ''' </summary>
    Public Shared Sub Delete(ByVal v As Visit, Optional ByVal hdlr As IDBHandler = Nothing)
        Dim myHand As IDBHandler = Nothing
        If hdlr Is Nothing Then
            myHand = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myHand
        End If
        Try
            VisitItemDBLayer.DeletedForAllVisit(v, hdlr)
            hdlr.executeCmd("Delete from " & TABLE_NAME & " where VS_ID = " & v.ID)
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myHand)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myHand, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes from the database each visit waiting in Bill.VisitsList.DeletedList, removing its
    ''' items first and then its VISIT row.
    ''' </summary>
    Public Shared Sub DeletedForTreatment(ByVal Bill As TreatmentPlan, Optional ByVal hdlr As IDBHandler = Nothing)
        Dim myHand As IDBHandler = Nothing
        If hdlr Is Nothing Then
            myHand = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myHand
        End If
        Try
            Dim i As Integer = 0
            ' i never changes: each pass handles element 0 and then removes it from DeletedList,
            ' so the loop ends when the list is empty. Example: with deleted visits A and B, the
            ' first pass deletes and removes A, which leaves B at index 0 for the second pass.
            While i < Bill.VisitsList.DeletedList.Count
                Dim v As Visit = DirectCast(Bill.VisitsList.DeletedList(i), Visit)
                VisitItemDBLayer.DeletedForAllVisit(v, hdlr)
                ' Matching VS_TREATMENT_ID as well as VS_ID limits the delete to rows that belong
                ' to this treatment.
                hdlr.executeCmd("Delete from " & TABLE_NAME & " where VS_TREATMENT_ID = " & Bill.ID & " and VS_ID = " & v.ID)
                Bill.VisitsList.DeletedList.Remove(v)
            End While
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myHand)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(myHand, True)
            Throw
        End Try
    End Sub

End Class
