Imports HWSCommon

''' <summary>
''' A list of payments, as PaymentDBLayer's lookups and search return them.
''' </summary>
Public Class Payments
    Inherits BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As Payment
        Get
            Return CType(List(index), Payment)
        End Get
    End Property

    Public Overloads Sub Add(ByVal item As Payment)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As Payment)
        List.Remove(item)
    End Sub

    Public Overrides Function AddNew() As Object
        Dim item As New Payment
        Add(item)
        Return item
    End Function
End Class
