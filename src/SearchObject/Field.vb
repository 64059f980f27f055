Namespace Global.SearchObject

    ''' <summary>
    ''' One searchable or selectable field of a searchable object: a column (DBFieldName of
    ''' TableName), or, when FieldType is Subitem, another searchable object joined through
    ''' MyJoinFields (columns of the owner) and RelJoinFields (columns of TableName, aliased
    ''' RelationName). A sub-item holds the fields chosen from it (Fields) and the conditions on it
    ''' (WhereObject).
    ''' </summary>
    Public Class Field
        Private mvarDBFieldName As String = ""
        Private mvarDisplayName As String = ""
        Private mvarDefaultHeaderName As String = ""
        Private mvarFieldType As FieldType = FieldType.NoType
        Private mvarTableName As String = ""
        Private mvarXmlName As String = ""
        Private mvarXmlTableName As String = ""
        Private mvarRelationName As String = ""
        Private mvarMyJoinFields As String() = New String() {}
        Private mvarRelJoinFields As String() = New String() {}
        Private mvarSubItemType As SubItemType = SubItemType.Parent
        Private mvarSearchableObject As ISearchableObject
        Private mvarEnumFormatter As IEnumFormatter
        Private mvarCalculatedFieldFormatter As ICalculatedFieldFormatter
        Private mvarColFormat As String = ""
        Private mvarParent As Object
        Private mvarFields As Fields
        Private mvarWhereObject As WhereObject

        Public Sub New()
            mvarFields = New Fields(Me)
            mvarWhereObject = New WhereObject(Me)
        End Sub

        Public Property DBFieldName() As String
            Get
                Return mvarDBFieldName
            End Get
            Set(ByVal Value As String)
                mvarDBFieldName = Value
            End Set
        End Property

        Public Property DisplayName() As String
            Get
                Return mvarDisplayName
            End Get
            Set(ByVal Value As String)
                mvarDisplayName = Value
            End Set
        End Property

        Public Property DefaultHeaderName() As String
            Get
                Return mvarDefaultHeaderName
            End Get
            Set(ByVal Value As String)
                mvarDefaultHeaderName = Value
            End Set
        End Property

        Public Property FieldType() As FieldType
            Get
                Return mvarFieldType
            End Get
            Set(ByVal Value As FieldType)
                mvarFieldType = Value
            End Set
        End Property

        Public Property TableName() As String
            Get
                Return mvarTableName
            End Get
            Set(ByVal Value As String)
                mvarTableName = Value
            End Set
        End Property

        Public Property XmlName() As String
            Get
                Return mvarXmlName
            End Get
            Set(ByVal Value As String)
                mvarXmlName = Value
            End Set
        End Property

        Public Property XmlTableName() As String
            Get
                Return mvarXmlTableName
            End Get
            Set(ByVal Value As String)
                mvarXmlTableName = Value
            End Set
        End Property

        ''' <summary>
        ''' Alias of the sub-item's table in the SQL, and the name of its DataTable.
        ''' </summary>
        Public Property RelationName() As String
            Get
                Return mvarRelationName
            End Get
            Set(ByVal Value As String)
                mvarRelationName = Value
            End Set
        End Property

        ''' <summary>
        ''' Columns of the owner that pair, by position, with RelJoinFields.
        ''' </summary>
        Public Property MyJoinFields() As String()
            Get
                Return mvarMyJoinFields
            End Get
            Set(ByVal Value As String())
                mvarMyJoinFields = Value
            End Set
        End Property

        ''' <summary>
        ''' Columns of the sub-item's table that pair, by position, with MyJoinFields.
        ''' </summary>
        Public Property RelJoinFields() As String()
            Get
                Return mvarRelJoinFields
            End Get
            Set(ByVal Value As String())
                mvarRelJoinFields = Value
            End Set
        End Property

        Public Property SubItemType() As SubItemType
            Get
                Return mvarSubItemType
            End Get
            Set(ByVal Value As SubItemType)
                mvarSubItemType = Value
            End Set
        End Property

        ''' <summary>
        ''' The searchable object a sub-item stands for; its fields are the ones a sub-item offers.
        ''' </summary>
        Public Property SearchableObject() As ISearchableObject
            Get
                Return mvarSearchableObject
            End Get
            Set(ByVal Value As ISearchableObject)
                mvarSearchableObject = Value
            End Set
        End Property

        Public Property EnumFormatter() As IEnumFormatter
            Get
                Return mvarEnumFormatter
            End Get
            Set(ByVal Value As IEnumFormatter)
                mvarEnumFormatter = Value
            End Set
        End Property

        Public Property CalculatedFieldFormatter() As ICalculatedFieldFormatter
            Get
                Return mvarCalculatedFieldFormatter
            End Get
            Set(ByVal Value As ICalculatedFieldFormatter)
                mvarCalculatedFieldFormatter = Value
            End Set
        End Property

        ''' <summary>
        ''' .NET format string for displayed values (e.g. "0.00").
        ''' </summary>
        Public Property ColFormat() As String
            Get
                Return mvarColFormat
            End Get
            Set(ByVal Value As String)
                mvarColFormat = Value
            End Set
        End Property

        ''' <summary>
        ''' The Report or the sub-item Field whose Fields collection holds this field.
        ''' </summary>
        Public ReadOnly Property Parent() As Object
            Get
                Return mvarParent
            End Get
        End Property

        Friend Sub SetParent(ByVal owner As Object)
            mvarParent = owner
        End Sub

        ''' <summary>
        ''' For a sub-item: the fields chosen from its searchable object.
        ''' </summary>
        Public ReadOnly Property Fields() As Fields
            Get
                Return mvarFields
            End Get
        End Property

        ''' <summary>
        ''' For a sub-item: the conditions on its own fields and on its nested sub-items.
        ''' </summary>
        Public ReadOnly Property WhereObject() As WhereObject
            Get
                Return mvarWhereObject
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A list of fields. A field added to a list that belongs to a Report or a sub-item takes that
    ''' owner as its Parent.
    ''' </summary>
    Public Class Fields
        Inherits System.Collections.ObjectModel.Collection(Of Field)

        Private mvarOwner As Object

        Public Sub New()
        End Sub

        Friend Sub New(ByVal owner As Object)
            mvarOwner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Field)
            If Not mvarOwner Is Nothing AndAlso Not item Is Nothing Then
                item.SetParent(mvarOwner)
            End If
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Field)
            If Not mvarOwner Is Nothing AndAlso Not item Is Nothing Then
                item.SetParent(mvarOwner)
            End If
            MyBase.SetItem(index, item)
        End Sub
    End Class

End Namespace
