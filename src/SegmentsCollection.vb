''' <summary>
''' Typed list of Segments on top of HWSCommon.BindingListAdapter, whose inner List stores the
''' items.
''' </summary>
Public Class SegmentsCollection

    Inherits HWSCommon.BindingListAdapter

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Add(ByVal item As Segments)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Segments)
        Me.List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Segments
        Get
            Return Me.List.Item(index)
        End Get
    End Property

    'overload the addnew method so we always add a new segmentdetail item

    Public Overrides Function AddNew() As Object
        ' Creates an empty Segments, whose constructor supplies an empty field collection, and
        ' returns it so the caller can fill it in.
        Dim det As New Segments
        Me.List.Add(det)
        Return det
    End Function

End Class
