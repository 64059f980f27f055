''' <summary>
''' Typed list of TemplateShare objects that forwards each item's ShareChangedEvent as its own,
''' keeping the item as sender. Only items added through add, including those from AddNew, are
''' subscribed.
''' </summary>
Public Class TemplateShares
    Inherits HWSCommon.BindingListAdapter

    Public Event ShareChangedEvent As EventHandler

    Default Public ReadOnly Property Item(ByVal i As Integer) As TemplateShare
        Get
            Return CType(List.Item(i), TemplateShare)
        End Get
    End Property

    Public Sub add(ByVal obj As TemplateShare)
        List.Add(obj)
        AddHandler obj.ShareChangedEvent, AddressOf Me.shareChanged
    End Sub

    Private Sub shareChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ShareChangedEvent(sender, e)
    End Sub

    Public Overrides Function AddNew() As Object
        Dim item As TemplateShare = New TemplateShare
        Me.add(item)
        Return item
    End Function

End Class
