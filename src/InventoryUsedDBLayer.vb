' Describes the INVENTORY_USED table to the SearchObject framework: its display text, object type,
' key fields, searchable columns and links to related tables, with data and where clauses produced
' by DataSetCreator. GetPkFields supplies the key columns, and GetMandatoryFields appends
' APPOINTMENT_ID to them. GetSearchableFields lists the plain columns and, when asked, sub-item
' fields that join to APPOINTMENT and INVENTORY through those types' own searchable objects.
Option Explicit On
Option Strict On


Imports SearchObject
Imports System.Xml.Serialization


Public Class InventoryUsedDBLayer
    Implements SearchObject.ISearchableObject

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Inventory Used"
        End Get
    End Property
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(InventoryUsed)
        End Get
    End Property

    Public ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "INVENTORY_USED"
        End Get
    End Property

    ''' <summary>
    ''' Fetching the data is handed to a new DataSetCreator, and this class passes only the report.
    ''' </summary>
    Public Function GetDataSet(ByVal rpt As Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator()
        Return dsc.GetDataSet(rpt)

    End Function


    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        ' Starting from a fresh GetPkFields list means the result is INVENTORY_USED_ID,
        ' INVENTORY_ID, then APPOINTMENT_ID.
        Dim flds As Fields = GetPkFields()
        Dim fld As Field
        fld = New Field
        fld.DBFieldName = "APPOINTMENT_ID"
        fld.DisplayName = ""
        fld.FieldType = FieldType.NoType
        fld.TableName = TableName
        fld.DefaultHeaderName = ""
        fld.XmlName = "APPOINTMENT_ID"
        fld.XmlTableName = TableName
        flds.Add(fld)
        Return flds
    End Function

    Public Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        ' Each call builds new Field objects, so a caller can change the returned list without
        ' affecting later calls.
        Dim flds As New SearchObject.Fields
        Dim fld As New Field

        fld.DBFieldName = "INVENTORY_USED_ID"
        fld.DisplayName = "InventoryUsedID"
        fld.DefaultHeaderName = "InventoryUsedID"
        fld.FieldType = FieldType.NoType
        fld.TableName = TableName
        fld.XmlName = "INVENTORY_USED_ID"
        fld.XmlTableName = TableName
        flds.Add(fld)

        ' fld is pointed at a new Field rather than reused, because the list holds the reference
        ' and changing the old one would alter the entry already added.
        fld = New Field
        fld.DBFieldName = "INVENTORY_ID"
        fld.DisplayName = "InventoryID"
        fld.DefaultHeaderName = "InventoryID"
        fld.FieldType = FieldType.NoType
        fld.TableName = TableName
        fld.XmlName = "INVENTORY_ID"
        fld.XmlTableName = TableName
        flds.Add(fld)

        Return flds
    End Function

    ''' <summary>
    ''' With getChildren False the result is just the three column fields, and with True the two
    ''' sub-item fields follow them.
    ''' </summary>
    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim flds As New SearchObject.Fields
        Dim fld As Field
        fld = New Field
        fld.DBFieldName = "INVENTORY_USED_QTY"
        fld.DisplayName = "Qty"
        fld.DefaultHeaderName = "Qty"
        fld.FieldType = FieldType.NoType
        fld.TableName = Me.TableName
        fld.XmlName = "INVENTORY_USED_QTY"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)


        fld = New Field
        fld.DBFieldName = "INVENTORY_USED_BY_CODE"
        fld.DisplayName = "Used By"
        fld.DefaultHeaderName = "Used By"
        ' The text columns use FieldType.String, while Qty above uses NoType.
        fld.FieldType = FieldType.String
        fld.TableName = Me.TableName
        fld.XmlName = "INVENTORY_USED_BY_CODE"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        fld = New Field
        fld.DBFieldName = "INVENTORY_USED_COMMENTS"
        fld.DisplayName = "Comments"
        fld.DefaultHeaderName = "Comments"
        fld.FieldType = FieldType.String
        fld.TableName = Me.TableName
        fld.XmlName = "INVENTORY_USED_COMMENTS"
        fld.XmlTableName = Me.TableName
        flds.Add(fld)

        ' Sub-item fields have an empty DBFieldName and join this table's key column to the column
        ' of the same name in the related table.
        If getChildren Then
            fld = New Field
            fld.DBFieldName = ""
            fld.DisplayName = "Appointment"
            fld.FieldType = FieldType.SubItem
            fld.RelationName = "INVUSED_APP"
            fld.MyJoinFields = New String() {"APPOINTMENT_ID"}
            fld.RelJoinFields = New String() {"APPOINTMENT_ID"}
            ' A new Appointment is created only to reach its provider method, which supplies the
            ' related searchable object.
            fld.SearchableObject = CType(New Appointment, ISearchableObjectProvider).getSearchableObject(GetType(Appointment))
            fld.SubItemType = SearchObject.SubItemType.Child
            fld.TableName = "APPOINTMENT"
            fld.XmlName = "INVUSED_APP"
            ' XmlTableName stays this table even though TableName names the related one.
            fld.XmlTableName = Me.TableName
            flds.Add(fld)
            fld = New Field
            fld.DBFieldName = ""
            fld.DisplayName = "Inventory"
            fld.FieldType = FieldType.SubItem
            fld.RelationName = "INVUSED_INV"
            fld.MyJoinFields = New String() {"INVENTORY_ID"}
            fld.RelJoinFields = New String() {"INVENTORY_ID"}
            fld.SearchableObject = CType(New Inventory, ISearchableObjectProvider).getSearchableObject(GetType(Inventory))
            fld.SubItemType = SearchObject.SubItemType.Child
            fld.TableName = "INVENTORY"
            fld.XmlName = "INVUSED_INV"
            fld.XmlTableName = Me.TableName
            flds.Add(fld)
        End If
        Return flds
    End Function

    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        ' Selectable fields are exactly the searchable fields, and children are included unless
        ' getChildren is False.
        Return GetSearchableFields(getChildren)

    End Function

    Public Function GetWhereCond(ByVal rpt As Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator()
        ' Passing TableName makes the condition target INVENTORY_USED, and a new DataSetCreator is
        ' built on each call.
        Return dsc.getWhereCond(rpt, TableName)
    End Function
End Class
