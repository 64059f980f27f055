Namespace Global.SearchObject

    ''' <summary>
    ''' Kind of a searchable field. It decides how a condition's value is written into SQL
    ''' (DataSetCreator.getDbStringVal) and whether the field is a column or a sub-item that joins
    ''' another searchable object. The data layers name the same kind in several ways; those names
    ''' are one value here, so a condition reads the same whichever name its field was given.
    ''' </summary>
    Public Enum FieldType
        NoType = 0

        ' key and binding columns
        Primary = 1
        BindedField = Primary
        HiddenType = Primary

        ' text
        Text = 2
        [String] = Text
        TextType = Text
        StringType = Text
        TextField = Text
        StringField = Text
        JustString = Text
        StringValue = Text
        TextBxType = Text
        IsString = Text
        CHAR_FIELD = Text
        CharacterField = Text
        StringL = Text
        dbString = Text
        FIELD = Text

        ' numbers, written into SQL as they are
        Number = 3
        Numeric = Number
        NumType = Number
        NumberType = Number
        NumberField = Number
        IntType = Number
        IntegerType = Number
        IntegerField = Number
        INTFIELD = Number
        [Integer] = Number
        dbInteger = Number
        NumberL = Number
        DoubleType = Number
        DecimalField = Number
        Currency = Number
        MoneyType = Number
        AmountField = Number

        ' dates and times
        [Date] = 4
        DateType = [Date]
        DateField = [Date]
        dbDate = [Date]
        Datetime = [Date]
        DateTimeField = [Date]
        Time = 5
        TimeType = Time
        TimeField = Time

        ' yes/no
        [Boolean] = 6
        BooleanType = [Boolean]
        BoolType = [Boolean]
        Bool = [Boolean]
        BitType = [Boolean]
        IsBool = [Boolean]
        BOOLEAN_FIELD = [Boolean]
        BooleanField = [Boolean]
        BoolValue = [Boolean]
        dbYesNoBoolean = [Boolean]

        ' a code shown through the field's EnumFormatter
        Enumerated = 7
        Enumeration = Enumerated
        EnumType = Enumerated
        EnumField = Enumerated
        dbEnum = Enumerated

        ' a value picked from a list
        Lookup = 8

        ' a value computed by the field's CalculatedFieldFormatter
        CalculatedField = 9
        CalculatedFieldType = CalculatedField

        ' another searchable object joined through MyJoinFields/RelJoinFields
        Subitem = 10
        SubItemType = Subitem
        Child = Subitem
        ChildObject = Subitem
        ChildType = Subitem
        ParentType = Subitem
        RelatedType = Subitem
        SubObjectType = Subitem
        ObjectField = Subitem
        ObjectType = Subitem
        SEARCHABLE_OBJECT = Subitem
        SearchableObject = Subitem
        SEARCHABLE_COLLECTION_FIELD = Subitem
        SingleObjectReferenceField = Subitem
        CollectionL = Subitem
        dbChildSearchObject = Subitem
    End Enum

    ''' <summary>
    ''' How a sub-item relates to the object that owns it. Parent: one row per owner row; it is
    ''' left-joined into the owner's query. Child: many rows per owner row; it becomes a table of
    ''' its own in the report's DataSet, linked by a DataRelation.
    ''' </summary>
    Public Enum SubItemType
        Parent = 0
        OneToOne = Parent
        One_To_One = Parent
        One = Parent
        myParent = Parent
        IsRelated = Parent
        SingleObject = Parent
        SEARCHABLE_OBJECT = Parent
        RelatedItem = Parent
        Item = Parent
        Detail = Parent
        Staff = Parent
        dbTransaction = Parent

        Child = 1
        OneToMany = Child
        One_To_Many = Child
        List = Child
        Collection = Child
        LinkedSearchList = Child
        Voucher = Child
    End Enum

    ''' <summary>
    ''' Comparison of a search condition. Several names stand for one comparison.
    ''' </summary>
    Public Enum [operator]
        Equals = 0
        Equal = Equals
        OEqual = Equals
        NotEqual = 1
        LessThan = 2
        Less = LessThan
        OLessThan = LessThan
        LessThanOrEquals = 3
        LessThanEq = LessThanOrEquals
        OLessThanEqual = LessThanOrEquals
        MoreThan = 4
        Greater = MoreThan
        OGreaterThan = MoreThan
        MoreThanOrEquals = 5
        GreaterThanEq = MoreThanOrEquals
        OGreaterThanEqual = MoreThanOrEquals
        [Like] = 6
        OLike = [Like]
        IsNull = 7
        IsNotNull = 8
        InList = 9
        NotInList = 10
        PatientHasMeasurement = 11
        PatientHasNotMeasurement = 12
    End Enum

    ''' <summary>
    ''' How far back a special condition looks, counted from today.
    ''' </summary>
    Public Enum TimeRange
        AnyTime = 0
        OneMonth
        ThreeMonths
        SixMonths
        OneYear
        OneYearHalf
        TwoYears
    End Enum

End Namespace
