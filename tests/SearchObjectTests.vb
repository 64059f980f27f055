Imports System.Collections.Generic
Imports System.Linq
Imports HWSCommon
Imports SearchObject
Imports Xunit

' The report engine (SearchObject with DataSetCreator) and the search-form controls
' (CustomControls) as the data layers use them.
<Collection("Database")>
Public Class SearchObjectTests

    ''' <summary>
    ''' The fixture runs the insert and delete scripts that each test uses to set up and clear its
    ''' own rows.
    ''' </summary>
    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    ''' <summary>
    ''' Builds a named text box; the search layers find their inputs by Name.
    ''' </summary>
    Private Shared Function TextBox(ByVal name As String, ByVal text As String) As CustomControls.CTextBox
        Dim t As New CustomControls.CTextBox()
        t.Name = name
        t.Text = text
        Return t
    End Function

    ''' <summary>
    ''' Builds a named date box; the tests give dates as day/month/year text, and empty text for an
    ''' unset box.
    ''' </summary>
    Private Shared Function DateBox(ByVal name As String, ByVal text As String) As CustomControls.CDateTextBox
        Dim d As New CustomControls.CDateTextBox()
        d.Name = name
        d.Text = text
        Return d
    End Function

    ' A condition on an enumerated field is entered as display text; the field's formatter turns
    ' it into the stored code that the SQL compares with, and turns stored codes back into text.
    <Fact>
    Public Sub EnumeratedConditionComparesTheStoredCodeAndShowsTheDisplayText()
        Dim f As New Field()
        f.DBFieldName = "PATIENT_SEX"
        f.TableName = "PATIENT"
        f.FieldType = FieldType.Enumeration
        f.EnumFormatter = New Sex()

        ' The display text Female is turned into the stored code 'F', and the check below turns
        ' the code M back into Male.
        Dim sc As New SearchObject.SearchCondition(f, [operator].Equals, "Female")
        Assert.Equal("PATIENT_SEX =('F')", DataSetCreator.getDbString(sc))
        Assert.Equal("Male", f.EnumFormatter.ToString("M"))

        ' Operators without an operand and list operators.
        Dim t As New Field()
        t.DBFieldName = "AGENCY_CODE"
        t.FieldType = FieldType.String
        ' IsNull takes no operand and yields no value in the SQL.
        Assert.Equal("AGENCY_CODE is null", DataSetCreator.getDbString(New SearchObject.SearchCondition(t, [operator].IsNull, Nothing)))
        ' InList splits the comma-separated text, upper-cases each item and quotes it.
        Assert.Equal("AGENCY_CODE in('A1','B2')", DataSetCreator.getDbString(New SearchObject.SearchCondition(t, [operator].InList, "a1,b2")))
    End Sub

    ' BankingDetailDBLayer.search reads the search form's controls: the bank-code box and the
    ' from/to date boxes; a "to" box left empty (its default text) leaves the range open.
    <Fact>
    Public Sub ControlCollectionSearchGivesTheLinesOfTheSelectedBankings()
        db.RunScript(
            "insert into BANKING (BK_ID, BKC_CODE, DT_OPEN) values (1, 'NAB', '2026-03-05');" & vbLf &
            "insert into BANKING (BK_ID, BKC_CODE, DT_OPEN) values (2, 'NAB', '2026-02-01');" & vbLf &
            "insert into BANKING (BK_ID, BKC_CODE, DT_OPEN) values (3, 'CBA', '2026-03-10');" & vbLf &
            "insert into BANKING (BK_ID, BKC_CODE, DT_OPEN) values (4, 'NAB', '2026-04-20');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME) values (11, 1, 10, 'A');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME) values (12, 1, 20, 'B');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME) values (21, 2, 30, 'C');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME) values (31, 3, 40, 'D');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME) values (41, 4, 50, 'E');")
        ' Finally empties both tables so the rows made here do not reach other tests.
        Try
            Dim c As New CustomControls.CustomControlCollection()
            ' The lower-case code is expected to match the upper-case stored code.
            c.Add(TextBox("txtBkCode", "nab"))
            Dim dates As New CustomControls.CustomControlCollection()
            dates.Add(DateBox("dtFrom", "01/03/2026"))
            ' The "to" box is kept so the test can fill it in for the second search.
            Dim dtTo As CustomControls.CDateTextBox = DateBox("dtTo", "")
            dates.Add(dtTo)

            Dim found = BankingDetailDBLayer.search(c, dates, True)
            Dim ids = Enumerable.Range(0, found.Count).Select(Function(i) found(i).ID).OrderBy(Function(i) i).ToArray()
            Assert.Equal(New Integer() {11, 12, 41}, ids)

            ' Closing the range at the end of the from date's month drops banking 4, so only
            ' banking 1's lines remain.
            dtTo.Text = "31/03/2026"
            found = BankingDetailDBLayer.search(c, dates, True)
            ids = Enumerable.Range(0, found.Count).Select(Function(i) found(i).ID).OrderBy(Function(i) i).ToArray()
            Assert.Equal(New Integer() {11, 12}, ids)
        Finally
            db.RunScript("delete from BANKING_DETAILS;" & vbLf & "delete from BANKING;")
        End Try
    End Sub

    ' A bank-code box between two boxes of the banking lines joins the line conditions with one AND.
    <Fact>
    Public Sub BankCodeBoxBetweenLineBoxesSearchesBankingsAndTheirLines()
        db.RunScript(
            "insert into BANKING (BK_ID, BKC_CODE, DT_OPEN) values (1, 'NAB', '2026-03-05');" & vbLf &
            "insert into BANKING (BK_ID, BKC_CODE, DT_OPEN) values (2, 'CBA', '2026-03-05');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME, BKD_PAYTYPE) values (11, 1, 10, 'ANN', 'C');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME, BKD_PAYTYPE) values (12, 1, 20, 'ANN', 'Q');" & vbLf &
            "insert into BANKING_DETAILS (BKD_ID, BK_ID, BKD_PAYMENT, PATIENT_NAME, BKD_PAYTYPE) values (21, 2, 30, 'ANN', 'C');")
        Try
            Dim c As New CustomControls.CustomControlCollection()
            ' The patient and pay-type boxes, which filter the banking lines, sit on either side
            ' of the bank-code box.
            c.Add(TextBox("txtPatient", "ann"))
            c.Add(TextBox("txtBkCode", "nab"))
            c.Add(TextBox("txttype", "C"))
            Dim noDates As New CustomControls.CustomControlCollection()

            Dim lines = BankingDetailDBLayer.search(c, noDates, True)
            Assert.Equal(11, lines.Cast(Of BankingDetail).Single().ID)
            ' The banking-level search with the same controls returns banking 1 alone.
            Assert.Equal(1, BankingDBLayer.search(c, noDates, True).Cast(Of Banking).Single().ID)
        Finally
            db.RunScript("delete from BANKING_DETAILS;" & vbLf & "delete from BANKING;")
        End Try
    End Sub

    ''' <summary>
    ''' First throws when no field has that name; Trim lets a padded DBFieldName still match.
    ''' </summary>
    Friend Shared Function FieldNamed(ByVal flds As Fields, ByVal dbName As String) As Field
        Return flds.First(Function(f) Trim(f.DBFieldName) = dbName)
    End Function

    ' A report over the agency layer's own fields: the chosen fields become the columns, the
    ' conditions the WHERE clause that AgencyDBLayer builds through DataSetCreator.
    <Fact>
    Public Sub ReportOverAgencyFieldsSelectsTheChosenColumnsAndTheRowsMeetingItsConditions()
        db.RunScript(
            "insert into AGENCY (AGENCY_ID, AGENCY_CODE, AGENCY_NAME, AGENCY_STATE) values (1, 'AC1', 'ACME', 'NSW');" & vbLf &
            "insert into AGENCY (AGENCY_ID, AGENCY_CODE, AGENCY_NAME, AGENCY_STATE) values (2, 'BC2', 'BETA', 'VIC');" & vbLf &
            "insert into AGENCY (AGENCY_ID, AGENCY_CODE, AGENCY_NAME, AGENCY_STATE) values (3, 'CC3', 'GAMMA', 'NSW');")
        Try
            Dim so As ISearchableObject = CType(New AllDataObjects.Agency(), ISearchableObjectProvider).getSearchableObject(GetType(AllDataObjects.Agency))
            Dim selectable As Fields = so.GetSelectableFields()
            Dim rpt As New Report(so)
            rpt.selectObject.projections.Add(FieldNamed(so.GetPkFields(), "AGENCY_ID"))
            rpt.selectObject.projections.Add(FieldNamed(selectable, "AGENCY_NAME"))
            ' The lower-case value appears upper-cased in the WHERE clause checked below.
            rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(FieldNamed(selectable, "AGENCY_STATE"), [operator].Equals, "nsw"))
            rpt.whereObject.conditions.Add(New SearchObject.SearchCondition(FieldNamed(selectable, "AGENCY_CODE"), [operator].NotEqual, "cc3"))

            ' The clause starts with 1=1, so every condition can be appended with a leading AND.
            Assert.Equal("1=1  AND AGENCY_STATE =('NSW') AND AGENCY_CODE <>('CC3')", Trim(so.GetWhereCond(rpt)))

            Dim ds As DataSet = so.GetDataSet(rpt)
            Dim t As DataTable = ds.Tables("Agency")
            ' The table holds only the two projected columns, in projection order.
            Assert.Equal(New String() {"AGENCY_ID", "AGENCY_NAME"}, t.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
            ' Only ACME passes: BETA is not NSW, and GAMMA is excluded by the code condition.
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("ACME", Trim(CStr(t.Rows(0)("AGENCY_NAME"))))
        Finally
            db.RunScript("delete from AGENCY;")
        End Try
    End Sub

    ' Sub-items of the inventory-used layer: the consumable (a one-to-many Child) becomes a table of
    ' its own linked to the used rows by a DataRelation, and a condition on it restricts the used
    ' rows to those whose consumable meets it.
    <Fact>
    Public Sub ReportWithChildSubItemGivesALinkedTableAndFiltersThroughIt()
        db.RunScript(
            "insert into INVENTORY (INVENTORY_ID, INVENTORY_CODE, INVENTORY_NAME) values (1, 'SYR', 'SYRINGE');" & vbLf &
            "insert into INVENTORY (INVENTORY_ID, INVENTORY_CODE, INVENTORY_NAME) values (2, 'BAND', 'BANDAGE');" & vbLf &
            "insert into INVENTORY (INVENTORY_ID, INVENTORY_CODE, INVENTORY_NAME) values (3, 'SYR5', 'SYRINGE 5ML');" & vbLf &
            "insert into INVENTORY_USED (INVENTORY_USED_ID, APPOINTMENT_ID, INVENTORY_ID, INVENTORY_USED_QTY) values (10, 100, 1, 2);" & vbLf &
            "insert into INVENTORY_USED (INVENTORY_USED_ID, APPOINTMENT_ID, INVENTORY_ID, INVENTORY_USED_QTY) values (11, 101, 2, 1);" & vbLf &
            "insert into INVENTORY_USED (INVENTORY_USED_ID, APPOINTMENT_ID, INVENTORY_ID, INVENTORY_USED_QTY) values (12, 102, 3, 5);")
        Try
            ' The inventory-used data layer is itself the searchable object.
            Dim so As ISearchableObject = New AllDataObjects.InventoryUsedDBLayer()
            Dim rpt As New Report(so)
            rpt.selectObject.projections.Add(FieldNamed(so.GetPkFields(), "INVENTORY_USED_ID"))
            rpt.selectObject.projections.Add(FieldNamed(so.GetPkFields(), "INVENTORY_ID"))
            ' Passing True includes sub-item fields such as Inventory; its own Fields list picks
            ' the child table's columns.
            Dim inv As Field = so.GetSelectableFields(True).First(Function(f) f.DisplayName = "Inventory")
            Dim invFields As Fields = inv.SearchableObject.GetSelectableFields(False)
            inv.Fields.Add(FieldNamed(inv.SearchableObject.GetPkFields(), "INVENTORY_ID"))
            inv.Fields.Add(FieldNamed(invFields, "INVENTORY_NAME"))
            rpt.selectObject.projections.Add(inv)

            ' A second Inventory field, taken from the searchable fields, carries its own
            ' WhereObject. Added to whereObject.subitems, it filters the parent rows.
            Dim cond As Field = so.GetSearchableFields(True).First(Function(f) f.DisplayName = "Inventory")
            ' The pattern syr% matches the codes SYR and SYR5 but not BAND, so used rows 10 and 12
            ' remain.
            cond.WhereObject.conditions.Add(New SearchObject.SearchCondition(FieldNamed(cond.SearchableObject.GetSearchableFields(False), "INVENTORY_CODE"), [operator].Like, "syr%"))
            rpt.whereObject.subitems.Add(cond)

            Dim ds As DataSet = so.GetDataSet(rpt)
            Dim used As DataTable = ds.Tables("INVENTORY_USED")
            Assert.Equal(New Integer() {10, 12}, used.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("INVENTORY_USED_ID"))).OrderBy(Function(i) i).ToArray())
            ' The child table holds the consumables of the selected rows only, each under its row.
            Dim child As DataTable = ds.Tables("INVUSED_INV")
            Assert.Equal(2, child.Rows.Count)
            Dim rel As DataRelation = ds.Relations(0)
            Assert.Same(child, rel.ChildTable)
            For Each r As DataRow In used.Rows
                Dim expected As String = If(CInt(r("INVENTORY_USED_ID")) = 10, "SYRINGE", "SYRINGE 5ML")
                ' Child columns are named with the INVUSED_INV prefix followed by the field name.
                Assert.Equal(expected, Trim(CStr(r.GetChildRows(rel).Single()("INVUSED_INVINVENTORY_NAME"))))
            Next
        Finally
            ' The used rows are deleted before the inventory rows they point to.
            db.RunScript("delete from INVENTORY_USED;" & vbLf & "delete from INVENTORY;")
        End Try
    End Sub

End Class
