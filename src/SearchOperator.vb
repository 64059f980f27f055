''' <summary>
''' Wraps a SearchObject operator and renders it as comparison text through ToString.
''' </summary>
Public Class SearchOperator
    Private op As SearchObject.[operator]

    Public Sub New(ByVal op As SearchObject.[operator])
        Me.op = op
    End Sub

    Public Property [Operator]() As SearchObject.[operator]
        Get
            Return op
        End Get
        Set(ByVal Value As SearchObject.[operator])
            op = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Select Case op
            Case SearchObject.[operator].OEqual
                Return "="
            Case SearchObject.[operator].OGreaterThan
                Return ">"
            Case SearchObject.[operator].OGreaterThanEqual
                Return ">="
            Case SearchObject.[operator].OLessThan
                Return "<"
            Case SearchObject.[operator].OLessThanEqual
                Return "<="
            Case SearchObject.[operator].OLike
                ' Rendered as the word Like; pattern values get their % wildcards from
                ' SearchCondition.
                Return "Like"
            ' Operators without a mapping give Nothing, so callers must check the result before
            ' building text.
            Case Else
                Return Nothing
        End Select
    End Function
End Class
