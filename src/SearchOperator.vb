Public Class SearchOperator
    Private op As [operator]

    Public Sub New(ByVal op As [operator])
        Me.op = op
    End Sub

    Public Property [Operator]() As [operator]
        Get
            Return op
        End Get
        Set(ByVal Value As [operator])
            op = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the SQL text for the operator, so OGreaterThanEqual gives "&gt;=". Any value not
    ''' listed returns Nothing, which callers must handle when building SQL.
    ''' </summary>
    Public Overrides Function ToString() As String
        Select Case op
            Case [operator].OEqual
                Return "="
            Case [operator].OGreaterThan
                Return ">"
            Case [operator].OGreaterThanEqual
                Return ">="
            Case [operator].OLessThan
                Return "<"
            Case [operator].OLessThanEqual
                Return "<="
            Case [operator].OLike
                Return "Like"
            Case Else
                Return Nothing
        End Select
    End Function
End Class
