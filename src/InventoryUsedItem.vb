Option Compare Text

''' <summary>
''' One stock item used in an appointment (INVENTORY_USED row), with the code and retail price of
''' the inventory item it refers to. Held by Appointment.InventoryUsedItems.
''' </summary>
Public Class InventoryUsedItem
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' Ids start at -1 until assigned; ID has no setter and changes only through setID, and the
    ''' inventory and appointment ids can also be set through setInvID and setAppID, which raise no
    ''' events.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarInvUsedID As Integer = -1
    Private mvarInvID As Integer = -1
    Private mvarAppID As Integer = -1
    Private mvarCode As String
    Private mvarRetailPrice As Decimal
    ''' <summary>
    ''' A new row counts one unit until QTY is changed.
    ''' </summary>
    Private mvarQTY As Integer = 1
    Private mvarUsedByCode As String
    Private mvarComments As String

    ''' <summary>
    ''' Set by any setter that stores a different value; cleared only by clearDirty, or put back to
    ''' its snapshot by CancelEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A record starts as new until clearNew is called, which is expected after it has been stored.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    'Editing Variables
    Private mIsEditableDirty As Boolean = False
    'Local variables to store current status of Business Object
    Private mID As Integer
    Private mInvUsedID As Integer
    Private mInvID As Integer
    Private mAppID As Integer
    Private mCode As String
    Private mRetailPrice As Decimal
    Private mQTY As Integer
    Private mUsedByCode As String
    Private mComments As String
    ''' <summary>
    ''' The flags are part of the snapshot, so cancelling an edit also undoes IsDirty being set
    ''' during it.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' True from SaveState until EndEdit, RestoreState or a cancelled new row; while True,
    ''' PropertyChanged is not raised.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, which decides whether CancelEdit removes the row or
    ''' restores it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' PropertyChanged and RemoveMe are the two events InventoryUsedItems subscribes to when the
    ''' item is added.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    Public Event InvUsedIDChanged As System.EventHandler
    Public Event InvIDChanged As System.EventHandler
    Public Event AppIDChanged As System.EventHandler
    Public Event CodeChanged As System.EventHandler
    Public Event RetailPriceChanged As System.EventHandler
    Public Event QTYChanged As System.EventHandler
    Public Event UsedByCodeChanged As System.EventHandler
    Public Event CommentsChanged As System.EventHandler

    Protected Sub OnPropertyChanged( _
            ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, PropertyChanged is held back so a bound grid does not refresh
        ' after every field. EndEdit raises one "All" notification instead. The per-field events
        ' still fire during the edit.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    Protected Sub OnRemoveMe( _
            ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each On...Changed raises the field's own event first and then PropertyChanged with the
    ''' property name, which OnPropertyChanged holds back during an edit.
    ''' </summary>
    Protected Sub OnInvUsedIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent InvUsedIDChanged(Me, e)
        OnPropertyChangedMethod("InvUsedID")
    End Sub
    Protected Sub OnInvIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent InvIDChanged(Me, e)
        OnPropertyChangedMethod("InvID")
    End Sub
    Protected Sub OnAppIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent AppIDChanged(Me, e)
        OnPropertyChangedMethod("AppID")
    End Sub
    Protected Sub OnCodeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent CodeChanged(Me, e)
        OnPropertyChangedMethod("Code")
    End Sub
    Protected Sub OnRetailPriceChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RetailPriceChanged(Me, e)
        OnPropertyChangedMethod("RetailPrice")
    End Sub
    Protected Sub OnQTYChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent QTYChanged(Me, e)
        OnPropertyChangedMethod("QTY")
    End Sub
    Protected Sub OnUsedByCodeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent UsedByCodeChanged(Me, e)
        OnPropertyChangedMethod("UsedByCode")
    End Sub
    Protected Sub OnCommentsChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent CommentsChanged(Me, e)
        OnPropertyChangedMethod("Comments")
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            ID = mvarID
        End Get
    End Property

    Public Property InvUsedID() As Integer
        Get
            InvUsedID = mvarInvUsedID
        End Get
        Set(ByVal Value As Integer)
            ' Only a different value is stored and notified; setting the current value again
            ' leaves IsDirty and the events untouched. The same pattern holds for every setter
            ' below.
            If mvarInvUsedID <> Value Then
                mvarInvUsedID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnInvUsedIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property InvID() As Integer
        Get
            InvID = mvarInvID
        End Get
        Set(ByVal Value As Integer)
            If mvarInvID <> Value Then
                mvarInvID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnInvIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property AppID() As Integer
        Get
            AppID = mvarAppID
        End Get
        Set(ByVal Value As Integer)
            If mvarAppID <> Value Then
                mvarAppID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Code() As String
        Get
            Code = mvarCode
        End Get
        Set(ByVal Value As String)
            ' With Option Compare Text, StrComp ignores case and treats Nothing like an empty
            ' string, so changing Code from "abc" to "ABC", or from Nothing to "", is not a
            ' change: the old value stays and nothing is raised.
            If StrComp(mvarCode, Value) <> 0 Then
                mvarCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property RetailPrice() As Decimal
        Get
            RetailPrice = mvarRetailPrice
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal equality ignores scale, so setting 10.00 over 10 is not a change.
            If mvarRetailPrice <> Value Then
                mvarRetailPrice = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRetailPriceChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property QTY() As Integer
        Get
            QTY = mvarQTY
        End Get
        Set(ByVal Value As Integer)
            ' Any integer is accepted, including zero and negatives.
            If mvarQTY <> Value Then
                mvarQTY = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnQTYChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property UsedByCode() As String
        Get
            UsedByCode = mvarUsedByCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarUsedByCode, Value) <> 0 Then
                mvarUsedByCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUsedByCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Comments() As String
        Get
            Comments = mvarComments
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarComments, Value) <> 0 Then
                mvarComments = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCommentsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Used by the data layer once the row has been stored and its key is known.
    ''' </summary>
    Friend Sub setID(ByVal id As Integer)
        ' Sets the key without marking the item dirty or raising any event.
        mvarID = id
    End Sub

    ''' <summary>
    ''' Setting a property to a different value sets the flags again.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        ' Only the stored-record flag; mIsEditableNew, which CancelEdit checks, is changed only by
        ' EndEdit.
        mvarIsNew = False
    End Sub

    Friend Sub setInvID(ByVal id As Integer)
        ' Like setAppID, this bypasses the InvID setter: no dirty flag and no events, which lets
        ' AddNew stamp ids on a row without it reading as changed.
        mvarInvID = id
    End Sub

    Friend Sub setAppID(ByVal id As Integer)
        mvarAppID = id
    End Sub

#Region " IEditableObject "

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Grids may call BeginEdit more than once, so a repeated call keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Reset here so only changes made during this edit decide whether EndEdit sends its
            ' "All" notification.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A row never confirmed by EndEdit asks its owner to drop it through RemoveMe.
            If mIsEditableNew Then
                ' The owning list handles RemoveMe by removing the item, which also detaches its
                ' handlers; the field values are not rolled back.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState sets the fields directly, so the rollback raises no change events.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        ' Runs even with no open edit, so any EndEdit call makes later cancels restore instead of
        ' remove.
        mIsEditableNew = False
        ' Example: BeginEdit, QTY 1 to 2, EndEdit: QTYChanged fired at once,
        ' PropertyChanged("QTY") was held back, and here one PropertyChanged("All") is raised.
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' The flag is set together with the snapshot, so OnPropertyChanged holds back
        ' notifications from the first change after BeginEdit.
        mIsEditing = True
        mID = mvarID
        mInvUsedID = mvarInvUsedID
        mInvID = mvarInvID
        mAppID = mvarAppID
        mCode = mvarCode
        mRetailPrice = mvarRetailPrice
        mQTY = mvarQTY
        mUsedByCode = mvarUsedByCode
        mComments = mvarComments
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarInvUsedID = mInvUsedID
        mvarInvID = mInvID
        mvarAppID = mAppID
        mvarCode = mCode
        mvarRetailPrice = mRetailPrice
        mvarQTY = mQTY
        mvarUsedByCode = mUsedByCode
        mvarComments = mComments
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' Closing the edit here lets CancelEdit end it just as EndEdit would, but without the
        ' "All" notification.
        mIsEditing = False
    End Sub

#End Region

    Public Sub New()

    End Sub

End Class

''' <summary>
''' The inventory items used in one appointment. New rows added through AddNew carry the
''' appointment and inventory ids the collection was made with.
''' </summary>
Public Class InventoryUsedItems
    Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' Stamped on every row made by AddNew; rows added through Add keep their own ids.
    ''' </summary>
    Private mvarAppID As Integer
    Private mvarInvID As Integer

    Public Sub New(ByVal appID As Integer, ByVal invID As Integer)
        mvarAppID = appID
        mvarInvID = invID
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As InventoryUsedItem
        Get
            Return CType(List(index), InventoryUsedItem)
        End Get
    End Property

    ''' <summary>
    ''' Insertion runs OnInsertComplete, which attaches the row's RemoveMe and PropertyChanged
    ''' handlers.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As InventoryUsedItem)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As InventoryUsedItem)
        List.Remove(item)
    End Sub

    Public Overrides Function AddNew() As Object
        ' Ids come in through setAppID and setInvID, so the new row is neither dirty nor reported
        ' as changed before it is added.
        Dim item As New InventoryUsedItem
        item.setAppID(mvarAppID)
        item.setInvID(mvarInvID)
        Add(item)
        Return item
    End Function

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' Triggered by CancelEdit of a row not yet confirmed by EndEdit; removal then runs
        ' OnRemoveComplete, which detaches its handlers.
        Remove(CType(sender, InventoryUsedItem))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' IndexOf gives the first position, so a row added twice is reported only there; a removed
        ' row cannot reach this handler, because its handler is detached on removal.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached before the base class reports the insertion and detached before it
        ' reports the removal.
        AddHandler CType(value, InventoryUsedItem).RemoveMe, AddressOf removemeHnd
        AddHandler CType(value, InventoryUsedItem).PropertyChanged, AddressOf propChangedHnd
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        RemoveHandler CType(value, InventoryUsedItem).RemoveMe, AddressOf removemeHnd
        RemoveHandler CType(value, InventoryUsedItem).PropertyChanged, AddressOf propChangedHnd
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
