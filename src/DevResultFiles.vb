' Typed list of DevResultFile objects over BindingListAdapter, filled by the data layer for
' multi-row results.
Imports HWSCommon

Public Class DevResultFiles
    Inherits BindingListAdapter

#Region " Public Methods "

    Public Sub Add(ByVal item As DevResultFile)

        MyBase.List.Add(item)

    End Sub

    Public Sub Remove(ByVal item As DevResultFile)

        MyBase.List.Remove(item)

    End Sub

    Default Public ReadOnly Property Item(ByVal index As Int32) As DevResultFile
        Get
            Return CType(Me.List(index), DevResultFile)
        End Get
    End Property

    ''' <summary>
    ''' Creates a blank record, which counts as new until saved, and appends it for a bound grid.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim v As New DevResultFile
        Me.List.Add(v)
        Return v
    End Function

#End Region

End Class
