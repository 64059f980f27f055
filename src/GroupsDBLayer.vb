' Loads and saves Groups lists through pooled database handlers. GetAll returns every group with
' its member count. GetUserGroupsWithNone returns only the current staff member's groups, preceded
' by a placeholder NONE entry. Both build their objects through Make. Save walks a list, inserting
' new groups and updating dirty ones, and clears IsDirty as each call succeeds. Errors are traced
' and rethrown as a generic exception, and the handler is returned to the pool in Finally.
Imports HWSCommon
Imports HWSCommon.ErrorHandler
Public Class GroupsDBLayer

    Public Shared Function GetAll() As HWSCommon.BindingListAdapterKeyGeneric(Of Groups)
        Dim c As New HWSCommon.BindingListAdapterKeyGeneric(Of Groups)

        Dim sqlSelect As String
        ' The left join keeps groups that have no members, and COUNT on the joined groupid column
        ' skips the NULLs, so such groups report 0 users.
        sqlSelect = "select groups.name, groups.GROUPID, count(user_group.groupid) users from groups" & _
            " left join user_group on groups.GROUPID = user_group.groupid" & _
            " group by groups.name, groups.GROUPID"

        Dim odbc As HWSCommon.IDBHandler
        Try
            odbc = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As System.Data.IDataReader = odbc.executeQry(sqlSelect)
            c = Make(r)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(odbc, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: GroupsDBLayer Method: GetAll(): " + ex.Message)
            Throw New Exception("Could not retrieve all ! (GetAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(odbc, False)
        End Try
        Return c
    End Function

    Public Shared Function GetUserGroupsWithNone() As HWSCommon.BindingListAdapterKeyGeneric(Of Groups)
        Dim c As New HWSCommon.BindingListAdapterKeyGeneric(Of Groups)

        Dim sqlSelect As String

        ' Each group returned here contains the current staff member, so count(*) over the left
        ' join equals the member count.
        sqlSelect = "select groups.name, groups.GROUPID," & _
                    "count(*) users from groups" & _
                    " left join user_group on groups.GROUPID = user_group.groupid" & _
                    " where groups.GROUPID in (select groupid from user_group where user_group.STAFFID ={0}" _
                    & ") group by groups.name, groups.GROUPID"
        sqlSelect = String.Format(sqlSelect, mv_staff.ID)

        Dim odbc As HWSCommon.IDBHandler
        Try
            odbc = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As System.Data.IDataReader = odbc.executeQry(sqlSelect)
            'Create a default NONE row.
            Dim g As New Groups
            g.BeginEdit()
            g.Id = -1
            g.Key = "NONE"
            g.SetUserCount = 0
            g.EndEdit()
            g.IsDirty = False 'No need for dirty of default row and mess up type.
            c.Add(g)
            Make(r, c)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(odbc, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: GroupsDBLayer Method: GetAll(): " + ex.Message)
            Throw New Exception("Could not retrieve all ! (GetAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(odbc, False)
        End Try
        Return c
    End Function

    Public Shared Function Save(ByVal col As HWSCommon.BindingListAdapterKeyGeneric(Of Groups)) As Boolean
        Dim r As System.Data.IDataReader
        Dim odbc As HWSCommon.IDBHandler

        odbc = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try

            For Each g As Groups In col
                Dim sqlSelect As String
                ' A new group takes its id from the first column GROUPS_INS returns. If no row
                ' comes back, the group keeps its old id and stays dirty.
                If g.IsNew() Then
                    sqlSelect = "select * from GROUPS_INS("
                    sqlSelect += DBFunction.StringToDB(g.Key, False, True, True)
                    sqlSelect += ")"
                    Try
                        r = odbc.executeQry(sqlSelect)
                        If r.Read Then
                            ' Assigning Id sets IsDirty and raises IdChanged, which is why IsDirty
                            ' is cleared after it.
                            g.Id = DBFunction.DBToInt(r(0).ToString, False)
                            g.IsDirty = False
                            r.Close()
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Else
                    ' Existing groups that are not dirty are skipped, so an unchanged list makes
                    ' no calls.
                    If g.IsDirty Then
                        '(IN REF_ID integer, IN NAME varchar(255), IN COLOR 
                        'integer, IN LEASTSEGMENTS integer, IN FROMDATE date) 
                        sqlSelect = "select * from GROUPS_UPD("
                        ' GROUPS_UPD takes the name first and the id second.
                        sqlSelect += DBFunction.StringToDB(g.Key, False, True, True) & ","
                        sqlSelect += DBFunction.IntToDB(g.Id)
                        sqlSelect += ")"
                        Try
                            odbc.executeCmd(sqlSelect)
                            g.IsDirty = False
                            If r IsNot Nothing Then r.Close()
                        Catch ex As Exception
                            Throw ex
                        End Try
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any failure ends the loop. Groups saved earlier in the loop have already had their
            ' dirty flags cleared.
            odbc.rollbackTransaction(False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: GroupsDBLayer Method: Save(): " + ex.Message)
            Throw New Exception("Could not save ! (Save)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(odbc, False)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reads every remaining row into a Groups object and appends it to vColl when one is given, or
    ''' to a new list otherwise. The fields are set inside BeginEdit and EndEdit, so PropertyChanged
    ''' fires once as "All" instead of once per field.
    ''' </summary>
    Private Shared Function Make(ByVal r As System.Data.IDataReader, Optional ByVal vColl As HWSCommon.BindingListAdapterKeyGeneric(Of Groups) = Nothing) As HWSCommon.BindingListAdapterKeyGeneric(Of Groups)
        Dim c As HWSCommon.BindingListAdapterKeyGeneric(Of Groups)

        If vColl Is Nothing Then
            c = New HWSCommon.BindingListAdapterKeyGeneric(Of Groups)
        Else
            c = vColl
        End If

        While r.Read
            Dim g As Groups
            ' A row that fails to convert is skipped, and the remaining rows are still read.
            Try
                g = New Groups
                With g
                    .BeginEdit()
                    .Key = DBFunction.DBtoString(r.Item("name"))
                    .Id = DBFunction.DBToInt(r.Item("GROUPID"), False)
                    .SetUserCount = DBFunction.DBToInt(r.Item("users"), False)
                    .EndEdit()
                    .IsDirty = False 'So not empty objects values could be saved
                End With
                c.Add(g)
            Catch ex As Exception
            End Try
        End While
        Return c
    End Function
End Class
