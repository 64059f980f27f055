''' <summary>
''' Outside an edit, field changes raise events at once. Between BeginEdit and EndEdit they collapse
''' into one "All" notification. CancelEdit restores the snapshot, or asks the list to drop an item
''' that was never committed.
''' </summary>
Public Class RDObsItem : Implements ComponentModel.IEditableObject

#Region "Protected Storage"
  Private mvarID As Integer
  Private mvarName As String
  Private mvarIsDirty As Boolean
  Private mvarIsNew As Boolean = True
  Private mvarSelected As Boolean
#End Region

#Region "Properties"
  'Added code to track when a value is changed and to reset
  'the corresponding Dirty flag or New flag.
  '
  Public Property ID() As Integer
    Get
      Return mvarID
    End Get
    Set(ByVal Value As Integer)
      If mvarID <> Value Then
        mvarID = Value
        mvarIsDirty = True
        mIsEditableDirty = True
        OnIDChanged(EventArgs.Empty)
      End If
    End Set
  End Property
  Public Property Name() As String
    Get
      Return mvarName
    End Get
    Set(ByVal Value As String)
      ' The text comparison ignores case, so changing only the case (say "chest" to "Chest") keeps
      ' the old value and raises nothing.
      If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
        mvarName = Value
        mvarIsDirty = True
        mIsEditableDirty = True
        OnNameChanged(EventArgs.Empty)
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
#End Region
#Region "Properties goes with BindingListAdapter"
  Public Property Selected() As Boolean
    Get
      Return mvarSelected
    End Get
    Set(ByVal Value As Boolean)
      ' There is no equality check, so assigning the current value still marks the item dirty and
      ' raises change events.
      mvarSelected = Value
      mvarIsDirty = True
      mIsEditableDirty = True
      OnSelectedChanged(EventArgs.Empty)
    End Set
  End Property
#End Region

#Region "Property Changed Event"
  Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
  Public Event RemoveMe As EventHandler
  Public Event IDChanged As EventHandler
  Public Event NameChanged As EventHandler
  Public Event SelectedChanged As EventHandler

  Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    'notify objects of property changes only when not editing
    If Not mIsEditing Then
      RaiseEvent PropertyChanged(Me, e)
    End If
  End Sub
  Protected Sub OnRemoveMe(ByVal e As EventArgs)
    RaiseEvent RemoveMe(Me, e)
  End Sub
  Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
    OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
  End Sub
  Protected Sub OnIDChanged(ByVal e As EventArgs)
    RaiseEvent IDChanged(Me, e)
    OnPropertyChangedMethod("ID")
  End Sub
  Protected Sub OnNameChanged(ByVal e As EventArgs)
    RaiseEvent NameChanged(Me, e)
    OnPropertyChangedMethod("Name")
  End Sub
  Protected Sub OnSelectedChanged(ByVal e As EventArgs)
    RaiseEvent SelectedChanged(Me, e)
    OnPropertyChangedMethod("Selected")
  End Sub

#End Region

#Region "Commands goes with Apply/Reset logic"
  'this method used to clear the Dirty flag on the object when it has been saved.
  Friend Sub clearDirty()
    mvarIsDirty = False
  End Sub


  'this method used to clear the New flag on the object when it has been saved.
  Friend Sub clearNew()
    mvarIsNew = False
  End Sub

#End Region

#Region " IEditableObject "
  'this class support IEditableObject, CancelEdit mechanism for bound objects
  'the clas IEditableObject implmentation is taken form Microsoft
  '"Programming Data Bound Windows Forms in Visual Basic .NET" 
  '

#Region " Support for superclass that implements IEditableObject "
  Private mIsEditing As Boolean = False
  Private mIsEditableDirty As Boolean = False
  ''' <summary>
  ''' This is kept apart from mvarIsNew. It follows the edit cycle and is cleared by EndEdit, while
  ''' IsNew is cleared only by clearNew.
  ''' </summary>
  Private mIsEditableNew As Boolean = True      'used to track when this object is new

  Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
    ' A nested BeginEdit is ignored so the first snapshot is kept.
    If Not mIsEditing Then
      SaveState()
      'clear dirty flag
      mIsEditableDirty = False
    End If
  End Sub
  Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
    If mIsEditing Then
      ' Until the first EndEdit, cancelling removes the item through the list's RemoveMe handler
      ' instead of restoring values.
      If mIsEditableNew Then
        'cancelling a new object causes this object to remove itself from its parent object
        OnRemoveMe(New EventArgs)
        mIsEditing = False
      Else
        ' Values are restored silently, so no change events are raised for the reverted fields.
        RestoreState()
      End If
    End If
  End Sub
  Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
    ' This also runs without a prior BeginEdit. In that case any setter change since the last
    ' EndEdit still triggers the "All" event.
    mIsEditing = False
    'clear new flag
    mIsEditableNew = False
    If mIsEditableDirty Then
      'raise single "All" event when form is in edit mode when this object is initialized or object
      'is combined from one or more objects of the same type
      OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
    End If
    mIsEditableDirty = False
  End Sub
#End Region

#Region " Save/Restore current object state "
  Private mID As Integer
  Private mName As String
  Private mSelected As Boolean
  Private mIsDirty As Boolean
  Private mIsNew As Boolean
  Private Sub SaveState()
    ' This is the only place editing mode is entered, so the snapshot and the event suppression
    ' always start together.
    mIsEditing = True
    mID = mvarID
    mName = mvarName
    mSelected = mvarSelected
    mIsDirty = mvarIsDirty
    mIsNew = mvarIsNew
  End Sub

  ''' <summary>
  ''' mIsEditableDirty is left as is here, and the next BeginEdit resets it.
  ''' </summary>
  Private Sub RestoreState()
    mvarID = mID
    mvarName = mName
    mvarIsDirty = mIsDirty
    mvarSelected = mSelected
    mvarIsNew = mIsNew
    mIsEditing = False
  End Sub
#End Region
#End Region
End Class

''' <summary>
''' Keeps the same dirty and hook rules as RDItems.
''' </summary>
Public Class RDObsItems : Inherits HWSCommon.BindingListAdapter

#Region "IsDirty"
  Private mvarIsDirty As Boolean = False

  Public Event IsDirtyChanged As EventHandler
  Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
    RaiseEvent IsDirtyChanged(Me, e)
  End Sub
  Public ReadOnly Property IsDirty() As Boolean
    Get
      Return mvarIsDirty
    End Get
  End Property
#End Region

  Public Sub Add(ByVal item As RDObsItem)
    List.Add(item)
  End Sub
  Public Sub Remove(ByVal item As RDObsItem)
    List.Remove(item)
  End Sub
  Default Public Property Item(ByVal index As Integer) As RDObsItem
    Get
      Return CType(List.Item(index), RDObsItem)
    End Get
    Set(ByVal value As RDObsItem)
      List.Item(index) = value
    End Set
  End Property
  Public Overrides Function AddNew() As Object
    Dim item As RDObsItem = New RDObsItem()
    Add(item)
    Return item
  End Function

#Region "Hook Events"
  Private Sub addhandlers(ByVal item As RDObsItem)
    AddHandler item.RemoveMe, AddressOf removemeHnd
    'notify list of child modification
    AddHandler item.PropertyChanged, AddressOf propChangedHnd
  End Sub
  Private Sub removeHandlers(ByVal item As RDObsItem)
    RemoveHandler item.RemoveMe, AddressOf removemeHnd
    'remove handler
    RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
  End Sub
  Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
    Remove(CType(sender, RDObsItem))
  End Sub
  ''' <summary>
  ''' This bypasses the override below, so item edits alone do not set IsDirty.
  ''' </summary>
  Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    'notify list of child modification
    MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
  End Sub
  Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
    addhandlers(CType(value, RDObsItem))
    MyBase.OnInsertComplete(index, value)
  End Sub
  Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
    removeHandlers(CType(value, RDObsItem))
    MyBase.OnRemoveComplete(index, value)
  End Sub
  Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
    MyBase.OnListChanged(e)
    setIsDirty(True)
  End Sub
#End Region

#Region "Set Dirty Flag"
  Private Sub setIsDirty(ByVal dirty As Boolean)
    If mvarIsDirty <> dirty Then
      mvarIsDirty = dirty
      OnIsDirtyChanged(EventArgs.Empty)
    End If
  End Sub
  Public Sub clearDirty()
    setIsDirty(False)
  End Sub
#End Region
End Class
