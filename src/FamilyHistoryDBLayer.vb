Imports System
Imports System.Data
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads the family history of a patient (FAMILY_HISTORY) and describes the table to the search
''' tool, in the same way as MedicalHistoryDBLayer does for MEDICAL_HISTORY.
''' </summary>
Public Class FamilyHistoryDBLayer
    Implements SearchObject.ISearchableObject

    ''' <summary>
    ''' The family-history entries of a patient in problem-date order, or an empty collection.
    ''' </summary>
    Public Shared Function getMedHistByPatient(ByVal id As Integer) As FamilyHistories
        Dim conn As IDBHandler
        Dim reader As IDataReader
        Dim fhs As New FamilyHistories()
        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FbCommand = conn.getCommand
            ' Ordering by FAMILY_HISTORY_ID after the problem date gives rows with equal or
            ' missing dates a fixed order.
            cmd.CommandText = "select * from FAMILY_HISTORY where PATIENT_ID = @PATIENT_ID order by FAMILY_HISTORY_DATE_OF_PROBLEM, FAMILY_HISTORY_ID"
            ' This overload infers the parameter type from the Integer value instead of declaring
            ' FbDbType as FamilyDBLayer does.
            cmd.Parameters.Add("@PATIENT_ID", id)
            ' The command is executed directly rather than through the handler's executeQry.
            reader = cmd.ExecuteReader()
            While reader.Read()
                ' AddNew appends one item per row, so the collection keeps the query's order.
                populateHist(DirectCast(fhs.AddNew, FamilyHistory), reader)
            End While
            reader.Close()
            ' Rows just read are not changes.
            fhs.clearDirty()
            ' Both the success path and the error path free the handler with the same False
            ' argument.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
            Throw (e)
        End Try
        Return fhs
    End Function

    Private Shared Sub populateHist(ByVal hist As FamilyHistory, ByVal reader As IDataReader)
        ' Wrapping the setters in an edit means the per-field PropertyChanged events are replaced
        ' by the single "All" that EndEdit raises. This happens because the ID setter always
        ' changes the value from -1. EndEdit also clears mIsEditableNew, so a later CancelEdit
        ' restores the snapshot instead of removing the entry.
        hist.BeginEdit()
        hist.ID = DBFunction.DBToInt(reader, "FAMILY_HISTORY_ID", False)
        hist.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        hist.HistoryYear = DBFunction.DBtoString(reader.Item("FAMILY_HISTORY_YEAR"))
        hist.HistoryDate = DBFunction.DBToDate(reader.Item("FAMILY_HISTORY_DATE_OF_PROBLEM"))
        hist.Condition = DBFunction.DBtoString(reader.Item("FAMILY_HISTORY_PROBLEMS"))
        ' clearDirty and clearNew run before EndEdit so that the loaded entry is neither dirty nor
        ' new once the edit closes.
        hist.clearDirty()
        hist.clearNew()
        hist.EndEdit()
    End Sub

    ''' <summary>
    ''' The primary key that the search tools use to identify a family history row.
    ''' </summary>
    Private Function getPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim retVal As New SearchObject.Fields
        Dim field As New SearchObject.Field

        ' Only FAMILY_HISTORY_ID is returned, so the key is a single column. GetMandatoryFields
        ' builds on this list.
        field.DBFieldName = "FAMILY_HISTORY_ID"
        field.DefaultHeaderName = String.Empty
        field.FieldType = SearchObject.FieldType.dbInteger
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_ID"
        field.XmlTableName = TableName

        ' Each call builds a new Fields collection, so callers that add to it do not change later
        ' results.
        retVal.Add(field)

        Return retVal
    End Function


    ''' <summary>
    ''' Fields offered to the search tool. With getChildren set, the Patient object is added as a
    ''' child, joined on patient_id.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim retVal As New SearchObject.Fields
        Dim field As SearchObject.Field

        field = New SearchObject.Field

        ' Fields are offered to the search tool in the order they are added here.
        field.DBFieldName = "FAMILY_HISTORY_YEAR"
        field.DefaultHeaderName = "Year"
        field.DisplayName = "Year"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_YEAR"
        field.XmlTableName = TableName

        retVal.Add(field)


        field = New SearchObject.Field

        ' This and most of the following columns can be searched, but populateHist does not read
        ' them. A FamilyHistory object carries only the year, problem date and condition.
        field.DBFieldName = "FAMILY_HISTORY_AGE"
        field.DefaultHeaderName = "Age"
        field.DisplayName = "Age"
        field.FieldType = SearchObject.FieldType.dbInteger
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_AGE"
        field.XmlTableName = TableName

        retVal.Add(field)


        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_DATE_RECORDED"
        field.DefaultHeaderName = "Rec Date"
        field.DisplayName = "Rec Date"
        field.FieldType = SearchObject.FieldType.dbDate
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_DATE_RECORDED"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_DATE_OF_PROBLEM"
        field.DefaultHeaderName = "Problem Date"
        field.DisplayName = "Problem Date"
        field.FieldType = SearchObject.FieldType.dbDate
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_DATE_OF_PROBLEM"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_PERIOD"
        field.DefaultHeaderName = "Period"
        field.DisplayName = "Period"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_PERIOD"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        ' This is the column that populateHist loads into FamilyHistory.Condition and that the
        ' letter merge prints.
        field.DBFieldName = "FAMILY_HISTORY_PROBLEMS"
        field.DefaultHeaderName = "Condition"
        field.DisplayName = "Condition"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_PROBLEMS"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_HEREDITARY"
        field.DefaultHeaderName = "Famillial"
        field.DisplayName = "Famillial"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_HEREDITARY"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_CONFIDENTIAL"
        field.DefaultHeaderName = "Confidential"
        field.DisplayName = "Confidential"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_CONFIDENTIAL"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_IS_SURGICAL"
        field.DefaultHeaderName = "Surgical"
        field.DisplayName = "Surgical"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_IS_SURGICAL"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_IS_ACTIVE"
        field.DefaultHeaderName = "Active"
        field.DisplayName = "Active"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_IS_ACTIVE"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_MEDICAL"
        field.DefaultHeaderName = "Medical"
        field.DisplayName = "Medical"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_MEDICAL"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_NOTES"
        field.DefaultHeaderName = "Comments"
        field.DisplayName = "Comments"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_NOTES"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "FAMILY_HISTORY_SIDE"
        field.DefaultHeaderName = "Side"
        field.DisplayName = "Side"
        ' This is the only field of type dbEnum, and the only one that sets an EnumFormatter.
        field.FieldType = SearchObject.FieldType.dbEnum
        field.EnumFormatter = New SSide
        field.TableName = TableName
        field.XmlName = "FAMILY_HISTORY_SIDE"
        field.XmlTableName = TableName

        retVal.Add(field)

        ' The child pulls in the Patient's own searchable fields, so the search can filter on
        ' patient columns alongside family history ones.
        If getChildren Then
            'PATIENT......................................................
            field = New SearchObject.Field

            ' The child field names no column of its own; it stands for the link to PATIENT that
            ' is described by the join arrays below.
            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Patient"
            field.FieldType = SearchObject.FieldType.dbChildSearchObject
            field.SubItemType = SearchObject.SubItemType.dbTransaction
            field.TableName = "PATIENT"
            field.RelationName = "PATIENT"
            field.XmlName = "PATIENT"
            ' TableName and RelationName point at PATIENT, but the XML table stays FAMILY_HISTORY,
            ' the table that owns the link.
            field.XmlTableName = TableName
            ' MyJoinFields and RelJoinFields pair up by position: this table's patient_id joins
            ' the Patient table's patient_id.
            field.MyJoinFields = New String() {"patient_id"}
            field.RelJoinFields = New String() {"patient_id"}
            ' One Patient instance supplies the searchable object and a second supplies the type
            ' passed to it.
            field.SearchableObject = (New Patient).getSearchableObject(New Patient().GetType)
            retVal.Add(field)
        End If
        Return retVal
    End Function

    Private Function getSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        ' Passes getChildren on, so selectable fields include the Patient child only when asked
        ' for.
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Building the report data set is left entirely to DataSetCreator.
    ''' </summary>
    Private Function getReportDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        ' A new DataSetCreator is made on every call, so no state is carried from one report to
        ' the next.
        Dim dsc As New DataSetCreator
        Return dsc.GetDataSet(rpt)
    End Function

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Family History"
        End Get
    End Property


    ''' <summary>
    ''' Also used as XmlTableName for every field, so the table and XML names stay the same.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "FAMILY_HISTORY"
        End Get
    End Property

    ''' <summary>
    ''' The key plus patient_id, so every result row can be tied back to both the record and its
    ''' patient.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim retVal As SearchObject.Fields
        Dim field As SearchObject.Field
        ' The patient_id field is added to the new collection that getPkFields returns, so the
        ' order is the key first and the patient second.
        retVal = getPkFields()

        field = New SearchObject.Field
        ' The column name is written in lower case to match the join fields; the XML name is
        ' written in upper case.
        field.DBFieldName = "patient_id"
        field.DisplayName = ""
        field.FieldType = SearchObject.FieldType.dbInteger
        field.TableName = Me.TableName
        field.DefaultHeaderName = String.Empty
        field.XmlName = "PATIENT_ID"
        field.TableName = TableName
        field.XmlTableName = TableName

        retVal.Add(field)

        Return retVal
    End Function

    ''' <summary>
    ''' The where clause is built by DataSetCreator against this object's table name.
    ''' </summary>
    Private Function getWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator
        ' The same table name that is used for every field is passed on, so the where clause
        ' refers to FAMILY_HISTORY.
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            ' The result is FamilyHistory, the class whose getSearchableObject returns this layer,
            ' so the search tool can move from one to the other in either direction.
            Return GetType(FamilyHistory)
        End Get
    End Property
End Class
