' Builds an ADO.NET DataSet for a report: one table for the report's root rows and one per child
' subitem, linked by DataRelations. GetDataSet borrows a pooled handler, fills the root table
' through makeDataTable, then walks child subitems with addDataTable, which recurses into
' grandchildren and relates each table to its parent. Parent subitems get no table of their own;
' their columns are pulled into the owning query through left joins from getSubTableJoinStr and
' selections from getSelectionFromSubTales. Where clauses are composed as text from search
' conditions by the getWhereCond family and getDbString, with nested subitems becoming "in (select
' ...)" subqueries.
Imports searchobject
Imports HWSCommon

Public Class DataSetCreator

    Public Sub New()

    End Sub

    Private mvarMainTable As String = ""
    ' Firebird 3 takes names of 31 characters at most: joined columns are selected under short
    ' aliases, and getTable gives each column back the long name that the relations and the report read.
    Private mvarLongNames As New Hashtable

    ''' <summary>
    ''' The alias number is the map's size before adding, so the first call gives C0 and the next
    ''' C1. A long name asked for twice gets two aliases that map to the same upper-cased, trimmed
    ''' text. The map is never cleared, so numbers keep rising across calls on one instance.
    ''' </summary>
    Private Function colAlias(ByVal longName As String) As String
        colAlias = "C" & mvarLongNames.Count
        mvarLongNames.Add(colAlias, UCase(Trim(longName)))
    End Function

    ''' <summary>
    ''' Runs the query and renames each column whose name is a known alias back to its long name, so
    ''' callers can find child columns by relation name plus field name. Root fields are selected
    ''' without aliases and keep the database's names.
    ''' </summary>
    Private Function getTable(ByVal hdlr As IDBHandler, ByVal sql As String) As DataTable
        Dim dt As DataTable = hdlr.getDataTable(sql)
        Dim c As DataColumn
        For Each c In dt.Columns
            ' A field chosen twice keeps its alias the second time, as the fill would rename it.
            If mvarLongNames.ContainsKey(c.ColumnName) AndAlso Not dt.Columns.Contains(mvarLongNames(c.ColumnName)) Then c.ColumnName = mvarLongNames(c.ColumnName)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Returns Nothing if building any table fails, and gives the handler back to the pool before
    ''' relations are built. Only child subitems with at least one field get a table, and each is
    ''' listed once even if projected twice.
    ''' </summary>
    Public Function GetDataSet(ByVal rpt As Report) As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable
        Dim f As Field
        Dim retds As DataSet
        Dim arr As New ArrayList
        For Each f In rpt.selectObject.projections
            If f.FieldType = FieldType.Subitem Then
                If f.SubItemType = SubItemType.Child Then
                    If arr.Contains(f) = False Then
                        If f.Fields.Count > 0 Then

                            If arr.Contains(f) = False Then
                                arr.Add(f)
                            End If
                        End If
                    End If
                End If
            End If

        Next

        Dim canc As DataTable
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            dt = makeDataTable(rpt, Nothing, hdlr)
            ds.Tables.Add(dt)


            canc = dt
            dt.TableName = rpt.RootTableName

            ' Children come after the root table; deeper levels are added by addDataTable itself.
            For Each f In arr
                addDataTable(ds, f, hdlr)
            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
            Return Nothing
        End Try

        For Each f In rpt.selectObject.projections
            If f.FieldType = FieldType.Subitem Then
                If f.SubItemType = SubItemType.Child Then
                    ' Relations are made here only from the root to direct children, and a child
                    ' without a table is skipped.
                    Dim dt2 As DataTable = ds.Tables(f.RelationName)
                    If Not dt2 Is Nothing Then
                    ' The root side uses the plain MyJoinFields(0) name because root fields are
                    ' not aliased, and the child side uses relation name plus join field, the name
                    ' getTable restored. A relation added this way also puts a unique constraint
                    ' on the root column by default, so root rows must not repeat that key.
                    Dim rel As New DataRelation(canc.TableName & "-" & f.RelationName, canc.Columns(f.MyJoinFields(0)), dt2.Columns(f.RelationName & f.RelJoinFields(0)))
                    ds.Relations.Add(rel)
                    End If
                End If
            End If
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Tables are named by RelationName, so two subitems sharing one make ds.Tables.Add throw,
    ''' which GetDataSet turns into Nothing.
    ''' </summary>
    Private Sub addDataTable(ByVal ds As DataSet, ByVal fd As Field, ByVal hdlr As IDBHandler, Optional ByVal parentfield As Field = Nothing)
        Dim sql As String = ""
        Dim rs As DataTable
        Dim wherestring As String
        Dim f As Field
        Dim select1 As String = ""
        Dim fromstr As String
        Dim ht As New Hashtable
        Dim rel As DataRelation
        fromstr = ""

        ht.Add(fd.RelationName, New ArrayList)
        fromstr = fd.TableName & " " & fd.RelationName
        For Each f In fd.Fields
            If f.FieldType <> FieldType.Subitem Then
                ' Column names combine the relation and field names so columns from joined tables
                ' cannot collide. For example, "V.Date as C0," gives the column VDATE.
                select1 = select1 & fd.RelationName & "." & f.DBFieldName & " as " & colAlias(fd.RelationName & f.DBFieldName) & ","
            End If
            If f.FieldType = FieldType.Subitem Then
                If f.SubItemType = SubItemType.Parent Then

                    ' Through a left join, child rows without a matching parent row still appear,
                    ' with empty parent columns.
                    fromstr &= " left join " & getSubTableJoinStr(f)
                    select1 &= getSelectionFromSubTales(f)
                End If
            End If
        Next
        select1 = select1.TrimEnd(",", " ")
        ' The relation name is the table qualifier here, matching the alias in the from clause.
        wherestring = " where " & getWhereCondChild(fd, fd.RelationName)
        sql &= "select "

        sql &= select1 & " "
        sql &= " from "
        sql &= fromstr & " "
        sql &= wherestring

        Debug.WriteLine(sql)
        rs = getTable(hdlr, sql)
        rs.TableName = fd.RelationName
        ' Added before the recursion below, because grandchild relations look this table up by the
        ' parent's RelationName.
        ds.Tables.Add(rs)
        If Not parentfield Is Nothing Then

            ' The parent column is the parent's relation name plus this field's first join field,
            ' e.g. relation "O" and key "ID" give OID; only the first join pair links the tables.
            rel = New DataRelation(parentfield.TableName & "-" & fd.RelationName, _
                ds.Tables(parentfield.RelationName).Columns(parentfield.RelationName & fd.MyJoinFields(0)), _
                rs.Columns(fd.RelationName & fd.RelJoinFields(0)))
            ds.Relations.Add(rel)
        End If
        For Each f In fd.Fields
            If f.FieldType = FieldType.Subitem Then
                If f.SubItemType = SubItemType.Child Then

                    addDataTable(ds, f, hdlr, fd)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Child subitems are left out because they become tables of their own. Calculated fields
    ''' select DBFieldName but take their long name from the formatter. For example, with five
    ''' aliases already issued, relation "P" and field "NAME" give " P.NAME as C5," with C5 mapped
    ''' to "PNAME".
    ''' </summary>
    Private Function getSelectionFromSubTales(ByVal fd As Field) As String
        Dim s As String = ""
        Dim f As Field
        For Each f In fd.Fields
            If f.FieldType <> FieldType.Subitem AndAlso f.FieldType <> FieldType.CalculatedField Then
                s = s & " " & fd.RelationName & "." & f.DBFieldName & " as " & colAlias(fd.RelationName & f.DBFieldName) & ","
            ElseIf f.FieldType = FieldType.CalculatedField Then
                s = s & " " & fd.RelationName & "." & f.DBFieldName & " as " & colAlias(fd.RelationName & f.CalculatedFieldFormatter.getFieldName) & ","

            Else
                If f.SubItemType = SubItemType.Parent Then
                    s &= " " & getSelectionFromSubTales(f)
                End If
            End If
        Next
        Return s
    End Function


    ''' <summary>
    ''' Pairs MyJoinFields(i) on the owner with RelJoinFields(i) on this subitem, joined by AND; the
    ''' owner is the parent field's relation, or the root table when the parent is the report.
    ''' MyJoinFields {A,B}, RelJoinFields {X,Y}, table T, relation R and owner P give "T R on
    ''' P.A=R.X AND P.B=R.Y". Nested parent subitems follow as further left joins, in the order
    ''' getSelectionFromSubTales visits them.
    ''' </summary>
    Private Function getSubTableJoinStr(ByVal fd As Field) As String
        Dim i As Integer
        Dim f As Field
        Dim rep As Report
        Dim pf As Field
        Dim s As String
        If TypeOf fd.Parent Is Field Then
            pf = fd.Parent
            s = fd.TableName & " " & fd.RelationName & " on "
            For i = 0 To fd.MyJoinFields.Length - 1
                If i = 0 Then
                    s &= ""
                Else
                    s &= " AND "
                End If
                s &= pf.RelationName & "." & fd.MyJoinFields(i) & "=" & fd.RelationName & "." & fd.RelJoinFields(i)
            Next
        ElseIf TypeOf fd.Parent Is Report Then
            rep = fd.Parent
            s = fd.TableName & " " & fd.RelationName & " on "
            For i = 0 To fd.MyJoinFields.Length - 1
                If i = 0 Then
                    s &= ""
                Else
                    s &= " AND "
                End If
                s &= rep.RootTableName & "." & fd.MyJoinFields(i) & "=" & fd.RelationName & "." & fd.RelJoinFields(i)
            Next
        Else
            Throw New Exception("Parent is numm")
        End If
        For Each f In fd.Fields
            If f.FieldType = FieldType.Subitem Then
                If f.SubItemType = SubItemType.Parent Then
                    s &= " left join " & getSubTableJoinStr(f)
                End If
            End If
        Next
        Return s
    End Function

    ''' <summary>
    ''' Only the root can be built: any other table argument throws. The filter comes from the
    ''' report's SearchableObject, not from this class's getWhereCond.
    ''' </summary>
    Private Function makeDataTable(ByVal rpt As Report, ByVal table As Field, ByVal hdlr As IDBHandler) As DataTable

        Dim sql As String = ""
        Dim rs As DataTable
        Dim sqlpart As String
        Dim f As Field
        Dim select1 As String = ""
        Dim fromstr As String
        Dim ht As New Hashtable
        fromstr = ""
        If table Is Nothing OrElse rpt.RootTableName = table.TableName Then
            ht.Add(rpt.RootTableName, New ArrayList)
            fromstr = rpt.RootTableName

            For Each f In rpt.selectObject.projections
                If f.FieldType <> FieldType.Subitem Then
                    If f.TableName = rpt.RootTableName Then
                        If f.FieldType = FieldType.CalculatedField Then
                            select1 = select1 & f.TableName & "." & f.DBFieldName & " as " & f.CalculatedFieldFormatter.getFieldName() & ","
                        Else
                            select1 = select1 & f.TableName & "." & f.DBFieldName & ","
                        End If
                    End If
                ElseIf f.FieldType = FieldType.Subitem Then
                    If f.SubItemType = SubItemType.Parent Then
                        select1 &= " " & getSelectionFromSubTales(f)

                        fromstr = fromstr & " left join " & getSubTableJoinStr(f)

                    End If
                End If

            Next
        Else
            Throw New Exception("should not be here")
        End If
        select1 = select1.TrimEnd(",", " ")


        If table Is Nothing OrElse rpt.RootTableName = table.TableName Then
            sqlpart = " where " & rpt.SearchableObject.getWhereCond(rpt)
        End If
        fromstr = fromstr.TrimEnd(",", " ")
        sql &= "select "

        sql &= select1 & " "
        sql &= " from "
        sql &= fromstr & " "
        sql &= sqlpart

        Debug.WriteLine(sql)
        Return getTable(hdlr, sql)

    End Function
    ' adds  where condition

    Public Function getWhereCond(ByVal rpt As Report, ByVal tableName As String) As String
        ' Starting from 1=1 lets every condition be prefixed with AND. Only conditions on fields
        ' of tableName are kept. Each where-subitem becomes a subquery on its first join pair,
        ' e.g. tableName ORD, keys CUST and ID, table CUS give " AND ORD.CUST in (select ID from
        ' CUS where  1=1 ...)".
        Dim str As String = ""

        str = " 1=1 "
        Dim f As Field
        Dim i As Integer
        Dim sc As SearchObject.SearchCondition
        For Each sc In rpt.whereObject.conditions
            If sc.Field.TableName = tableName Then
                str = str & " AND " & getDbString(sc)
            End If

        Next
        For Each f In rpt.whereObject.subitems
            For i = 0 To f.MyJoinFields.Length - 1
                str &= " AND " & tableName & "." & f.MyJoinFields(i) & " in (select " & f.RelJoinFields(i) & " from " & f.TableName & " where "
                Exit For
            Next
            str &= getWhereCond(f, f.TableName) & ")"
        Next

        str = str.TrimEnd(",", " ")
        Return str
    End Function

    ''' <summary>
    ''' Unlike the report overload, takes every condition of the field's WhereObject without
    ''' filtering by table.
    ''' </summary>
    Private Function getWhereCond(ByVal fd As Field, ByVal tableName As String) As String
        Dim str As String = " 1=1 "
        Dim i As Integer
        Dim sc As SearchObject.SearchCondition
        Dim f As Field
        For Each sc In fd.WhereObject.conditions
            str = str & " AND " & getDbString(sc)
        Next
        For Each f In fd.WhereObject.subitems
            str &= " AND " & tableName & "." & f.MyJoinFields(0) & " in (select " & f.RelJoinFields(0) & " from " & f.TableName & " where " & getWhereCond(f, f.TableName) & ")"
        Next
        Return str
    End Function

    ''' <summary>
    ''' Child rows are kept only when their RelJoinFields(0) value occurs among the owner's
    ''' MyJoinFields(0) values under the owner's own filter. The chain climbs recursively through
    ''' parent fields to the report, filtered by getWhereCond(rep, root name).
    ''' </summary>
    Private Function getWhereCondChild(ByVal fd As Field, ByVal tableName As String) As String
        Dim str As String = " 1=1 "
        Dim i As Integer
        Dim sc As SearchObject.SearchCondition
        Dim f As Field
        For Each sc In fd.WhereObject.conditions
            str = str & " AND " & getDbString(sc)
        Next
        For Each f In fd.WhereObject.subitems
            str &= " AND " & tableName & "." & f.MyJoinFields(0) & " in (select " & f.RelJoinFields(0) & " from " & f.TableName & " where " & getWhereCond(f, f.TableName) & ")"
        Next
        Dim parfd As Field
        Dim rep As Report
        If TypeOf fd.Parent Is Field Then
            parfd = fd.Parent
        ElseIf TypeOf fd.Parent Is Report Then
            rep = fd.Parent
        End If
        If Not parfd Is Nothing Then
            str &= " AND " & tableName & "." & fd.RelJoinFields(0) & " in (select " & fd.MyJoinFields(0) & " from " & parfd.TableName & " where " & getWhereCondChild(parfd, parfd.TableName) & ")"
        ElseIf Not rep Is Nothing Then
            str &= " AND " & tableName & "." & fd.RelJoinFields(0) & " in (select " & fd.MyJoinFields(0) & " from " & rep.RootTableName & " where " & getWhereCond(rep, rep.RootTableName) & ")"
        End If
        Return str
    End Function


    ''' <summary>
    ''' Calculated fields take operator and value text from their formatter, the value quoted
    ''' through StringToDB; other fields use the operator's text and getDbStringVal.
    ''' </summary>
    Public Shared Function getDbString(ByVal sc As SearchObject.SearchCondition) As String

        If sc.Field.FieldType = FieldType.CalculatedField Then
            Return sc.Field.DBFieldName & " " & sc.field.CalculatedFieldFormatter.getDbOperator(sc.Operator.Operator) & DBFunction.StringToDB(sc.Field.CalculatedFieldFormatter.ToDBString, False, True, True)
        Else
            Return sc.Field.DBFieldName & " " & sc.Operator.ToString & getDbStringVal(sc)
        End If

    End Function
    ''' <summary>
    ''' The value comes back in parentheses, except for null tests, which need no value.
    ''' </summary>
    Public Shared Function getDbStringVal(ByVal sc As SearchObject.SearchCondition) As String

        Dim str As String
        If sc.Operator.Operator = [operator].IsNull OrElse sc.Operator.Operator = [operator].IsNotNull Then
            Return ""

        End If
        ' Value1 must be a comma-separated String; items are not trimmed, so "a, b" quotes " b"
        ' with its leading space.
        If sc.Operator.Operator = [operator].InList OrElse sc.Operator.Operator = [operator].NotInList Then
            Dim str2 As String = DirectCast(sc.Value1, String)
            Dim v As String()
            v = str2.Split(",")
            Dim s As String = ""
            For Each str In v
                s &= DBFunction.StringToDB(str, False, True, True) & ","
            Next
            s = s.TrimEnd(",")
            Return "(" & s & ")"
        End If
        Select Case sc.Field.FieldType
            Case FieldType.Text
                Return "(" & DBFunction.StringToDB(sc.Value1) & ")"
            Case FieldType.Date
                Return "(" & DBFunction.DateToDB(CDate(sc.Value1)) & ")"

            Case FieldType.Time
                Return "(" & DBFunction.TimeToDB(CDate(sc.Value1)) & ")"
            Case FieldType.Number _
             , FieldType.Numeric
                ' Written with invariant culture, so a Double 3.5 gives "(3.5)" on any machine; a
                ' numeric string is first read by CDec under the current culture. Non-numeric
                ' input falls back to a quoted string.
                If IsNumeric(sc.Value1) Then
                    Return "(" & If(TypeOf sc.Value1 Is String, CDec(sc.Value1).ToString(Globalization.CultureInfo.InvariantCulture), Convert.ToString(sc.Value1, Globalization.CultureInfo.InvariantCulture)) & ")"
                End If
                Return "(" & DBFunction.StringToDB(CStr(sc.Value1), False, True, True) & ")"
            ' The value comes from the field's enum formatter, not from Value1.
            Case FieldType.Enumerated
                Return "(" & DBFunction.StringToDB(sc.Field.EnumFormatter.ToDbString, False, True, True) & ")"
            Case FieldType.Boolean
                Return "(" & DBFunction.BoolToDB(CStr(sc.Value1)) & ")"
            ' Concatenation in getDbString treats this Nothing as empty text.
            Case Else
                Return Nothing
        End Select

    End Function


End Class
