''' <summary>
''' Holds one search criterion: a field name, one or two values, a SearchOperator and a
''' SearchAssociation. Both value setters turn user wildcards into SQL ones before storing.
''' </summary>
Public Class SearchCondition

    Dim mvarField As String
    Dim mvarValue1 As Object
    Dim mvarValue2 As Object
    Dim mvarOperator As SearchOperator
    Dim mvarAssociation As SearchAssociation

    Public Property Field() As String
        Get
            Return mvarField
        End Get
        Set(ByVal Value As String)
            mvarField = Value
        End Set
    End Property

    Public Property Value1() As Object
        Get
            Return mvarValue1
        End Get
        Set(ByVal Value As Object)
            'if value is string replace * with %
            If TypeOf Value Is String Then
                ' String values have * replaced by %, so Sm* is stored as Sm%; values of other
                ' types are stored unchanged. The Replace call is late-bound on Object.
                Value = Value.replace("*", "%")
            End If
            mvarValue1 = Value
        End Set
    End Property

    Public Property Value2() As Object
        Get
            Return mvarValue2
        End Get
        Set(ByVal Value As Object)
            'if value is string replace * with %
            If TypeOf Value Is String Then
                ' Same conversion as Value1, so either value may carry wildcards.
                Value = Value.replace("*", "%")
            End If
            mvarValue2 = Value
        End Set
    End Property

    Public Property [Operator]() As SearchOperator
        Get
            Return mvarOperator
        End Get
        Set(ByVal Value As SearchOperator)
            mvarOperator = Value
        End Set
    End Property

    Public Property Association() As SearchAssociation
        Get
            Return mvarAssociation
        End Get
        Set(ByVal Value As SearchAssociation)
            mvarAssociation = Value
        End Set
    End Property

End Class
