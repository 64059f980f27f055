Imports HWSCommon

Public Class ApptFinColls
    Inherits BindingListAdapter
    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As ApptFinSummary
        Get
            Return DirectCast(List(index), ApptFinSummary)
        End Get
    End Property

    ''' <summary>
    ''' Appends the summary. ByRef is never used to reassign the caller's variable.
    ''' </summary>
    Public Overloads Sub add(ByRef s As ApptFinSummary)
        List.Add(s)
    End Sub

    Public Overloads Sub remove(ByVal i As Integer)
        List.RemoveAt(i)
    End Sub

    ''' <summary>
    ''' Removes an item by looking up its index and passing that to the positional overload.
    ''' </summary>
    Public Overloads Sub remove(ByVal s As ApptFinSummary)
        [remove](List.IndexOf(s))
    End Sub

    ''' <summary>
    ''' Returns Nothing, so binding cannot create new summaries; items enter only through add.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Public handler shaped like PropertyChanged. Nothing here attaches it, so callers wire it up
    ''' to raise ItemChanged for the sender's index.
    ''' </summary>
    Public Sub [PropertyChanged](ByVal obj As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(obj)))
    End Sub
End Class
