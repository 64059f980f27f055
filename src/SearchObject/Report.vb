Namespace Global.SearchObject

    ''' <summary>
    ''' A search over one searchable object: the fields to show (selectObject.projections) and the
    ''' conditions rows must meet (whereObject.conditions, and whereObject.subitems for conditions
    ''' on joined objects). The searchable object turns it into SQL and runs it through GetDataSet.
    ''' </summary>
    Public Class Report
        Private mvarSearchableObject As ISearchableObject
        Private mvarSelect As SelectObject
        Private mvarWhere As WhereObject

        Public Sub New(ByVal searchable As ISearchableObject)
            mvarSearchableObject = searchable
            mvarSelect = New SelectObject(Me)
            mvarWhere = New WhereObject(Me)
        End Sub

        Public ReadOnly Property SearchableObject() As ISearchableObject
            Get
                Return mvarSearchableObject
            End Get
        End Property

        ''' <summary>
        ''' The searchable object's table; the root table of the SQL and of the DataSet.
        ''' </summary>
        Public ReadOnly Property RootTableName() As String
            Get
                Return mvarSearchableObject.TableName
            End Get
        End Property

        Public ReadOnly Property selectObject() As SelectObject
            Get
                Return mvarSelect
            End Get
        End Property

        Public ReadOnly Property whereObject() As WhereObject
            Get
                Return mvarWhere
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The chosen fields of a report: root columns and sub-items with their own chosen fields.
    ''' </summary>
    Public Class SelectObject
        Private mvarProjections As Fields

        Friend Sub New(ByVal owner As Report)
            mvarProjections = New Fields(owner)
        End Sub

        Public ReadOnly Property projections() As Fields
            Get
                Return mvarProjections
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The conditions of a report or of a sub-item. A sub-item in subitems restricts the owner to
    ''' rows that have a joined row meeting the sub-item's own WhereObject.
    ''' </summary>
    Public Class WhereObject
        Private mvarConditions As New System.Collections.Generic.List(Of SearchCondition)
        Private mvarSubitems As Fields

        Friend Sub New(ByVal owner As Object)
            mvarSubitems = New Fields(owner)
        End Sub

        Public ReadOnly Property conditions() As System.Collections.Generic.List(Of SearchCondition)
            Get
                Return mvarConditions
            End Get
        End Property

        Public ReadOnly Property subitems() As Fields
            Get
                Return mvarSubitems
            End Get
        End Property
    End Class

End Namespace
