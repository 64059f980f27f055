Namespace Global.SearchObject

    ''' <summary>
    ''' An object (usually a data layer) that can be searched by a Report: it describes its table and
    ''' fields and runs the report.
    ''' </summary>
    Public Interface ISearchableObject
        ReadOnly Property TableName() As String
        ReadOnly Property DisplayText() As String
        ReadOnly Property ObjectType() As System.Type
        Function GetPkFields() As Fields
        Function GetMandatoryFields() As Fields
        Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As Fields
        Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields
        Function GetWhereCond(ByVal rpt As Report) As String
        Function GetDataSet(ByVal rpt As Report) As System.Data.DataSet
    End Interface

    ''' <summary>
    ''' A data class that hands out the searchable object for its type.
    ''' </summary>
    Public Interface ISearchableObjectProvider
        Function getSearchableObject(ByVal typ As System.Type) As ISearchableObject
    End Interface

    ''' <summary>
    ''' Converts an enumerated field between its stored code and its displayed text. It also holds
    ''' the value a condition searches for (set by SetFromString or SetFromDB, read by ToDBString).
    ''' </summary>
    Public Interface IEnumFormatter
        Sub SetFromDB(ByVal dbString As String)
        Sub SetFromString(ByVal dispString As String)
        Function ToDBString() As String
        Function ToString(ByVal dbString As String) As String
        Function GetValueList() As String()
        Function GetDbTextPairs() As System.Collections.Hashtable
    End Interface

    ''' <summary>
    ''' A field whose searched value is computed: the formatter names the result column, turns the
    ''' entered condition into the stored value and operator, and stored values into displayed ones.
    ''' </summary>
    Public Interface ICalculatedFieldFormatter
        Function getDbOperator(ByVal op As [operator]) As String
        Function GetDbTextPairs() As System.Collections.Hashtable
        Function GetFieldName() As String
        Function GetValueList() As String()
        Function setCondFromStr(ByVal str As String) As String
        Sub SetFromDB(ByVal dbString As String)
        Sub SetFromString(ByVal dispString As String)
        Function ToDBString() As String
        Function ToString(ByVal dbString As String) As String
    End Interface

    ''' <summary>
    ''' A condition that is not a plain column comparison: the user picks an item from GetItemList,
    ''' an operator from GetOperatorsList and a time range; the condition gives the SQL.
    ''' </summary>
    Public Interface ISpecialCondition
        Function GetDisplayMember() As String
        Function GetIDMember() As String
        Function GetItemList() As System.Collections.IList
        Function GetOperatorsList() As System.Collections.IList
        Function GetWhereCondition(ByVal selectedItem As Object, ByVal selectedOperator As [operator], ByVal range As TimeRange) As String
        Function GetTableNames(ByVal selectedItem As Object, ByVal selectedOperator As [operator], ByVal range As TimeRange) As String
    End Interface

End Namespace
