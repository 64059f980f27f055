' Inventory holds one stock item's fields and keeps two flags, new and dirty, that track whether
' it has a record ID yet and whether any field has changed. Each property setter follows the same
' order: compare the incoming value with the current one, store it, raise that field's own event,
' then the generic PropertyChanged, and finally mark the object dirty. InventoryCollection
' subscribes to PropertyChanged on every item it adds and turns each notification into a
' ListChanged ItemChanged for that item's index, so bound views refresh. getSearchableObject hands
' search code a new InventoryDBLayer when asked about this type.
Imports SearchObject
Imports HWSCommon
Public Class Inventory
    Implements ISearchableObjectProvider

    ''' <summary>
    ''' New instances start as new and clean; setters set dirty only after a real change, and the
    ''' Protected Friend helpers below let same-assembly or derived code set or reset both flags.
    ''' </summary>
    Private _isNew As Boolean = True
    Private _isDirty As Boolean = False

    ''' <summary>
    ''' Each per-field event is raised immediately before the generic PropertyChanged for the same
    ''' field, with a fresh EventArgs each time.
    ''' </summary>
    Public Event CodeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DescriptionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event NameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event TypeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ManufacturerChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SupplierChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event BatchNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CostPriceChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MarkupRateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MarkupAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event RetailPriceChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ROLQtyChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ReOrderLvlChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event QOHChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event LastPurchasedDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event IsDeletedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' This is the event InventoryCollection attaches to with AddHandler; its argument carries the
    ''' property name as a string.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

    ''' <summary>
    ''' Kept Protected so derived classes can raise PropertyChanged with their own property names.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyname As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyname))
    End Sub

#Region " Common to all widgets "
    Private mvarFavID As Int32 = -1
    ''' <summary>
    ''' Unlike the other settable fields, changing this quantity or favoriteID raises no event and
    ''' leaves the dirty flag untouched.
    ''' </summary>
    Private _qtyForFav As Integer = 1
    ''' <summary>
    ''' No ID is assigned here, so InventoryID keeps its initializer value of -1 until setId is
    ''' called.
    ''' </summary>
    Public Sub New()
        _isNew = True
        _isDirty = False
        mvarInvObjects = New InventoryCollection
    End Sub
    ''' <summary>
    ''' Marks the object as existing rather than new; fields keep their defaults, and filling them
    ''' through the properties afterwards sets dirty unless clearDirty is called once loading is
    ''' done.
    ''' </summary>
    Public Sub New(ByVal id As Int32)
        _InventoryID = id
        mvarInvObjects = New InventoryCollection
        _isNew = False
        _isDirty = False

    End Sub

    Public ReadOnly Property isNew() As Boolean
        Get
            Return _isNew
        End Get
    End Property
    Public ReadOnly Property isDirty() As Boolean
        Get
            Return _isDirty
        End Get
    End Property
    Public ReadOnly Property InventoryID() As Int32
        Get
            Return _InventoryID
        End Get
    End Property
    ''' <summary>
    ''' Returns a signed difference, not a Boolean: QOH 5 with ReOrderLvl 8 gives -3, equal values
    ''' give 0, so callers must test the sign.
    ''' </summary>
    Public ReadOnly Property isBelowROL() As Integer
        Get
            Return Me.QOH - Me.ReOrderLvl
        End Get
    End Property

    Public Property favoriteID() As Int32
        Get
            Return mvarFavID
        End Get
        Set(ByVal Value As Int32)
            mvarFavID = Value
        End Set
    End Property
    Public Property QtyForFav() As Integer
        Get
            Return _qtyForFav
        End Get
        Set(ByVal value As Integer)
            ' Skips the store when the value is unchanged; nothing else depends on this guard.
            If value = QtyForFav Then Return
            _qtyForFav = value
        End Set
    End Property


#End Region

#Region " Local Variable(s) to hold property value(s) "
    ''' <summary>
    ''' Holds -1 until the ID constructor or setId supplies a value.
    ''' </summary>
    Private _InventoryID As Integer = -1  'local copy
    Private _InventoryCode As String = "" 'local copy
    Private _InventoryName As String = ""
    Private _InventoryDescription As String = ""
    Private _InventoryType As String = "" 'local copy
    Private _InventoryManufacturer As String = "" 'local copy
    Private _InventorySupplier As String = "" 'local copy
    Private _InventoryBatchNo As String = "" 'local copy
    Private _InventoryUnit As String = "" 'local copy
    Private _InventoryCostPrice As Decimal = 0 'local copy
    Private _InventoryMarkupRate As Decimal = 0 'local copy
    Private _InventoryMarkupAmount As Decimal = 0 'local copy
    Private _InventoryRetailPrice As Decimal = 0 'local copy
    Private _InventoryReOrderLvl As Int32 = 0 'local copy
    Private _InventoryQOH As Int32 = 0 'local copy
    ''' <summary>
    ''' Nothing for a Date is Date.MinValue, so an item with no purchase recorded reports that value
    ''' rather than an empty date.
    ''' </summary>
    Private _InventoryLastPurchasedDate As Date = Nothing 'local copy
    Private _InventoryROLQty As Decimal = 0 'local copy

#End Region
    Private _IsDeleted As Boolean
    Private mvarInvObjects As InventoryCollection
#Region " Properties "
    ''' <summary>
    ''' The handlers for CodeChanged and PropertyChanged run before _isDirty is set, so a handler
    ''' reading isDirty during the first change still sees False.
    ''' </summary>
    Public Property Code() As String
        Get
            Code = Me._InventoryCode
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so changing only the case ("abc" to
            ' "ABC") exits here: the old casing is kept, no event fires and the object stays
            ' clean. StrComp also treats Nothing like an empty string, so assigning Nothing over
            ' "" is ignored.
            If StrComp(Value, Me.Code, CompareMethod.Text) = 0 Then Exit Property
            Me._InventoryCode = Value
            OnCodeChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = Me._InventoryName
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Name, CompareMethod.Text) = 0 Then Exit Property
            Me._InventoryName = Value
            OnNameChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property

    Public Property Description() As String
        Get
            Description = Me._InventoryDescription
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Description, CompareMethod.Text) = 0 Then Exit Property
            Me._InventoryDescription = Value
            OnDescriptionChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property Type() As String
        Get
            Type = Me._InventoryType
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Type, CompareMethod.Text) = 0 Then Exit Property
            Me._InventoryType = Value
            OnTypeChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property Manufacturer() As String
        Get
            Manufacturer = Me._InventoryManufacturer
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Manufacturer, CompareMethod.Text) = 0 Then Exit Property
            Me._InventoryManufacturer = Value
            OnManufacturerChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property Supplier() As String
        Get
            Supplier = Me._InventorySupplier
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Supplier, CompareMethod.Text) = 0 Then Exit Property
            Me._InventorySupplier = Value
            OnSupplierChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property BatchNo() As String
        Get
            BatchNo = Me._InventoryBatchNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.BatchNo, CompareMethod.Text) = 0 Then Exit Property
            Me._InventoryBatchNo = Value
            OnBatchNoChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property Unit() As String
        Get
            Unit = Me._InventoryUnit
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.Unit, CompareMethod.Text) = 0 Then Exit Property
            Me._InventoryUnit = Value
            OnUnitChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property CostPrice() As Decimal
        Get
            ' Only the getter rounds; the field keeps full precision. Decimal.Round rounds
            ' midpoints to even, so 2.345 reads as 2.34 and 2.355 as 2.36.
            CostPrice = Decimal.Round(Me._InventoryCostPrice, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' The comparison uses the rounded getter against the raw new value: with 10.004 stored
            ' the getter gives 10.00, so assigning 10.00 exits and 10.004 stays, while assigning
            ' 10.001 differs from 10.00 and is stored in full. MarkupRate, MarkupAmount,
            ' RetailPrice and ROLQty behave the same way.
            If Me.CostPrice = Value Then Exit Property
            Me._InventoryCostPrice = Value
            OnCostPriceChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property MarkupRate() As Decimal
        Get
            MarkupRate = Decimal.Round(Me._InventoryMarkupRate, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Me.MarkupRate = Value Then Exit Property
            Me._InventoryMarkupRate = Value
            OnMarkupRateChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property MarkupAmount() As Decimal
        Get
            MarkupAmount = Decimal.Round(Me._InventoryMarkupAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Me.MarkupAmount = Value Then Exit Property
            Me._InventoryMarkupAmount = Value
            OnMarkupAmountChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property RetailPrice() As Decimal
        Get
            RetailPrice = Decimal.Round(Me._InventoryRetailPrice, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Me.RetailPrice = Value Then Exit Property
            Me._InventoryRetailPrice = Value
            OnRetailPriceChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    ''' <summary>
    ''' ROLQty is a Decimal rounded to two places, while ReOrderLvl and QOH are whole Int32 values
    ''' compared exactly.
    ''' </summary>
    Public Property ROLQty() As Decimal
        Get
            ROLQty = Decimal.Round(Me._InventoryROLQty, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Me.ROLQty = Value Then Exit Property
            Me._InventoryROLQty = Value
            OnROLQtyChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property ReOrderLvl() As Int32
        Get
            ReOrderLvl = Me._InventoryReOrderLvl
        End Get
        Set(ByVal Value As Int32)
            If Me.ReOrderLvl = Value Then Exit Property
            Me._InventoryReOrderLvl = Value
            OnReOrderLvlChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property QOH() As Int32
        Get
            QOH = Me._InventoryQOH
        End Get
        Set(ByVal Value As Int32)
            If Me.QOH = Value Then Exit Property
            Me._InventoryQOH = Value
            OnQOHChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
    Public Property LastPurchasedDate() As Date
        Get
            LastPurchasedDate = Me._InventoryLastPurchasedDate
        End Get
        Set(ByVal Value As Date)
            ' Date equality compares the full value including time of day, so the same day with a
            ' different time counts as a change.
            If Value = Me.LastPurchasedDate Then Exit Property
            Me._InventoryLastPurchasedDate = Value
            OnLastPurchasedDateChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Setting this flag only marks the object; it stays in any InventoryCollection until removed.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            IsDeleted = Me._IsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If Value = Me.IsDeleted Then Exit Property
            Me._IsDeleted = Value
            OnIsDeletedChanged(New EventArgs())
            _isDirty = True
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Changes the ID without raising an event, setting dirty or clearing the new flag; clearNew
    ''' has to be called separately if the object should stop counting as new.
    ''' </summary>
    Public Sub setId(ByVal id As Int32)
        Me._InventoryID = id
    End Sub

    ''' <summary>
    ''' These four helpers touch only the flags and raise no events.
    ''' </summary>
    Protected Friend Sub makeDirty()
        Me._isDirty = True
    End Sub
    Protected Friend Sub makeNew()
        Me._isNew = True
    End Sub
    Protected Friend Sub clearNew()
        Me._isNew = False
    End Sub
    Protected Friend Sub clearDirty()
        Me._isDirty = False
    End Sub

    'property event procs
    Protected Sub OnCodeChanged(ByVal e As System.EventArgs)
        ' The string passed on must match the property name exactly, because it becomes
        ' PropertyChangedEventArgs.PropertyName for listeners such as InventoryCollection.
        RaiseEvent CodeChanged(Me, e)
        OnPropertyChangedMethod("Code")
    End Sub

    Protected Sub OnNameChanged(ByVal e As System.EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub
    Protected Sub OnDescriptionChanged(ByVal e As System.EventArgs)
        RaiseEvent DescriptionChanged(Me, e)
        OnPropertyChangedMethod("Description")
    End Sub

    Protected Sub OnTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent TypeChanged(Me, e)
        OnPropertyChangedMethod("Type")
    End Sub
    Protected Sub OnManufacturerChanged(ByVal e As System.EventArgs)
        RaiseEvent ManufacturerChanged(Me, e)
        OnPropertyChangedMethod("Manufacturer")
    End Sub
    Protected Sub OnSupplierChanged(ByVal e As System.EventArgs)
        RaiseEvent SupplierChanged(Me, e)
        OnPropertyChangedMethod("Supplier")
    End Sub
    Protected Sub OnBatchNoChanged(ByVal e As System.EventArgs)
        RaiseEvent BatchNoChanged(Me, e)
        OnPropertyChangedMethod("BatchNo")
    End Sub
    Protected Sub OnUnitChanged(ByVal e As System.EventArgs)
        RaiseEvent UnitChanged(Me, e)
        OnPropertyChangedMethod("Unit")
    End Sub
    Protected Sub OnCostPriceChanged(ByVal e As System.EventArgs)
        RaiseEvent CostPriceChanged(Me, e)
        OnPropertyChangedMethod("CostPrice")
    End Sub
    Protected Sub OnMarkupRateChanged(ByVal e As System.EventArgs)
        RaiseEvent MarkupRateChanged(Me, e)
        OnPropertyChangedMethod("MarkupRate")
    End Sub
    Protected Sub OnMarkupAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent MarkupAmountChanged(Me, e)
        OnPropertyChangedMethod("MarkupAmount")
    End Sub
    Protected Sub OnRetailPriceChanged(ByVal e As System.EventArgs)
        RaiseEvent RetailPriceChanged(Me, e)
        OnPropertyChangedMethod("RetailPrice")
    End Sub
    Protected Sub OnROLQtyChanged(ByVal e As System.EventArgs)
        RaiseEvent ROLQtyChanged(Me, e)
        OnPropertyChangedMethod("ROLQty")
    End Sub
    Protected Sub OnReOrderLvlChanged(ByVal e As System.EventArgs)
        RaiseEvent ReOrderLvlChanged(Me, e)
        OnPropertyChangedMethod("ReOrderLvl")
    End Sub
    Protected Sub OnQOHChanged(ByVal e As System.EventArgs)
        RaiseEvent QOHChanged(Me, e)
        OnPropertyChangedMethod("QOH")
    End Sub
    Protected Sub OnLastPurchasedDateChanged(ByVal e As System.EventArgs)
        RaiseEvent LastPurchasedDateChanged(Me, e)
        OnPropertyChangedMethod("LastPurchasedDate")
    End Sub
    Protected Sub OnIsDeletedChanged(ByVal e As System.EventArgs)
        RaiseEvent IsDeletedChanged(Me, e)
        OnPropertyChangedMethod("IsDeleted")
    End Sub
    ''' <summary>
    ''' Me.GetType() is the runtime type, so an Inventory asked about its own type or a subclass of
    ''' it gets a new InventoryDBLayer, while a derived instance asked about plain Inventory gets
    ''' Nothing. Or does not short-circuit, and a Nothing typ throws at typ.Equals.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        If typ.Equals(Me.GetType()) Or typ.IsSubclassOf(Me.GetType()) Then
            Return New InventoryDBLayer
        End If
        Return Nothing
    End Function
End Class

''' <summary>
''' Typed binding list of Inventory items that relays each item's property changes as list change
''' notifications.
''' </summary>
Public Class InventoryCollection
    Inherits HWSCommon.BindingListAdapter
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' DirectCast throws InvalidCastException if the underlying list holds anything that is not an
    ''' Inventory.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As Inventory
        Get
            Return DirectCast(List(index), Inventory)
        End Get
    End Property
    ''' <summary>
    ''' Only items added through this method or addNew get their PropertyChanged forwarded; items
    ''' placed in List directly raise no ItemChanged.
    ''' </summary>
    Public Overloads Sub add(ByVal i As Inventory)
        List.Add(i)
        AddHandler i.PropertyChanged, AddressOf Me.PropertyChanged
    End Sub
    Public Overloads Sub remove(ByVal i As Int32)
        ' The handler is detached before RemoveAt because Item(i) can no longer reach the item
        ' once it is gone.
        RemoveHandler Item(i).PropertyChanged, AddressOf Me.PropertyChanged
        List.RemoveAt(i)
    End Sub

    Public Overloads Sub remove(ByVal i As Inventory)
        ' IndexOf returns -1 for an item not in the list, and the index overload then fails on
        ' Item(-1) before anything is removed.
        remove(List.IndexOf(i))
    End Sub

    Public Overloads Function contains(ByVal code As String) As Boolean
        Dim i As Integer
        For i = 0 To List.Count - 1
            ' List(i) is typed as Object, so .code is resolved late-bound at run time; the scan
            ' stops at the first match and an empty list returns False.
            If List(i).code = code Then Return True
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Goes through add rather than List.Add so the new item is subscribed like any other and
    ''' starts new and clean.
    ''' </summary>
    Public Overrides Function addNew() As Object
        Dim Invn As New Inventory
        Me.add(Invn)
        Return Invn
    End Function
#Region "error handling code"
    Public Sub PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Try
            ' IndexOf locates the changed item so the ItemChanged event points at its row; a
            ' sender that is not an Inventory makes CType throw, which lands in the Catch.
            OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(CType(sender, Inventory))))
        Catch objException As Exception
            ' Exceptions are written to Trace and swallowed, so a failing ListChanged handler
            ' never propagates back into the property setter that raised the change.
            Trace.WriteLine("InventoryCollection:PropertyChanged:" + objException.Message)
        End Try
    End Sub
#End Region

End Class
