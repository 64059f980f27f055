' A key with two values that reports each change and supports grid-style edit transactions,
' together with a list that relays those reports. Setting Key, Value1 or Value2 raises its own
' event and then PropertyChanged, which is held back while an edit is open. KeyValues subscribes
' to items as they are inserted and unsubscribes when they are removed. It turns PropertyChanged
' into an ItemChanged list notification, and RemoveMe into removal of the item.
Imports System.ComponentModel

Public Class KeyValue
    Implements IEditableObject


    Private mvarKey As Object
    Private mvarValue1 As Object
    Private mvarValue2 As Object

    Public Property Key() As Object
        Get
            Key = mvarKey
        End Get
        Set(ByVal value As Object)
            mvarKey = value
            OnKeyChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property Value1() As Object
        Get
            Value1 = mvarValue1
        End Get
        Set(ByVal value As Object)
            mvarValue1 = value
            OnValue1Changed(EventArgs.Empty)
        End Set
    End Property

    Public Property Value2() As Object
        Get
            Value2 = mvarValue2
        End Get
        Set(ByVal value As Object)
            mvarValue2 = value
            OnValue2Changed(EventArgs.Empty)
        End Set
    End Property

    Event PropertyChanged As PropertyChangedEventHandler
    Event RemoveMe As EventHandler
    Event KeyChanged As EventHandler
    Event Value1Changed As EventHandler
    Event Value2Changed As EventHandler

    ''' <summary>
    ''' Values are set through the properties, so change events fire, but no handler can be attached
    ''' yet.
    ''' </summary>
    Public Sub New(ky As Object, val1 As Object, Optional val2 As Object = Nothing)
        Key = ky
        Value1 = val1
        Value2 = val2
    End Sub

    Public Sub New()

    End Sub

    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnKeyChanged(ByVal e As EventArgs)
        RaiseEvent KeyChanged(Me, e)
        OnPropertyChangedMethod("Key")
    End Sub

    Protected Sub OnValue1Changed(ByVal e As EventArgs)
        RaiseEvent Value1Changed(Me, e)
        OnPropertyChangedMethod("Value1")
    End Sub

    Protected Sub OnValue2Changed(ByVal e As EventArgs)
        RaiseEvent Value2Changed(Me, e)
        OnPropertyChangedMethod("Value2")
    End Sub

#Region "Editable members"
    ''' <summary>
    ''' Snapshots the three values and opens the edit. A second BeginEdit while the edit is open
    ''' keeps the first snapshot.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If mIsEditing Then Exit Sub
        SaveState()
    End Sub

    ''' <summary>
    ''' An item never committed by EndEdit (mIsEditableNew starts True) asks its list to drop it
    ''' through RemoveMe. A committed item gets its snapshot back, with no change events raised.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If Not mIsEditing Then Exit Sub
        If mIsEditableNew Then
            OnRemoveMe(New EventArgs())
            mIsEditing = False
        Else
            RestoreState()
        End If
    End Sub

    ''' <summary>
    ''' Commits the edit, so later cancels restore instead of removing, and raises one
    ''' PropertyChanged named All for the whole edit.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        OnPropertyChanged(New PropertyChangedEventArgs("All"))
    End Sub

    ''' <summary>
    ''' Snapshot written by SaveState, kept apart from the live mvar fields.
    ''' </summary>
    Private mKey As Object
    Private mValue1 As Object
    Private mValue2 As Object

    Dim mIsEditing As Boolean = False
    Dim mIsEditableNew As Boolean = True

    Private Sub SaveState()
        mIsEditing = True
        mKey = mvarKey
        mValue1 = mvarValue1
        mValue2 = mvarValue2
    End Sub

    Private Sub RestoreState()
        mvarKey = mKey
        mvarValue1 = mValue1
        mvarValue2 = mValue2
        mIsEditing = False
    End Sub

#End Region

End Class

Public Class KeyValues
    Inherits HWSCommon.BindingListAdapter


    ''' <summary>
    ''' Replacing an item moves the list's handlers from the old item to the new one.
    ''' </summary>
    Public Default Property Item(ByVal index As Integer) As KeyValue
        Get
            Item = List(index)
        End Get
        Set(ByVal value As KeyValue)
            Dim old As KeyValue = CType(List(index), KeyValue)
            List(index) = value
            If old IsNot Nothing Then removeHandlers(old)
            If value IsNot Nothing Then addHandlers(value)
        End Set
    End Property


    Public Overrides Function AddNew() As Object
        Dim itm As New KeyValue()
        Me.Add(itm)

        Return itm
    End Function

    Public Overloads Sub Add(ByVal kv As KeyValue)
        List.Add(kv)
    End Sub

    ''' <summary>
    ''' Items inserted into List are subscribed here once they are in place.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, KeyValue))
    End Sub


    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, KeyValue))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Private Sub addHandlers(ByVal kv As KeyValue)
        AddHandler kv.PropertyChanged, New PropertyChangedEventHandler(AddressOf ItemPropertyChanged)
        AddHandler kv.RemoveMe, New EventHandler(AddressOf ItemRemoveMe)
    End Sub

    Private Sub removeHandlers(ByVal kv As KeyValue)
        RemoveHandler kv.PropertyChanged, New PropertyChangedEventHandler(AddressOf ItemPropertyChanged)
        RemoveHandler kv.RemoveMe, New EventHandler(AddressOf ItemRemoveMe)
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Reports the sender's current position as the changed index.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        List.Remove(sender)
    End Sub


    Public Overloads Sub Remove(ByVal kv As KeyValue)
        List.Remove(kv)
    End Sub

    ''' <summary>
    ''' Appends the item, shifts items one place right from the end, then writes itm at i. For
    ''' [A,B,C] and i = 1: [A,B,C,X], then [A,B,B,C], then [A,X,B,C].
    ''' </summary>
    Public Sub InsertAt(ByVal i As Integer, ByVal itm As KeyValue)
        Add(itm)

        For c As Integer = List.Count - 1 To i + 1 Step -1
            List(c) = List(c - 1)
        Next
        List(i) = itm

    End Sub
End Class
