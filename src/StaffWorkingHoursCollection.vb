''' <summary>
''' Binding list of StaffWorkingHours rows with a typed Add, Remove and indexer, plus an AddNew that
''' appends a fresh row for a grid's new-row line. IsError and IsDirty scan the rows and return True
''' at the first row whose Error text is not empty or whose IsDirty flag is set; for an empty list
''' they return False.
''' </summary>
Public Class StaffWorkingHoursCollection : Inherits HWSCommon.BindingListAdapter
    Public Sub New()

    End Sub

    Public Overloads Sub Add(ByVal item As StaffWorkingHours)
        List.Add(item)
    End Sub
    Public Overloads Sub Remove(ByVal item As StaffWorkingHours)
        List.Remove(item)
    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As StaffWorkingHours
        Get
            Return CType(list.Item(index), StaffWorkingHours)
        End Get

    End Property
    Public Overrides Function AddNew() As Object
        Dim s As New StaffWorkingHours
        List.Add(s)
        Return s
    End Function

    Public ReadOnly Property IsError() As Boolean
        Get
            Dim item As StaffWorkingHours
            For Each item In list
                If item.Error <> "" Then Return True
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Dim item As StaffWorkingHours
            For Each item In list
                If item.IsDirty Then Return True
            Next
            Return False
        End Get
    End Property
End Class
