Imports HWSCommon
Imports SearchObject

''' <summary>
''' The part of a payment that goes to one bill line (BILL_ITEM_PAYMENT row), with its share of
''' the line's GST, which PaymentDBLayer works out when it stores the row.
''' </summary>
Public Class BillItemPay
    Implements ISearchableObjectProvider

    ''' <summary>
    ''' Key and amount fields of one allocation; each setter below marks the object dirty only when
    ''' the stored value really changes.
    ''' </summary>
    Private mvarBillID As Integer
    Private mvarServiceID As Integer
    Private mvarBillLineID As Integer
    Private mvarPaymentID As Integer
    Private mvarPaymentSequence As Integer
    Private mvarAmount As Decimal
    Private mvarGST As Decimal
    ''' <summary>
    ''' Starts True, so a freshly built allocation counts as not yet stored; only ClearNew turns it
    ''' off, and nothing in this class turns it back on.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' Starts False and is raised by the setters alone; ClearDirty is the only way to lower it.
    ''' </summary>
    Private mvarIsDirty As Boolean

    Public Property BillID() As Integer
        Get
            Return mvarBillID
        End Get
        Set(ByVal Value As Integer)
            ' The comparison keeps the dirty flag accurate: setting BillID from 5 to 5 changes
            ' nothing, while 5 to 6 stores 6 and raises the flag.
            If mvarBillID <> Value Then
                mvarBillID = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ServiceID() As Integer
        Get
            Return mvarServiceID
        End Get
        Set(ByVal Value As Integer)
            If mvarServiceID <> Value Then
                mvarServiceID = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property BillLineID() As Integer
        Get
            Return mvarBillLineID
        End Get
        Set(ByVal Value As Integer)
            If mvarBillLineID <> Value Then
                mvarBillLineID = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaymentID() As Integer
        Get
            Return mvarPaymentID
        End Get
        Set(ByVal Value As Integer)
            If mvarPaymentID <> Value Then
                mvarPaymentID = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaymentSequence() As Integer
        Get
            Return mvarPaymentSequence
        End Get
        Set(ByVal Value As Integer)
            If mvarPaymentSequence <> Value Then
                mvarPaymentSequence = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return mvarAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal equality compares values, so changing Amount from 10.0 to 10.00 leaves the
            ' object clean, while 10.00 to 10.01 marks it dirty.
            If mvarAmount <> Value Then
                mvarAmount = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property GST() As Decimal
        Get
            Return mvarGST
        End Get
        Set(ByVal Value As Decimal)
            If mvarGST <> Value Then
                mvarGST = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Clears only the new flag and leaves the dirty flag as it is, so the two flags are cleared
    ''' separately.
    ''' </summary>
    Public Sub ClearNew()
        mvarIsNew = False
    End Sub

    Public Sub ClearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Hands back a fresh BillItemPayDBLayer whatever type is asked for; typ is not looked at.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As ISearchableObject Implements ISearchableObjectProvider.getSearchableObject
        Return New BillItemPayDBLayer()
    End Function
End Class

''' <summary>
''' The allocations of a payment to bill lines (Payment.ItemPays).
''' </summary>
Public Class BillItemPays
    Inherits BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As BillItemPay
        Get
            ' Casts the stored entry back to BillItemPay, so entries put in through these typed
            ' members come back typed.
            Return CType(List(index), BillItemPay)
        End Get
    End Property

    Public Overloads Sub Add(ByVal item As BillItemPay)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As BillItemPay)
        List.Remove(item)
    End Sub

    ''' <summary>
    ''' Builds a blank allocation, with all keys and amounts zero, IsNew True and IsDirty False, and
    ''' adds it through the typed Add, so a bound grid's new row is a real BillItemPay.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New BillItemPay
        Add(item)
        Return item
    End Function
End Class

''' <summary>
''' Describes the BILL_ITEM_PAYMENT table to the search and report tool (the payment's
''' allocations, joined to PAYMENT on PAYMENT_ID).
''' </summary>
Public Class BillItemPayDBLayer
    Implements ISearchableObject

    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            Return "Bill Item Pay"
        End Get
    End Property

    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            Return GetType(BillItemPay)
        End Get
    End Property

    Public ReadOnly Property TableName() As String Implements ISearchableObject.TableName
        Get
            Return "BILL_ITEM_PAYMENT"
        End Get
    End Property

    Public Function GetDataSet(ByVal rpt As Report) As System.Data.DataSet Implements ISearchableObject.GetDataSet
        ' Passes the report straight to DataSetCreator to build the data set.
        Dim dsc As New DataSetCreator()
        Return dsc.GetDataSet(rpt)
    End Function

    Public Function GetMandatoryFields() As Fields Implements ISearchableObject.GetMandatoryFields
        ' Starts from GetPkFields, which builds a new Fields on each call, so adding BILL_ID and
        ' BILL_LINE_ID here leaves the key list itself at its one field, PAYMENT_ID.
        Dim flds As Fields = GetPkFields()
        flds.Add(makeField("BILL_ID", "BillID", FieldType.IntegerField))
        flds.Add(makeField("BILL_LINE_ID", "BillLineID", FieldType.IntegerField))
        Return flds
    End Function

    Public Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim flds As New Fields
        flds.Add(makeField("PAYMENT_ID", "PaymentID", FieldType.IntegerField))
        Return flds
    End Function

    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSearchableFields
        ' getChildren is not used: the same two fields come back either way, and the amount is
        ' marked NoType while SERVICE_ID is an integer field.
        Dim flds As New Fields
        flds.Add(makeField("BILL_ITEM_PAYMENT_AMOUNT", "Amount", FieldType.NoType))
        flds.Add(makeField("SERVICE_ID", "ServiceID", FieldType.IntegerField))
        Return flds
    End Function

    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSelectableFields
        ' Every searchable field can also be selected, and the same getChildren value is passed
        ' on.
        Return GetSearchableFields(getChildren)
    End Function

    Public Function GetWhereCond(ByVal rpt As Report) As String Implements ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator()
        ' Passes TableName so the condition DataSetCreator builds is for BILL_ITEM_PAYMENT.
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    Private Function makeField(ByVal dbName As String, ByVal display As String, ByVal typ As FieldType) As Field
        ' The database column name also serves as the XML name, and the display name as the
        ' default header; both table names come from TableName, so every field made here belongs
        ' to BILL_ITEM_PAYMENT.
        Dim fld As New Field
        fld.DBFieldName = dbName
        fld.DisplayName = display
        fld.DefaultHeaderName = display
        fld.FieldType = typ
        fld.TableName = TableName
        fld.XmlName = dbName
        fld.XmlTableName = TableName
        Return fld
    End Function
End Class
