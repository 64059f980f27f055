' Loads rows of the inventory table into Inventory objects, writes them back through the
' INVENTORY_INSERT and INVENTORY_UPDATE procedures, and describes the INVENTORY table to the
' SearchObject search and report framework. Each shared data method borrows a handler from the
' DBPoolHandlerFactory singleton, runs a SQL string built by concatenation, and maps each row with
' setInventory or makeInvCollection. The handler is handed back in Finally. Lookups clear the
' dirty flag on what they load, and saveInventory uses the isNew and isDirty flags to choose
' between insert, update or nothing. The instance members implementing ISearchableObject supply
' the table name, key field, searchable fields and a child relation, and hand dataset and WHERE
' building to DataSetCreator.
Imports HWSCommon

Public Class InventoryDBLayer
    Implements SearchObject.ISearchableObject

#Region " Retrieve Functions "

    ''' <summary>
    ''' Returns the Inventory for one id. If no row matches, the loop never runs and Nothing is
    ''' returned. If several rows matched, the last one read would win.
    ''' </summary>
    Public Shared Function getInventoryById(ByVal id As Integer) As Inventory
        Dim inv As Inventory

        ' The Integer id is appended as plain digits, e.g. id 42 gives "select * from inventory
        ' where inventory_id =42".
        Dim strSQL As String = "select * from inventory where inventory_id =" & id

        Dim db As HWSCommon.IDBHandler
        Try
            ' The handler comes from the pool singleton and must be given back with freeDBHandler,
            ' which the Finally block does on every path.
            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = db.executeQry(strSQL)
            While reader.Read()
                inv = New Inventory(id)
                setInventory(reader, inv)
                ' Clearing the dirty flag after loading means the object starts with no pending
                ' changes, so saveInventory skips the update until a caller edits it.
                inv.clearDirty()
            End While

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryDBLayer Method: getInventoryById " & ex.Message)
            ' The caller only gets this generic message. The underlying driver message reaches the
            ' trace only when ErrorHandler.TraceBS is enabled.
            Throw New Exception("Could not retrieve inventory by ID! (InventoryDBLayer)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        End Try

        Return inv

    End Function

    ''' <summary>
    ''' vLike chooses between a LIKE match and exact equality on inventory_name. This method adds no
    ''' wildcard characters itself, so any pattern comes from name or from StringToDB.
    ''' </summary>
    Public Shared Function getInventoryByName(ByVal name As String, Optional ByVal vLike As Boolean = False) As InventoryCollection
        Dim invColl As InventoryCollection = New InventoryCollection
        Dim strSQL As String

        If vLike = True Then
            strSQL = "select * from inventory where inventory_name like " & HWSCommon.DBFunction.StringToDB(name, False, True, True)
        Else
            strSQL = "select * from inventory where inventory_name=" & HWSCommon.DBFunction.StringToDB(name, False, True, True)
        End If

        Dim db As HWSCommon.IDBHandler    ''Factory method to get resource needed

        Try

            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim inv As Inventory

            Dim reader As IDataReader = db.executeQry(strSQL)

            While reader.Read()

                ' The id is read from each row, because a name or pattern match can return many
                ' rows with different ids.
                inv = New Inventory(reader("inventory_id"))

                setInventory(reader, inv)
                inv.clearDirty()
                ' Every matching row becomes a separate clean Inventory. When nothing matches, the
                ' empty collection created above is returned.
                invColl.add(inv)

            End While

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryDBlayer Method: getInventorybyname " & ex.Message)
            Throw New Exception("Could not get inventory by name! (InventoryFactory)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        End Try

        Return invColl

    End Function

    ''Same as function above except that it gets inventory by code
    Public Shared Function getInventoryByCode(ByVal code As String, Optional ByVal vLike As Boolean = False) As InventoryCollection
        Dim invColl As InventoryCollection = New InventoryCollection
        Dim strSQL As String

        If vLike = True Then
            ' Same LIKE or equality choice as the name lookup, but on the inventory_code column.
            strSQL = "select * from inventory where inventory_code like " & HWSCommon.DBFunction.StringToDB(code, False, True, True)
        Else
            strSQL = "select * from inventory where inventory_code=" & HWSCommon.DBFunction.StringToDB(code, False, True, True)
        End If

        Dim db As HWSCommon.IDBHandler    ''Factory method to get resource needed

        Try

            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim inv As Inventory

            Dim reader As IDataReader = db.executeQry(strSQL)

            While reader.Read()

                inv = New Inventory(reader("inventory_id"))

                setInventory(reader, inv)
                inv.clearDirty()
                invColl.add(inv)

            End While

        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryDBlayer Method: getInventorybycode " & ex.Message)
            Throw New Exception("Could not get inventory by name! (InventoryFactory)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        End Try

        Return invColl

    End Function


    ''' <summary>
    ''' Persists one Inventory. A new object is inserted, an existing one is updated only when
    ''' dirty, and a Nothing argument or an unchanged object leaves the database untouched. The
    ''' function declares no return type and returns nothing meaningful.
    ''' </summary>
    Public Shared Function saveInventory(ByVal inv As Inventory)
        If inv Is Nothing Then  ' nothing to save
            Exit Function
        End If

        If inv.isNew = True Then ' case for Adding a new inventory
            ' The insert procedure is run through "select * from" so that its result row, carrying
            ' the new key, can be read back. The 16 arguments are positional and must stay in the
            ' procedure's parameter order.
            Dim strSQL As String = "select * from INVENTORY_INSERT("
            strSQL += HWSCommon.DBFunction.StringToDB(inv.Code, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.Name, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.Description, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.Type, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.Manufacturer, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.Supplier, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.BatchNo, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.Unit, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.CostPrice, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.MarkupRate, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.MarkupAmount, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.StringToDB(inv.RetailPrice, True, True, True) & ","
            strSQL += HWSCommon.DBFunction.IntToDB(inv.ReOrderLvl) & ","
            strSQL += HWSCommon.DBFunction.IntToDB(inv.QOH) & ","
            strSQL += HWSCommon.DBFunction.DateToDB(inv.LastPurchasedDate) & ","
            ' CInt rounds ROLQty to a whole number using round-half-to-even, e.g. 2.5 becomes 2
            ' and 3.5 becomes 4.
            strSQL += HWSCommon.DBFunction.IntToDB(CInt(inv.ROLQty))
            strSQL += ")"

            Dim db As HWSCommon.IDBHandler

            Try
                db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
                Dim reader As IDataReader = db.executeQry(strSQL)


                ' The first column of the returned row is taken as the new key. If no row comes
                ' back, the object keeps its new and dirty flags, and the next save tries another
                ' insert.
                If reader.Read() Then
                    inv.setId(CInt(reader(0)))
                    ' After a successful insert the in-memory Code gets an "INV" prefix, e.g.
                    ' "123" becomes "INV123", without re-reading the stored row. Later updates
                    ' never send Code, so this local value is not written back.
                    inv.Code = "INV" & inv.Code
                    ' Clearing the new flag moves later saves onto the update branch. Clearing the
                    ' dirty flag makes those saves do nothing until the object is edited again.
                    inv.clearNew()
                    inv.clearDirty()
                End If

            Catch ex As Exception
                HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
                ' A duplicate code is recognised only by finding the index name
                ' IND_I_INVENTORY_CODE anywhere in the driver's message, compared
                ' case-insensitively. InStr returns 0 when the text is absent.
                If InStr(ex.Message, "IND_I_INVENTORY_CODE", CompareMethod.Text) > 0 Then
                    Throw New Exception("Inventory Code already exists!")
                Else
                    Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryFactory Method: saveInventory " & ex.Message)
                    Throw New Exception("Error occurred in adding a new inventory!")
                End If
            Finally
                HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
            End Try

        Else
            ' An object that is neither new nor dirty falls through both branches, so no statement
            ' is sent.
            If inv.isDirty = True Then
                ''update here
                Dim strSQL As String = "execute procedure INVENTORY_UPDATE("
                strSQL += inv.InventoryID & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.Name, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.Description, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.Type, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.Manufacturer, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.Supplier, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.BatchNo, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.Unit, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.CostPrice, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.MarkupRate, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.MarkupAmount, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.StringToDB(inv.RetailPrice, True, True, True) & ","
                strSQL += HWSCommon.DBFunction.IntToDB(inv.ReOrderLvl) & ","
                strSQL += HWSCommon.DBFunction.IntToDB(inv.QOH) & ","
                strSQL += HWSCommon.DBFunction.DateToDB(inv.LastPurchasedDate) & ","
                strSQL += HWSCommon.DBFunction.IntToDB(CInt(inv.ROLQty)) & ","
                strSQL += HWSCommon.DBFunction.BoolToDB(inv.IsDeleted)
                strSQL += ")"

                Dim db As HWSCommon.IDBHandler

                Try

                    db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
                    db.executeCmd(strSQL)

                Catch ex As Exception
                    HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)

                    If InStr(ex.Message, "IND_I_INVENTORY_CODE", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryFactory Method: saveInventory " & ex.Message)
                        Throw New Exception("Inventory Code already exists!")
                    ElseIf InStr(ex.Message, "QOH", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryFactory Method: saveInventory " & ex.Message)
                        Throw New Exception("QOH cannot be updated to be negative.")
                    Else
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: InventoryFactory Method: saveInventory " & ex.Message)
                        Throw New Exception("Error occurred in updating inventory!")
                    End If
                Finally
                    HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)

                End Try
                ' This line is reached only when the command succeeded, because every catch path
                ' rethrows. A failed update therefore leaves the object dirty for a retry.
                inv.clearDirty()
            End If ''end of updating
        End If
    End Function

    ''' <summary>
    ''' Copies one reader row into an existing Inventory and normalises numbers. A price field is
    ''' replaced with 0 only when DBToSng yields exactly -1, while the integer fields turn any value
    ''' at or below 0 into 0. For example, QOH -3 loads as 0, but a cost of -2.5 stays -2.5.
    ''' </summary>
    Private Shared Sub setInventory(ByVal reader As IDataReader, ByVal i As Inventory)

        i.setId(reader("inventory_id"))
        i.Code = DBFunction.DBtoString(reader("inventory_code").ToString())
        i.Name = DBFunction.DBtoString(reader("inventory_name").ToString())
        i.Description = DBFunction.DBtoString(reader("inventory_description").ToString())
        i.Type = DBFunction.DBtoString(reader("inventory_type").ToString())
        i.Manufacturer = DBFunction.DBtoString(reader("inventory_manufacturer").ToString())
        i.Supplier = DBFunction.DBtoString(reader("inventory_supplier").ToString())
        i.BatchNo = DBFunction.DBtoString(reader("inventory_batch_no").ToString())
        i.Unit = DBFunction.DBtoString(reader("inventory_unit").ToString())
        i.CostPrice = DBFunction.DBToSng(reader, "inventory_cost_price", False)

        If i.CostPrice = -1 Then
            i.CostPrice = 0
        End If
        i.MarkupRate = DBFunction.DBToSng(reader, "inventory_markup_rate", False)

        If i.MarkupRate = -1 Then
            i.MarkupRate = 0
        End If
        i.MarkupAmount = DBFunction.DBToSng(reader, "inventory_markup_amount", False)

        If i.MarkupAmount = -1 Then
            i.MarkupAmount = 0
        End If
        i.RetailPrice = DBFunction.DBToSng(reader, "inventory_retail_price", False)

        If i.RetailPrice = -1 Then
            i.RetailPrice = 0
        End If
        i.ReOrderLvl = DBFunction.DBToInt(reader, "inventory_reorder_level", False)

        If i.ReOrderLvl <= 0 Then
            i.ReOrderLvl = 0
        End If

        ' The reorder quantity is read as an integer and widened to Decimal, so a fractional value
        ' is never produced on load.
        i.ROLQty = CDec(DBFunction.DBToInt(reader, "inventory_reorder_qty", False))

        If i.ROLQty <= 0 Then
            i.ROLQty = 0
        End If

        i.QOH = DBFunction.DBToInt(reader, "inventory_qoh", False)

        If i.QOH <= 0 Then
            i.QOH = 0
        End If
        ' Date and boolean conversion, including how a null column is treated, is left entirely to
        ' DBFunction.
        i.LastPurchasedDate = DBFunction.DBToDate(reader("inventory_last_purchased_date"))

        i.IsDeleted = DBFunction.DBToBool(reader("INVENTORY_DELETED"))
    End Sub

#End Region

    ''' <summary>
    ''' Returns every row of the table, including rows whose INVENTORY_DELETED flag is set, because
    ''' the query has no WHERE clause. Objects come from makeInvCollection, which does not call
    ''' clearDirty as the single lookups do.
    ''' </summary>
    Public Shared Function getAllInventoryObjects() As InventoryCollection
        Dim invColl As InventoryCollection
        Dim strSQL As String = "SELECT * FROM Inventory"
        Dim db As HWSCommon.IDBHandler
        Try
            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader = db.executeQry(strSQL)
            invColl = makeInvCollection(reader)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "InventoryDBLayer: getAllInventoryObjects: " & ex.Message)
            ' Unlike the lookups, which wrap errors in a generic message, this method rethrows the
            ' caught exception object itself after tracing it.
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db)
        End Try
        Return invColl
    End Function
    ''' <summary>
    ''' Reads the given reader to its end and returns an InventoryCollection typed as Object, since
    ''' the function has no As clause. The per-row mapping repeats setInventory field for field, so
    ''' a column or normalisation change must be made in both places.
    ''' </summary>
    Public Shared Function makeInvCollection(ByVal reader As IDataReader)
        Try
            Dim invColl As New InventoryCollection
            While reader.Read()
                ' The id is passed to the constructor and then set again with setId, matching what
                ' setInventory does for the other lookups.
                Dim inv As Inventory = New Inventory(CInt(reader("inventory_id")))
                inv.setId(CInt(reader("inventory_id")))
                inv.Code = DBFunction.DBtoString(reader("inventory_CODE").ToString())
                inv.Name = DBFunction.DBtoString(reader("inventory_name").ToString())
                inv.Description = DBFunction.DBtoString(reader("inventory_description").ToString())
                inv.Type = DBFunction.DBtoString(reader("inventory_type").ToString())
                inv.Manufacturer = DBFunction.DBtoString(reader("inventory_manufacturer").ToString())
                inv.Supplier = DBFunction.DBtoString(reader("inventory_supplier").ToString())
                inv.BatchNo = DBFunction.DBtoString(reader("inventory_batch_no").ToString())
                inv.Unit = DBFunction.DBtoString(reader("inventory_unit").ToString())
                inv.CostPrice = DBFunction.DBToSng(reader, "inventory_cost_price", False)

                If inv.CostPrice = -1 Then
                    inv.CostPrice = 0
                End If
                inv.MarkupRate = DBFunction.DBToSng(reader, "inventory_markup_rate", False)

                If inv.MarkupRate = -1 Then
                    inv.MarkupRate = 0
                End If
                inv.MarkupAmount = DBFunction.DBToSng(reader, "inventory_markup_amount", False)

                If inv.MarkupAmount = -1 Then
                    inv.MarkupAmount = 0
                End If
                inv.RetailPrice = DBFunction.DBToSng(reader, "inventory_retail_price", False)

                If inv.RetailPrice = -1 Then
                    inv.RetailPrice = 0
                End If
                inv.ReOrderLvl = DBFunction.DBToInt(reader, "inventory_reorder_level", False)

                If inv.ReOrderLvl <= 0 Then
                    inv.ReOrderLvl = 0
                End If

                inv.ROLQty = CDec(DBFunction.DBToInt(reader, "inventory_reorder_qty", False))

                If inv.ROLQty <= 0 Then
                    inv.ROLQty = 0
                End If
                inv.QOH = DBFunction.DBToInt(reader, "inventory_qoh", False)

                If inv.QOH <= 0 Then
                    inv.QOH = 0
                End If
                inv.LastPurchasedDate = DBFunction.DBToDate(reader("inventory_last_purchased_date"))

                inv.IsDeleted = DBFunction.DBToBool(reader("INVENTORY_DELETED"))
                invColl.add(inv)

            End While
            Return invColl
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "InventoryDBLayer: makeInvCollection: " & ex.Message)
            ' The reader is not closed here. Its owner is the caller that created it.
            Throw ex
        End Try
    End Function
#Region "ISearchableObject Members"

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            ' Label the search framework shows for this object type.
            Return "Inventory"
        End Get
    End Property

    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Inventory)
        End Get
    End Property

    Public ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            ' This one table name is reused below as both TableName and XmlTableName of every
            ' field except the child relation, whose TableName differs.
            Return "INVENTORY"
        End Get
    End Property

    ''' <summary>
    ''' A new DataSetCreator is created on every call, so no state carries over between reports.
    ''' </summary>
    Public Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator
        Return dsc.GetDataSet(rpt)
    End Function

    ''' <summary>
    ''' The mandatory fields are exactly the primary-key fields, so INVENTORY_ID is always part of a
    ''' report.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Return GetPkFields()
    End Function

    ''' <summary>
    ''' The key is the single numeric column INVENTORY_ID.
    ''' </summary>
    Public Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim fields As New SearchObject.Fields
        Dim f As New SearchObject.Field

        f.DBFieldName = "INVENTORY_ID"
        f.DisplayName = "InventoryID"
        f.DefaultHeaderName = "InventoryID"
        f.FieldType = SearchObject.FieldType.NumberField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_ID"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        Return fields
    End Function

    ''' <summary>
    ''' Fields are added in a fixed order, which is the order the framework receives them in. One
    ''' variable is reused, but a New Field is assigned before each block, so each entry is a
    ''' distinct object rather than repeated edits of the first.
    ''' </summary>
    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim fields As New SearchObject.Fields
        Dim f As New SearchObject.Field

        f.DBFieldName = "INVENTORY_CODE"
        f.DisplayName = "Code"
        f.DefaultHeaderName = "Code"
        f.FieldType = SearchObject.FieldType.TextField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_CODE"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        ' Without this fresh instance, the next block would overwrite the Code field already in
        ' the list.
        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_NAME"
        f.DisplayName = "Name"
        f.DefaultHeaderName = "Name"
        f.FieldType = SearchObject.FieldType.TextField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_NAME"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_DESCRIPTION"
        f.DisplayName = "Description"
        f.DefaultHeaderName = "Description"
        f.FieldType = SearchObject.FieldType.TextField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_DESCRIPTION"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_MANUFACTURER"
        f.DisplayName = "Manufacturer"
        f.DefaultHeaderName = "Manufacturer"
        f.FieldType = SearchObject.FieldType.TextField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_MANUFACTURER"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_SUPPLIER"
        f.DisplayName = "Supplier"
        f.DefaultHeaderName = "Supplier"
        f.FieldType = SearchObject.FieldType.TextField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_SUPPLIER"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_BATCH_NO"
        f.DisplayName = "Batch No"
        f.DefaultHeaderName = "Batch No"
        f.FieldType = SearchObject.FieldType.TextField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_BATCH_NO"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_UNIT"
        f.DisplayName = "Unit"
        f.DefaultHeaderName = "Unit"
        f.FieldType = SearchObject.FieldType.TextField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_UNIT"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_COST_PRICE"
        f.DisplayName = "Cost Price"
        f.DefaultHeaderName = "Cost Price"
        f.FieldType = SearchObject.FieldType.AmountField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_COST_PRICE"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_MARKUP_RATE"
        f.DisplayName = "Markup Rate"
        f.DefaultHeaderName = "Markup Rate"
        f.FieldType = SearchObject.FieldType.AmountField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_MARKUP_RATE"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_MARKUP_AMOUNT"
        f.DisplayName = "Markup Amt"
        f.DefaultHeaderName = "Markup Amt"
        f.FieldType = SearchObject.FieldType.AmountField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_MARKUP_AMOUNT"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_RETAIL_PRICE"
        f.DisplayName = "Price"
        f.DefaultHeaderName = "Price"
        f.FieldType = SearchObject.FieldType.AmountField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_RETAIL_PRICE"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_REORDER_LEVEL"
        f.DisplayName = "Reorder Level"
        f.DefaultHeaderName = "Reorder Level"
        f.FieldType = SearchObject.FieldType.NumberField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_REORDER_LEVEL"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_QOH"
        f.DisplayName = "Qty On Hand"
        ' The long label appears in field pickers, and the short header "QOH" is used as the
        ' default column heading.
        f.DefaultHeaderName = "QOH"
        f.FieldType = SearchObject.FieldType.NumberField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_QOH"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_LAST_PURCHASED_DATE"
        f.DisplayName = "Last Purchase Date"
        f.DefaultHeaderName = "LPD"
        f.FieldType = SearchObject.FieldType.DateField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_LAST_PURCHASED_DATE"
        f.XmlTableName = Me.TableName

        fields.Add(f)

        f = New SearchObject.Field

        f.DBFieldName = "INVENTORY_REORDER_QTY"
        f.DisplayName = "Reorder Qty"
        f.DefaultHeaderName = "Reorder Qty"
        f.FieldType = SearchObject.FieldType.NumberField
        f.TableName = Me.TableName
        f.XmlName = "INVENTORY_REORDER_QTY"
        f.XmlTableName = Me.TableName

        fields.Add(f)
        ''-- Work with the children here.

        If getChildren Then

            ' This entry describes a relation, not a column, which is why DBFieldName is empty. It
            ' joins INVENTORY_ID on this table to INVENTORY_ID on INVENTORY_USED.
            f = New SearchObject.Field
            With f
                .DBFieldName = ""
                .DisplayName = "Inventory Used" ' gets its name as object in the relation
                .FieldType = SearchObject.FieldType.SingleObjectReferenceField
                .RelationName = "INV_INVUSED"
                .MyJoinFields = New String() {"INVENTORY_ID"}
                .RelJoinFields = New String() {"INVENTORY_ID"}
                ' The child's own searchable description is obtained by casting a fresh
                ' InventoryUsed to ISearchableObjectProvider and asking it for the InventoryUsed
                ' type.
                .SearchableObject = CType(New InventoryUsed, SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(InventoryUsed))
                .SubItemType = SearchObject.SubItemType.One
                ' TableName points to the child table, while XmlTableName below stays on
                ' INVENTORY, so the relation sits under the parent in XML.
                .TableName = "INVENTORY_USED" ' this is the table name needed 
                .XmlName = "INV_INVUSED"
                .XmlTableName = Me.TableName
            End With

            fields.Add(f)

        End If
        Return fields
    End Function

    ''' <summary>
    ''' Every searchable field is also selectable, including the optional child relation.
    ''' </summary>
    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return Me.GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' The WHERE text is built by DataSetCreator from the report and scoped to the INVENTORY table.
    ''' </summary>
    Public Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator
        Return dsc.getWhereCond(rpt, Me.TableName)
    End Function

#End Region

End Class
