Namespace Global.CustomControls

    ''' <summary>
    ''' A search-form control as the data layers read it: its Name says which condition it feeds,
    ''' Text is what the user entered and val the entered value.
    ''' </summary>
    Public Interface ICustomControl
        ReadOnly Property Name() As String
        ReadOnly Property Text() As String
        ReadOnly Property val() As Object
    End Interface

    ''' <summary>
    ''' The controls of a search form, in the order they were added, handed to a data layer's
    ''' search.
    ''' </summary>
    Public Class CustomControlCollection
        Private mvarItems As New System.Collections.Generic.List(Of ICustomControl)

        Public Sub Add(ByVal ctl As ICustomControl)
            mvarItems.Add(ctl)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarItems.Count
            End Get
        End Property

        Default Public ReadOnly Property item(ByVal index As Integer) As ICustomControl
            Get
                Return mvarItems(index)
            End Get
        End Property
    End Class

End Namespace
