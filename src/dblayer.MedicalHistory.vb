' Loads and saves patients' medical history rows, and describes the MEDICAL_HISTORY table to a
' generic search and report layer. Each shared method borrows a handler from the pool singleton,
' runs SQL built as text, and returns the handler to the pool. Reads pass each row through
' populateHist to fill MedicalHistory objects. Writes go through the private save overload, which
' calls an insert or an update stored procedure. Condition texts that have no code can be listed
' and then linked to a code, or replaced by one; the instance members implement ISearchableObject
' and leave data set and where-clause building to DataSetCreator.
Imports System
Imports System.Data
Imports HWSCommon
Imports HWSCommon.Enums

Imports FirebirdSql.Data.FirebirdClient
Imports GPC.Interfaces


''' <summary>
''' Instances hold no fields, and every instance member answers from fixed values or delegates, so
''' any new instance serves the search layer in the same way.
''' </summary>
Public Class MedicalHistoryDBLayer
    Implements SearchObject.ISearchableObject
    ''' <summary>
    ''' Returns a single column listing each condition text that appears on a row with a null
    ''' MED_CODE, that is, a row still waiting to be coded. The distinct makes a text shared by many
    ''' patients appear only once.
    ''' </summary>
    Public Shared Function getMedHistByFreeText() As DataTable
        Dim sSql As String
        Dim conn As IDBHandler
        sSql = "select distinct(MEDICAL_HISTORY_PROBLEMS) from medical_history where medical_history.MED_CODE is null"
        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Return conn.getDataTable(sSql)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
            Throw (e)
        Finally
            ' Finally runs after the Return expression has been evaluated, so the DataTable is
            ' already built when the handler goes back to the pool.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        End Try
    End Function

    ''' <summary>
    ''' Sets MED_CODE on every row, for every patient, whose condition text exactly equals freetext,
    ''' and leaves the text itself unchanged. The values returned by getMedHistByFreeText are the
    ''' natural input for freetext.
    ''' </summary>
    Public Shared Sub UpdateMedHistLinkFreeToCode(ByVal freetext As String, ByVal code As String)
        Dim sSql As String
        Dim conn As IDBHandler
        sSql = "update MEDICAL_HISTORY set medical_history.MED_CODE = {0} where MEDICAL_HISTORY_PROBLEMS = {1}"
        ' The code is passed to StringToDB with a different second flag than the text, so the two
        ' values are converted differently.
        sSql = String.Format(sSql, DBFunction.StringToDB(code, False, False, True), DBFunction.StringToDB(freetext, False, True, True))
        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            conn.executeCmd(sSql)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
            Throw (e)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the link method but also rewrites the condition text to displayname. Afterwards a
    ''' second call with the same freetext matches no rows, because no row carries that text any
    ''' more.
    ''' </summary>
    Public Shared Sub UpdateMedHistReplaceFreeToCode(ByVal freetext As String, ByVal code As String, ByVal displayname As String)
        Dim sSql As String
        Dim conn As IDBHandler
        sSql = "update MEDICAL_HISTORY set medical_history.MED_CODE = {0}, MEDICAL_HISTORY_PROBLEMS = {1} where MEDICAL_HISTORY_PROBLEMS = {2}"
        sSql = String.Format(sSql, DBFunction.StringToDB(code, False, False, True), DBFunction.StringToDB(displayname, False, True, True), DBFunction.StringToDB(freetext, False, True, True))
        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            conn.executeCmd(sSql)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
            Throw (e)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's collection when one is given, otherwise a new one. When excludeNonMedical
    ''' is set, rows whose type is '5' are left out.
    ''' </summary>
    Public Shared Function getMedHistByPatient(ByVal id As Integer, Optional ByVal mh As MedicalHistories = Nothing, Optional ByVal excludeNonMedical As Boolean = False) As MedicalHistories
        Dim sSql As String
        Dim conn As IDBHandler
        Dim reader As IDataReader
        Dim mhs As MedicalHistories

        If mh Is Nothing Then
            mhs = New MedicalHistories()
        Else
            mhs = mh
        End If

        ' The collection is cleared first, so reloading into an existing collection replaces its
        ' contents instead of appending to them.
        mhs.Clear()
        sSql = "select * from {0} where patient_id = {1}"
        sSql = String.Format(sSql, "MEDICAL_HISTORY", id)
        If excludeNonMedical Then
            ' The explicit "is null" test is needed because in SQL a null type fails "<> '5'";
            ' without it, untyped rows would be dropped as well.
            sSql = sSql + " and (MEDICAL_HISTORY_TYPE is null or MEDICAL_HISTORY_TYPE <> '5')"
        End If

        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            reader = conn.executeQry(sSql)
            While reader.Read()
                ' AddNew creates the item inside the collection, and populateHist then fills it
                ' and marks it clean and not new.
                populateHist(DirectCast(mhs.AddNew, MedicalHistory), reader)
            End While
            ' The dirty flag is cleared after all items are added, so callers see a freshly loaded
            ' set as unchanged.
            mhs.clearDirty()

            ' There is no Finally block here, so the handler is freed once on success and once in
            ' the Catch on failure.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
            Throw (e)
        End Try
        Return mhs
    End Function


    ''' <summary>
    ''' Returns Nothing when no row has this id; otherwise only the first row read is used.
    ''' </summary>
    Public Shared Function getMedHistByID(ByVal id As Integer) As MedicalHistory
        Dim sSql As String
        Dim conn As IDBHandler
        Dim reader As IDataReader
        Dim mh As MedicalHistory = Nothing
        sSql = "select * from {0} where MEDICAL_HISTORY_ID = {1}"
        sSql = String.Format(sSql, "MEDICAL_HISTORY", id)

        Try
            conn = DBPoolHandlerFactory.GetInstance.getNewHandler()
            reader = conn.executeQry(sSql)
            If reader.Read Then
                mh = New MedicalHistory()
                populateHist(mh, reader)
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(conn, False)
            Throw (e)
        End Try
        Return mh
    End Function

    ''' <summary>
    ''' Saves every item using one shared handler. On failure the handler is freed with True instead
    ''' of False, and the error is rethrown. Items saved before the failure keep their new ids and
    ''' cleared flags, because the private save updates each object right after its own statement
    ''' runs.
    ''' </summary>
    Public Shared Sub save(ByVal mhs As MedicalHistories)
        Dim mh As MedicalHistory
        Dim dbhdlr As IDBHandler
        dbhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            For Each mh In mhs
                save(mh, dbhdlr)
            Next
            ' The collection's dirty flag is cleared only after every item has saved.
            mhs.clearDirty()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhdlr, False)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhdlr, True)
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by HistoryID alone; any collection that still holds mh is left untouched.
    ''' </summary>
    Public Shared Sub Delete(ByVal mh As MedicalHistory)
        Dim sSql As String = "Delete from medical_history where medical_history_id={0}"
        Dim dbhdlr As IDBHandler
        dbhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            sSql = String.Format(sSql, mh.HistoryID)
            dbhdlr.executeCmd(sSql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhdlr, False)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbhdlr, True)
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a call to medical_history_insert, selected as a row set so the new id can be read
    ''' back, or to medical_history_update, executed with the id as its first argument. The
    ''' arguments after that follow a fixed order that must match the procedure parameters. A new
    ''' column therefore has to be added at the same position in this list and in both procedures.
    ''' </summary>
    Private Shared Sub save(ByVal mh As MedicalHistory, ByVal dbhdlr As IDBHandler)
        Dim sSql As String
        Dim saveSql As String = "select * from medical_history_insert("
        Dim updateSql As String = "execute procedure medical_history_update("
        Dim fbCmd As FbCommand
        Dim reader As IDataReader

        If mh.IsNew Then
            sSql = saveSql
        Else
            ' For an update of HistoryID 42, the text begins "execute procedure
            ' medical_history_update(42," and the shared list follows. The insert call has no id
            ' argument because the procedure produces it.
            sSql = updateSql & mh.HistoryID & ","
        End If
        sSql = sSql & DBFunction.IntToDB(mh.PatientID) & ","
        sSql = sSql & DBFunction.StringToDB(mh.HistoryYear, False, True, True) & ","
        sSql = sSql & DBFunction.DateToDB(mh.RecDate) & ","
        sSql = sSql & DBFunction.DateToDB(mh.HistoryDate) & ","
        sSql = sSql & DBFunction.StringToDB(mh.HistoryPeriod, False, True, True) & ","
        sSql = sSql & DBFunction.IntToDB(mh.Age) & ","
        sSql = sSql & DBFunction.IntToDB(mh.Side) & ","
        sSql = sSql & DBFunction.StringToDB(mh.Condition, False, True, True) & ","
        sSql = sSql & DBFunction.BoolToDB(mh.Heriditary) & ","
        sSql = sSql & DBFunction.BoolToDB(mh.Confidential) & ","
        sSql = sSql & DBFunction.BoolToDB(mh.Surgical) & ","
        sSql = sSql & DBFunction.BoolToDB(mh.Family) & ","
        sSql = sSql & DBFunction.StringToDB(mh.ActiveTemp, False, True, True) & ","
        sSql = sSql & DBFunction.StringToDB(mh.Comment, False, True, True) & ","
        sSql = sSql & DBFunction.StringToDB(mh.FamilyDetails, False, True, True) & ","
        sSql = sSql & DBFunction.BoolToDB(mh.IsMedical) & ","
        sSql = sSql & DBFunction.StringToDB(mh.ICPCCODE, False, True, True) & ","
        sSql = sSql & DBFunction.StringToDB(mh.TERMCODE, False, True, True) & ","
        sSql = sSql & DBFunction.StringToDB(mh.ICPCCODE6, False, True, True) & ","
        ' MedCode is the only value passed as a command parameter instead of being written into
        ' the text; its value is bound to @medcode on the command below.
        sSql = sSql & "@medcode" & ","
        ' AppointmentID goes through the Firebird-specific null helper, unlike the other integers,
        ' which use IntToDB.
        sSql = sSql & FBDBFunction.IntNullToDB(mh.AppointmentID) & ","
        sSql = sSql & DBFunction.StringToDB(mh.HistoryType, False, True, True) & ","
        sSql = sSql & DBFunction.DateToDB(mh.RemissionDate)
        sSql = sSql & ")"

        fbCmd = dbhdlr.getCommand
        With fbCmd
            .Parameters.Add("@medcode", FbDbType.VarChar).Value = mh.MedCode

            .CommandText = sSql
            If (Not mh.IsNew) Then
                .ExecuteNonQuery()
            Else
                reader = .ExecuteReader()
                If reader.Read Then
                    ' The first column of the first returned row is taken as the new id. If the
                    ' procedure returns no row, the id is left unchanged.
                    mh.setHistoryId(CType(reader(0), Integer))
                End If
                reader.Close()
            End If
        End With
        ' Clearing the new flag sends any later save of the same object down the update path with
        ' the id it now holds.
        mh.clearDirty()
        mh.clearNew()
    End Sub

    ''' <summary>
    ''' The id and the patient id are set through setter methods, while the remaining values use
    ''' properties. Clearing the dirty and new flags before EndEdit makes the loaded values count as
    ''' stored state rather than as edits.
    ''' </summary>
    Private Shared Sub populateHist(ByVal hist As MedicalHistory, ByVal reader As IDataReader)
        hist.BeginEdit()
        hist.setHistoryId(DBFunction.DBToInt(reader, "MEDICAL_HISTORY_ID", False))
        hist.setPatientId(DBFunction.DBToInt(reader, "PATIENT_ID", False))
        hist.HistoryYear = DBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_YEAR"))
        hist.RecDate = DBFunction.DBToDate(reader.Item("MEDICAL_HISTORY_DATE_RECORDED"))
        hist.HistoryDate = DBFunction.DBToDate(reader.Item("MEDICAL_HISTORY_DATE_OF_PROBLEM"))
        hist.HistoryPeriod = DBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_PERIOD"))
        hist.Age = DBFunction.DBToInt(reader, "MEDICAL_HISTORY_AGE", False)
        ' The stored integer is cast straight to Side, with no check that it is a defined member.
        hist.Side = CType(DBFunction.DBToInt(reader, "MEDICAL_HISTORY_SIDE", False), Side)
        hist.Condition = DBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_PROBLEMS"))
        hist.Heriditary = DBFunction.DBToBool(reader.Item("MEDICAL_HISTORY_HEREDITARY"))
        hist.Confidential = DBFunction.DBToBool(reader.Item("MEDICAL_HISTORY_CONFIDENTIAL"))
        hist.Surgical = DBFunction.DBToBool(reader.Item("MEDICAL_HISTORY_IS_SURGICAL"))
        hist.Family = DBFunction.DBToBool(reader.Item("MEDICAL_HISTORY_IS_FAMILY"))
        hist.Comment = DBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_NOTES"))
        hist.FamilyDetails = DBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_FAMILY_DETAILS"))
        hist.IsMedical = DBFunction.DBToBool(reader.Item("MEDICAL_HISTORY_MEDICAL"))
        hist.ActiveTemp = DBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_IS_ACTIVE"))
        hist.ICPCCODE = DBFunction.DBtoString(reader.Item("ICPCCODE"))
        hist.TERMCODE = DBFunction.DBtoString(reader.Item("TERMCODE"))
        ' MED_CODE is read with ToString instead of a DBFunction helper, so a null column becomes
        ' an empty string.
        hist.MedCode = reader.Item("MED_CODE").ToString()
        hist.AppointmentID = FBDBFunction.DBToNullInt(reader, "APPOINTMENT_ID")
        ' The type column is read as text and turned into a MedicalHistoryType by
        ' StringToMedicalHistoryType; save writes HistoryType back through StringToDB.
        hist.HistoryType = StringToMedicalHistoryType(FBDBFunction.DBtoString(reader.Item("MEDICAL_HISTORY_TYPE")))
        hist.RemissionDate = DBFunction.DBToDate(reader.Item("MEDICAL_HISTORY_DATE_REMISION"))

        hist.clearDirty()
        hist.clearNew()
        hist.EndEdit()
    End Sub


    ''' <summary>
    ''' The key is the single column MEDICAL_HISTORY_ID; it has an empty header, so it is a
    ''' technical field rather than a labelled column.
    ''' </summary>
    Private Function getPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim retVal As New SearchObject.Fields
        Dim field As New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_ID"
        field.DefaultHeaderName = String.Empty
        field.FieldType = SearchObject.FieldType.dbInteger
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_ID"
        field.XmlTableName = TableName

        retVal.Add(field)

        Return retVal
    End Function


    ''' <summary>
    ''' Each field maps a column to a label and a search type, and the flags are typed as yes/no
    ''' booleans. With getChildren set, the Patient search object is attached as a child joined on
    ''' patient_id in both tables, so a search can include patient criteria.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim retVal As New SearchObject.Fields
        Dim field As SearchObject.Field

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_YEAR"
        field.DefaultHeaderName = "Year"
        field.DisplayName = "Year"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_YEAR"
        field.XmlTableName = TableName

        retVal.Add(field)


        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_AGE"
        field.DefaultHeaderName = "Age"
        field.DisplayName = "Age"
        field.FieldType = SearchObject.FieldType.dbInteger
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_AGE"
        field.XmlTableName = TableName

        retVal.Add(field)


        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_DATE_RECORDED"
        field.DefaultHeaderName = "Rec Date"
        field.DisplayName = "Rec Date"
        field.FieldType = SearchObject.FieldType.dbDate
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_DATE_RECORDED"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_DATE_OF_PROBLEM"
        field.DefaultHeaderName = "Problem Date"
        field.DisplayName = "Problem Date"
        field.FieldType = SearchObject.FieldType.dbDate
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_DATE_OF_PROBLEM"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_PERIOD"
        field.DefaultHeaderName = "Period"
        field.DisplayName = "Period"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_PERIOD"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_PROBLEMS"
        field.DefaultHeaderName = "Condition"
        field.DisplayName = "Condition"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_PROBLEMS"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_HEREDITARY"
        field.DefaultHeaderName = "Famillial"
        field.DisplayName = "Famillial"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_HEREDITARY"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_CONFIDENTIAL"
        field.DefaultHeaderName = "Confidential"
        field.DisplayName = "Confidential"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_CONFIDENTIAL"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_IS_SURGICAL"
        field.DefaultHeaderName = "Surgical"
        field.DisplayName = "Surgical"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_IS_SURGICAL"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_IS_ACTIVE"
        field.DefaultHeaderName = "Active"
        field.DisplayName = "Active"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_IS_ACTIVE"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_MEDICAL"
        field.DefaultHeaderName = "Medical"
        field.DisplayName = "Medical"
        field.FieldType = SearchObject.FieldType.dbYesNoBoolean
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_MEDICAL"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_NOTES"
        field.DefaultHeaderName = "Comments"
        field.DisplayName = "Comments"
        field.FieldType = SearchObject.FieldType.dbString
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_NOTES"
        field.XmlTableName = TableName

        retVal.Add(field)

        field = New SearchObject.Field

        field.DBFieldName = "MEDICAL_HISTORY_SIDE"
        field.DefaultHeaderName = "Side"
        field.DisplayName = "Side"
        field.FieldType = SearchObject.FieldType.dbEnum
        ' Side is stored as an integer, so it is typed as an enum and displayed through the SSide
        ' formatter.
        field.EnumFormatter = New SSide
        field.TableName = TableName
        field.XmlName = "MEDICAL_HISTORY_NOTES"
        field.XmlTableName = TableName

        retVal.Add(field)

        If getChildren Then
            'PATIENT......................................................
            field = New SearchObject.Field

            field.DBFieldName = ""
            field.DefaultHeaderName = ""
            field.DisplayName = "Patient"
            field.FieldType = SearchObject.FieldType.dbChildSearchObject
            field.SubItemType = SearchObject.SubItemType.dbTransaction
            field.TableName = "PATIENT"
            field.RelationName = "PATIENT"
            field.XmlName = "PATIENT"
            field.XmlTableName = TableName
            field.MyJoinFields = New String() {"patient_id"}
            field.RelJoinFields = New String() {"patient_id"}
            ' A throwaway Patient instance supplies the child's searchable object, built from its
            ' own runtime type.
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
    ''' Builds the report data set entirely in DataSetCreator from the report definition.
    ''' </summary>
    Private Function getReportDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim ds As DataSet
        Dim dsc As New DataSetCreator
        ds = dsc.GetDataSet(rpt)
        Return ds
    End Function

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Medical History"
        End Get
    End Property


    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "MEDICAL_HISTORY"
        End Get
    End Property

    ''' <summary>
    ''' Starts from the new collection that getPkFields returns, so adding patient_id here leaves
    ''' the key list itself unaffected. The mandatory fields are the key plus patient_id.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim retVal As SearchObject.Fields
        Dim field As SearchObject.Field
        retVal = getPkFields()

        field = New SearchObject.Field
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
    ''' The where clause comes from DataSetCreator, scoped to this object's table name.
    ''' </summary>
    Private Function getWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim s As String
        Dim dsc As New DataSetCreator
        s = dsc.getWhereCond(rpt, TableName)
        Return s
    End Function

    ''' <summary>
    ''' Tells the search layer which business class the rows of this table describe.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(MedicalHistory)
        End Get
    End Property
End Class
