' A typed list of Code records over BindingListAdapter; AddNew is overridden so that an add driven
' by binding creates a fresh Code (IsNew True, ID -1) and appends it.
Imports HWSCommon

Public Class CodeCollection
    Inherits BindingListAdapter

#Region "Public Methods"
    Public Sub Add(ByVal item As Code)
        Me.List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As Code)
        Me.List.Remove(item)
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As Code
        Get
            Return CType(List.Item(index), Code)
        End Get

    End Property

#End Region
#Region "Overridable methods"
    Public Overrides Function AddNew() As Object
        Dim item As New Code
        Me.List.Add(item)
        Return item

    End Function
#End Region

End Class
