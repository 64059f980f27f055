''' <summary>
''' Typed list of StaffAwayColls groups over BindingListAdapter's inner List; AddNew appends and
''' returns an empty group whose AwayStaff and AwayCollection stay Nothing until assigned.
''' </summary>
Public Class StaffAwayCollsCollection
    Inherits HWSCommon.BindingListAdapter


    Public Sub Add(ByVal item As StaffAwayColls)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As StaffAwayColls)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As StaffAwayColls
        Get
            Return CType(List(index), StaffAwayColls)
        End Get
    End Property

    Public Overrides Function AddNew() As Object
        Dim itm As New StaffAwayColls
        Me.List.Add(itm)
        Return itm
    End Function
End Class
