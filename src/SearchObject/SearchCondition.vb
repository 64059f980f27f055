Namespace Global.SearchObject

    ''' <summary>
    ''' One condition of a report: Field, compared by Operator with Value1. For an enumerated or a
    ''' calculated field the entered value is handed to the field's formatter, which gives the
    ''' stored value the SQL compares with.
    ''' </summary>
    Public Class SearchCondition
        Private mvarField As Field
        Private mvarOperator As ConditionOperator
        Private mvarValue1 As Object

        Public Sub New(ByVal fld As Field, ByVal op As [operator], ByVal value1 As Object)
            mvarField = fld
            mvarOperator = New ConditionOperator(op)
            Me.Value1 = value1
        End Sub

        Public ReadOnly Property Field() As Field
            Get
                Return mvarField
            End Get
        End Property

        Public ReadOnly Property [Operator]() As ConditionOperator
            Get
                Return mvarOperator
            End Get
        End Property

        ''' <summary>
        ''' The entered value: display text for an enumerated field, the condition text for a
        ''' calculated one, a comma-separated list for InList/NotInList.
        ''' </summary>
        Public Property Value1() As Object
            Get
                Return mvarValue1
            End Get
            Set(ByVal Value As Object)
                mvarValue1 = Value
                If mvarField Is Nothing OrElse Value Is Nothing Then
                    Return
                End If
                If mvarField.FieldType = FieldType.Enumerated AndAlso Not mvarField.EnumFormatter Is Nothing Then
                    mvarField.EnumFormatter.SetFromString(CStr(Value))
                ElseIf mvarField.FieldType = FieldType.CalculatedField AndAlso Not mvarField.CalculatedFieldFormatter Is Nothing Then
                    mvarField.CalculatedFieldFormatter.setCondFromStr(CStr(Value))
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The operator of a condition; ToString gives its SQL text.
    ''' </summary>
    Public Class ConditionOperator
        Private mvarOperator As [operator]

        Public Sub New(ByVal op As [operator])
            mvarOperator = op
        End Sub

        Public ReadOnly Property [Operator]() As [operator]
            Get
                Return mvarOperator
            End Get
        End Property

        Public Overrides Function ToString() As String
            Select Case mvarOperator
                Case [operator].Equals
                    Return "="
                Case [operator].NotEqual
                    Return "<>"
                Case [operator].LessThan
                    Return "<"
                Case [operator].LessThanOrEquals
                    Return "<="
                Case [operator].MoreThan
                    Return ">"
                Case [operator].MoreThanOrEquals
                    Return ">="
                Case [operator].Like
                    Return "like"
                Case [operator].IsNull
                    Return "is null"
                Case [operator].IsNotNull
                    Return "is not null"
                Case [operator].InList
                    Return "in"
                Case [operator].NotInList
                    Return "not in"
                Case Else
                    ' The measurement operators belong to ISpecialCondition, which writes its
                    ' own SQL.
                    Return ""
            End Select
        End Function
    End Class

End Namespace
