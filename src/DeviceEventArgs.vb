''' <summary>
''' Event argument carrying one arbitrary object, given at construction and replaceable later
''' through Data.
''' </summary>
Public Class DeviceEventArgs

    Inherits EventArgs
    Public Sub New(ByVal obj As Object)
        Me.Data = obj


    End Sub
    Private _data As Object
    Public Property Data() As Object
        Get
            Return _data
        End Get
        Set(ByVal value As Object)
            _data = value
        End Set
    End Property
End Class
