''' <summary>
''' Typed list of ReportDetail objects over BindingListAdapter's List, as returned by the reads in
''' ReportDetailDBLayer.
''' </summary>
Public Class ReportDetails
    Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' Scans in list order and returns the first report with a matching ID. When none matches, the
    ''' function ends without a Return and gives Nothing.
    ''' </summary>
    Public Function Find(ByVal id As Integer) As ReportDetail

        For Each p As ReportDetail In List
            If p.ID = id Then
                Return p
            End If
        Next

    End Function

    Public Overrides Function AddNew() As Object
        Dim item As ReportDetail

        item = New ReportDetail
        Add(item)
        Return item
    End Function

    Default Public Property Item(ByVal index As Integer) As ReportDetail
        Get
            Return CType(list.Item(index), ReportDetail)
        End Get
        Set(ByVal vNewValue As ReportDetail)
            Me.List(index) = vNewValue
        End Set
    End Property

    Public Sub Remove(ByVal item As ReportDetail)
        ' Removing an item that is not in the list does nothing.
        If List.Contains(item) Then
            List.Remove(item)
        End If
    End Sub

    Public Sub Add(ByVal item As ReportDetail)
        List.Add(item)
    End Sub

End Class
