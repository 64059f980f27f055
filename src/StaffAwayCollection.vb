''' <summary>
''' Typed list of StaffAway records over BindingListAdapter's inner List; the indexer casts items
''' back to StaffAway, and AddNew appends and returns a blank record with IsNew True and ID -1.
''' </summary>
Public Class StaffAwayCollection
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As StaffAway)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As StaffAway)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As StaffAway
        Get
            Return CType(Me.List(index), StaffAway)
        End Get
    End Property

    Public Overrides Function AddNew() As Object
        Dim itm As New StaffAway
        Me.List.Add(itm)
        Return itm
    End Function
End Class
