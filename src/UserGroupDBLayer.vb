' Loads and stores UserGroup rows, each linking a staff id to a group id under its own usergroup
' id. GetAll reads the whole UserGroup table and passes the reader to Make, which builds a list of
' unchanged items. Save walks a list and calls UserGroup_INS for new items and UserGroup_UPD for
' edited ones. Both borrow a pooled handler, hand it back in Finally, and trace failures before
' rethrowing a generic Exception.
Imports HWSCommon
Imports System.Data
Public Class UserGroupDBLayer

    Public Shared Function GetAll() As BindingListAdapterGeneric(Of UserGroup)
        Dim objDBHandler As IDBHandler
        Dim qry As String
        Dim collectionGroup As New BindingListAdapterGeneric(Of UserGroup)
        qry = "select * from UserGroup"
        Try
            objDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim ir As IDataReader = objDBHandler.executeQry(qry)
            ' Make drains the open reader, so the handler is released only after all rows are
            ' read.
            collectionGroup = Make(ir)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(objDBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserGroupDBLayer Method: GetAll(): " + ex.Message)
            Throw New Exception("Could not retrieve all ! (GetAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(objDBHandler, False)
        End Try
        Return collectionGroup
    End Function
    Public Shared Function Save(ByVal col As BindingListAdapterGeneric(Of UserGroup)) As Boolean
        Dim objDBHandler As IDBHandler
        Dim myDR As IDataReader
        Dim qry As String
        objDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
        Try
            ' Items that are neither new nor dirty run no query.
            For Each lobjUserGroup As UserGroup In col
                If lobjUserGroup.IsNew Then
                    qry = "select * from UserGroup_INS("
                    ' Arguments go in the order staff id, then group id.
                    qry = qry & DBFunction.IntToDB(lobjUserGroup.Staffid) & ","
                    qry = qry & DBFunction.IntToDB(lobjUserGroup.Groupid)
                    qry = qry + ")"
                    Try
                        myDR = objDBHandler.executeQry(qry)
                        If myDR.Read() Then
                            ' The first column of the returned row becomes the new usergroup id.
                            lobjUserGroup.Usergroupid = DBFunction.DBToInt(myDR(0).ToString)
                            lobjUserGroup.IsDirty = False
                            myDR.Close()
                        Else
                            ' With no row returned, the item keeps its old id and dirty state.
                            Continue For
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                ElseIf lobjUserGroup.IsDirty Then
                    qry = "select * from UserGroup_UPD("
                    qry = qry & DBFunction.IntToDB(lobjUserGroup.Staffid) & ","
                    qry = qry & DBFunction.IntToDB(lobjUserGroup.Groupid) & ","
                    ' The usergroup id comes last and identifies the row being updated.
                    qry = qry & DBFunction.IntToDB(lobjUserGroup.Usergroupid)
                    qry = qry + ")"

                    Try
                        objDBHandler.executeCmd(qry)
                        lobjUserGroup.IsDirty = False
                        If myDR IsNot Nothing Then myDR.Close()
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Items handled earlier in the loop already had their ids and flags changed, and the
            ' rollback does not undo that.
            objDBHandler.rollbackTransaction(False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserGroupDBLayer Method: Save(): " + ex.Message)
            Throw New Exception("Could not save ! (Save)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(objDBHandler, False)
        End Try
        ' Success returns True; any failure throws instead of returning False.
        Return True
    End Function
    Private Shared Function Make(ByVal r As IDataReader) As BindingListAdapterGeneric(Of UserGroup)
        Dim col As New BindingListAdapterGeneric(Of UserGroup)
        While (r.Read)
            ' A row that fails to convert is dropped, and reading goes on with the next row.
            Try
                Dim lobj As New UserGroup
                With lobj
                    .BeginEdit()
                    .Staffid = DBFunction.DBToInt(r.Item("staffid"))
                    .Groupid = DBFunction.DBToInt(r.Item("groupid"))
                    .Usergroupid = DBFunction.DBToInt(r.Item("usergroup_id"))
                    .EndEdit()
                    ' Clearing the flag after EndEdit makes loaded items look unchanged, so Save
                    ' skips them.
                    .IsDirty = False
                End With
                col.Add(lobj)
            Catch ex As Exception
                'Skip
            End Try
        End While
        Return col
    End Function
End Class
