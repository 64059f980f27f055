''' <summary>
''' Typed Staff wrapper over the inherited untyped List: Add, Remove and the indexer cast to and
''' from Staff, while AddNew appends a fresh Staff and returns it.
''' </summary>
Public Class StaffCollection
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As Staff)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Staff)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Staff
        Get
            ' CType throws InvalidCastException if the entry at index is not a Staff.
            Return CType(Me.List(index), Staff)
        End Get
    End Property

    Public Overrides Function AddNew() As Object
        Dim itm As New Staff
        Me.List.Add(itm)
        Return itm
    End Function
End Class
