' A typed list of TaskAttachment objects that turns each member's PropertyChanged into a
' ListChanged ItemChanged notification at that member's index, and reports whether any member is
' dirty. Handlers are hooked after each insert completes and unhooked before a removal is passed
' to the base.
Imports System.ComponentModel
Imports HWSCommon
Imports System
Public Class TaskAttachments
    Inherits BindingListAdapter(Of TaskAttachment)

#Region " Constructor "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

    ''' <summary>
    ''' Returns True at the first dirty attachment; an empty list is never dirty.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            For i As Integer = 0 To Me.List.Count - 1
                If Me(i).IsDirty Then Return True
            Next
            Return False
        End Get
    End Property

#Region " Wrapper Functions "
    Public Overloads Sub Add(ByVal item As TaskAttachment)
        List.Add(item)
    End Sub
    Public Overloads Sub Remove(ByVal item As TaskAttachment)
        MyBase.Remove(item)
    End Sub

    Public Overloads ReadOnly Default Property Item(ByVal index As Integer) As TaskAttachment
        Get
            Return CType(List.Item(index), TaskAttachment)
        End Get
    End Property

    ''' <summary>
    ''' Creates a blank attachment with the constructor's defaults, adds it through Add and returns
    ''' it.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim obj As TaskAttachment = New TaskAttachment()
        Me.Add(obj)
        Return obj
    End Function
#End Region

#Region " Overriden Functions "
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, TaskAttachment))
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, TaskAttachment))
        MyBase.OnRemoveComplete(index, value)
    End Sub
#End Region

#Region " Event Handlers "
    ' Add any event handlers to watch for changes in the child records, these children should
    ' fire this event handler itself anytimes it's properties change.

    Private Sub addHandlers(ByVal r As TaskAttachment)
        AddHandler r.PropertyChanged, AddressOf Me.ItemPropertyChanged
    End Sub

    Private Sub removeHandlers(ByVal r As TaskAttachment)
        RemoveHandler r.PropertyChanged, AddressOf Me.ItemPropertyChanged
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Attachments hold PropertyChanged back while editing, so a bound list sees one
        ' ItemChanged at EndEdit rather than one for each field changed. The index is taken at
        ' event time, so it is the item's current position.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, TaskAttachment))
    End Sub
#End Region

End Class
