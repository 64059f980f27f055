''' <summary>
''' Keeps PathologyRequest items in the list inherited from HWSCommon.BindingListAdapter, with typed
''' add, remove and index access. AddNew appends a request built by the parameterless constructor,
''' so it starts marked new and clean.
''' </summary>
Public Class PathologyRequestCollection
    Inherits HWSCommon.BindingListAdapter

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Add(ByVal item As PathologyRequest)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As PathologyRequest)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As PathologyRequest
        Get
            ' CType throws InvalidCastException if the stored element is not a PathologyRequest.
            Item = CType(List(index), PathologyRequest)
        End Get
    End Property

    Public Overrides Function AddNew() As Object
        Dim mbr As New PathologyRequest
        List.Add(mbr)
        Return mbr
    End Function
End Class
