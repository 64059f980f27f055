''' <summary>
''' A typed list of AddBook entries built on BindingListAdapter, where items are added, removed and
''' read by index through the inner List, and AddNew appends a blank AddBook for data binding.
''' Contains tests object equality, while ContainsID scans for any entry with the same ID.
''' </summary>
Public Class AddBooks
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As AddBook)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As AddBook)
        Me.List.Remove(item)
    End Sub

    Public Function Contains([add] As AddBook) As Boolean
        Return (List.Contains([add]))
    End Function

    Public Function ContainsID([add] As AddBook) As Boolean
        For i As Integer = 0 To List.Count - 1
            If CType(List(i), AddBook).ID = [add].ID Then
                Return True
            End If
        Next

        Return False
    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As AddBook
        Get
            Return CType(List.Item(index), AddBook)
        End Get
    End Property

    Public Overrides Function AddNew() As Object
        Dim flw As New AddBook
        Me.List.Add(flw)
        Return flw
    End Function

End Class
