' Defines a data-bindable list of Favorite items and an event-args type that carries a file name
' with two flags. When an item is inserted, Favorites subscribes to that item's PropertyChanged
' and RemoveMe events. A property change is reported as an ItemChanged list notification at the
' item's current index, and a RemoveMe event removes the item from the list. When an item is
' removed, both handlers are detached.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Windows.Forms

Public Class Favorites
    Inherits BindingListAdapter

#Region " Public Methods "

    Public Sub Add(ByVal item As Favorite)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Favorite)
        List.Remove(item)
    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As Favorite
        Get
            Return CType(List(index), Favorite)
        End Get
    End Property

#End Region

#Region " Overrides of BindingListBase "

    ''' <summary>
    ''' Returns the same instance it added, so a binding consumer can edit the new entry in place.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim newItem As New Favorite()
        List.Add(newItem)
        Return newItem
    End Function

#End Region

#Region " List Event Handlers "

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' The index is looked up when the event fires, so it follows any earlier inserts or
        ' removals.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)

        ' Lets an item ask to be dropped from this list.
        List.Remove(sender)
    End Sub

#End Region

#Region " Overrides of BindingListAdapter "

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' A null entry has nothing to subscribe to, but the base hook still runs for it.
        If Not value Is Nothing Then
            AddHandler CType(value, Favorite).PropertyChanged, AddressOf ItemPropertyChanged
            AddHandler CType(value, Favorite).RemoveMe, AddressOf ItemRemoveMe
        End If
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnRemoveComplete(index, value)
        ' Detaching both handlers stops a removed item from raising list notifications or removing
        ' itself again.
        If Not value Is Nothing Then
            RemoveHandler CType(value, Favorite).PropertyChanged, AddressOf ItemPropertyChanged
            RemoveHandler CType(value, Favorite).RemoveMe, AddressOf ItemRemoveMe
        End If
    End Sub

#End Region

End Class

Public Class FileEventArgs
    Inherits EventArgs

    Private _filename As String
    Private _isprompt As Boolean
    Private _SendToIntray As Boolean

    Public ReadOnly Property FileName() As String
        Get
            Return _filename
        End Get
    End Property

    Public ReadOnly Property IsPrompt() As Boolean
        Get
            Return _isprompt
        End Get
    End Property

    Public ReadOnly Property SendToIntray() As Boolean
        Get
            Return _SendToIntray
        End Get
    End Property

    ''' <summary>
    ''' These values are set only here, because every property is read-only.
    ''' </summary>
    Public Sub New(ByVal fn As String, ByVal iprompt As Boolean, ByVal iSendToIntray As Boolean)
        _filename = fn
        _isprompt = iprompt
        _SendToIntray = iSendToIntray
    End Sub

End Class
