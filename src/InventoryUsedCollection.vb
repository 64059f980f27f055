' Binding list of InventoryUsed items built on BindingListAdapter's List. PropertyChanged turns a
' change to one item into an ItemChanged notification at that item's index.
Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports System.ComponentModel


Public Class InventoryUsedCollection
    Inherits BindingListAdapter




    Public Sub PropertyChanged(ByVal obj As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Try
            ' IndexOf gives -1 for an object that is not in the list. Any exception raised while
            ' notifying is only traced, never passed on.
            onListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(obj)))
        Catch ex As Exception
            Trace.WriteLine("InventoryUsedCollection:PropertyChanged:" & ex.Message)
        End Try
    End Sub
    Public Overloads Sub Add(ByVal item As InventoryUsed)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As InventoryUsed)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As InventoryUsed
        Get
            Return CType(List(index), InventoryUsed)
        End Get
    End Property


    ''' <summary>
    ''' Appends a new, not-dirty item with default values and returns it so a bound control can edit
    ''' it.
    ''' </summary>
    Public Overloads Overrides Function AddNew() As Object
        Dim inv As New InventoryUsed
        List.Add(inv)
        Return inv

    End Function

End Class
