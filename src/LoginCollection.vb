''' <summary>
''' Keeps Login objects in a bindable list built on the shared BindingListAdapter and sorts them by
''' name. Sort passes the collection itself as the comparer to the inner list. Compare orders logins
''' by their trimmed names with String.CompareTo, and an argument that is not a Login compares as
''' smaller than the other one. AddNew creates a new Login, adds it and returns it for a grid to
''' edit.
''' </summary>
Public Class LoginCollection
    Inherits HWSCommon.BindingListAdapter
    Implements IComparer


#Region "Collection"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' COLLECTION
    Public Sub Add(ByVal item As Login)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Login)
        List.Remove(item)
    End Sub
#End Region

#Region "Datagrid Requirements"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' DATAGRID REQUIREMENT
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As Login
        Get
            Return CType(List.Item(index), Login)
        End Get
    End Property

    Public Overrides Function AddNew() As Object
        Dim nLogin As New Login
        List.Add(nLogin)
        Return nLogin
    End Function

    Public Sub Sort()
        'use BindingListAdapter collection's System.Collection.ArrayList
        MyBase.InnerList.Sort(Me)
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim xItem, yItem As AllDataObjects.Login

        If TypeOf x Is AllDataObjects.Login Then
            xItem = DirectCast(x, AllDataObjects.Login)
        Else
            Return -1
        End If

        If TypeOf y Is AllDataObjects.Login Then
            yItem = DirectCast(y, AllDataObjects.Login)
        Else
            Return 1
        End If

        Return Trim(xItem.Name).CompareTo(Trim(yItem.Name))
    End Function

#End Region

End Class
