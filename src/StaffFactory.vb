Imports HWSCommon
Imports SearchObject
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Data access for staff (STAFF table). Every shared method borrows a handler from
''' DBPoolHandlerFactory and returns it in Finally. An instance describes the STAFF table to the
''' search and report tool (Staff.getSearchableObject).
''' </summary>
Public Class StaffFactory
    Implements ISearchableObject

    ''' <summary>
    ''' The provider number given to nurses. They hold a number for the books but are not
    ''' doctors (Staff.IsDoctor) and do not count as licensed providers (LicenseManager).
    ''' </summary>
    Public Const NURSE_PROV_NO As String = "NURSE"

    ''' <summary>
    ''' STAFF_DELETED &lt;&gt; '1' alone would also drop rows where the column is null, because a
    ''' comparison with null is not true in SQL. The "or is null" keeps those rows as not deleted,
    ''' and the parentheses keep that "or" from bypassing the provider-number tests. There is no
    ''' order by, so rows come in the order the database gives.
    ''' </summary>
    Private Const BILLABLE_NOT_DELETED_SQL As String = "select * from staff where STAFF_PROVIDER_NO is not null and STAFF_PROVIDER_NO <> '' and (STAFF_DELETED <> '1' or STAFF_DELETED is null)"
    ''' <summary>
    ''' Uses the same provider-number tests as the not-deleted query, but matches only STAFF_DELETED
    ''' = '1', ordered by last then first name. A null STAFF_DELETED does not match here, so such
    ''' rows appear only in the not-deleted query.
    ''' </summary>
    Private Const BILLABLE_DELETED_SQL As String = "select * from staff where STAFF_PROVIDER_NO is not null and STAFF_PROVIDER_NO <> '' and STAFF_DELETED = '1' order by STAFF_LNAME, STAFF_FNAME"

    ''' <summary>
    ''' The query of all billable staff still in use, with "*" as its only select list, so a
    ''' caller can put a column there (PracticeFactory makes a subquery of it).
    ''' </summary>
    Public Shared ReadOnly Property getAllBillableNotDeletedStaffDetailCollSql() As String
        Get
            Return BILLABLE_NOT_DELETED_SQL
        End Get
    End Property

    ''' <summary>
    ''' Nothing when no staff member has this id.
    ''' </summary>
    Public Shared Function getStaffDetailsById(ByVal id As Integer) As StaffDetails
        ' getStaffDetails returns a VB Collection, which is 1-based, so c(1) is the first row. If
        ' more than one row matches, only that first row is returned.
        Dim c As Collection = getStaffDetails("select * from staff where STAFF_ID = @VALUE", id, FbDbType.Integer)
        If c.Count = 0 Then Return Nothing
        Return CType(c(1), StaffDetails)
    End Function

    ''' <summary>
    ''' The staff member with this code (login key), or Nothing.
    ''' </summary>
    Public Shared Function getStaffByCode(ByVal code As String) As StaffDetails
        ' Uses the same first-row pick as getStaffDetailsById, with the code bound as VarChar.
        Dim c As Collection = getStaffDetails("select * from staff where STAFF_CODE = @VALUE", code, FbDbType.VarChar)
        If c.Count = 0 Then Return Nothing
        Return CType(c(1), StaffDetails)
    End Function

    ''' <summary>
    ''' The staff members paid into the bank account with this code.
    ''' </summary>
    Public Shared Function getStaffByBankCode(ByVal bankCode As String) As StaffCollection
        Dim ret As New StaffCollection
        Dim s As StaffDetails
        ' Each element of the returned Collection is cast to StaffDetails by the loop variable and
        ' added in the query's order: last name, then first name.
        For Each s In getStaffDetails("select * from staff where STAFF_BANK_CODE = @VALUE order by STAFF_LNAME, STAFF_FNAME", bankCode, FbDbType.VarChar)
            ret.Add(s)
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Staff members who have left but have a provider number, so their past bills and payments
    ''' still show in the reports.
    ''' </summary>
    Public Shared Function getAllDeletedBillableCollOfStaffDetails() As Collection
        ' Passing Nothing as value makes getStaffDetails add no @VALUE parameter, which this query
        ' does not use. The FbDbType argument is then never read.
        Return getStaffDetails(BILLABLE_DELETED_SQL, Nothing, FbDbType.Integer)
    End Function

    ''' <summary>
    ''' The STAFF_IDs of every staff member not deleted, as Integers.
    ''' </summary>
    Public Shared Function getAllStaffIDsNotDeleted() As Collection
        Dim ret As New Collection
        Dim hdlr As IDBHandler = Nothing
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' With no parameters, this call uses the plain-string executeQry. It applies the same
            ' null-aware deleted test as BILLABLE_NOT_DELETED_SQL. reader(0) is STAFF_ID, the only
            ' column selected.
            Dim reader As IDataReader = hdlr.executeQry("select STAFF_ID from staff where STAFF_DELETED <> '1' or STAFF_DELETED is null order by STAFF_ID")
            While reader.Read
                ret.Add(DBFunction.DBToInt(reader(0)))
            End While
            reader.Close()
        Catch ex As Exception
            ' Any failure is traced, then rethrown as a new Exception that carries only the
            ' message. Callers see a plain Exception, not the original type.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffFactory Method: getAllStaffIDsNotDeleted " & ex.Message)
            Throw New Exception(ex.Message)
        Finally
            ' Finally runs on both success and failure, so the handler goes back to the pool once
            ' per call.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' The STAFF row of one staff member as a table, or of every staff member not deleted when id
    ''' is -1, with the columns of the staff member's practice (the letters' doctor fields read both).
    ''' </summary>
    Public Shared Function getStaffDT(ByVal id As Integer) As DataTable
        Dim dt As New DataTable("STAFF")
        Dim hdlr As IDBHandler = Nothing
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = hdlr.getCommand
            ' An id of -1 returns every staff member not deleted, ordered by name. Any other id
            ' binds @STAFF_ID and returns only rows with that STAFF_ID, which may be none.
            If id = -1 Then
                ' The left join keeps staff with no STAFF_PRACTICE_ID or no matching practice;
                ' their practice columns are null.
                cmd.CommandText = "select * from staff left join practice on PRACTICE_ID = STAFF_PRACTICE_ID where STAFF_DELETED <> '1' or STAFF_DELETED is null order by STAFF_LNAME, STAFF_FNAME"
            Else
                cmd.CommandText = "select * from staff left join practice on PRACTICE_ID = STAFF_PRACTICE_ID where STAFF_ID = @STAFF_ID"
                cmd.Parameters.Add("@STAFF_ID", FbDbType.Integer).Value = id
            End If
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            ' Load builds the table's columns from the reader's schema, so every STAFF and
            ' PRACTICE column in the select appears in the returned table.
            dt.Load(reader)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffFactory Method: getStaffDT " & ex.Message)
            Throw New Exception(ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Runs sql, with value as @VALUE when it is not Nothing, and makes a clean StaffDetails of
    ''' each row.
    ''' </summary>
    Private Shared Function getStaffDetails(ByVal sql As String, ByVal value As Object, ByVal valueType As FbDbType) As Collection
        Dim ret As New Collection
        Dim hdlr As IDBHandler = Nothing
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.CommandText = sql
            ' A value of Nothing skips the parameter, for queries with no @VALUE such as
            ' BILLABLE_DELETED_SQL. Any other value is bound with valueType.
            If value IsNot Nothing Then
                cmd.Parameters.Add("@VALUE", valueType).Value = value
            End If
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            While reader.Read
                ' STAFF_ID goes to the constructor, and setStaffDetails fills the rest. clearDirty
                ' comes after that, once every value has been set.
                Dim s As New StaffDetails(DBFunction.DBToInt(reader, "STAFF_ID"))
                setStaffDetails(reader, s)
                s.clearDirty()
                ret.Add(s)
            End While
            reader.Close()
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffFactory Method: getStaffDetails " & ex.Message)
            Throw New Exception(ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Most columns use DBFunction converters. Only PracticeID goes through
    ''' FBDBFunction.DBToNullInt, so it can hold no value when STAFF_PRACTICE_ID is null. isLocum is
    ''' read as text, not as a Boolean.
    ''' </summary>
    Private Shared Sub setStaffDetails(ByVal reader As IDataReader, ByVal s As StaffDetails)
        s.Name.title = DBFunction.DBtoString(reader("STAFF_TITLE"))
        s.Name.firstName = DBFunction.DBtoString(reader("STAFF_FNAME"))
        s.Name.middleInitial = DBFunction.DBtoString(reader("STAFF_MI"))
        s.Name.lastName = DBFunction.DBtoString(reader("STAFF_LNAME"))
        s.Name.prefName = DBFunction.DBtoString(reader("STAFF_PREF_NAME"))
        s.Key = DBFunction.DBtoString(reader("STAFF_CODE"))
        s.IKey = DBFunction.DBtoString(reader("STAFF_IKEY"))
        s.BillingCode = DBFunction.DBtoString(reader("STAFF_BILLING_CODE"))
        s.ProvNo = DBFunction.DBtoString(reader("STAFF_PROVIDER_NO"))
        s.PresNo = DBFunction.DBtoString(reader("STAFF_PRESCRIBER_NO"))
        s.ProviderType = DBFunction.DBtoString(reader("STAFF_PROVIDER_TYPE"))
        s.PayeeProvID = DBFunction.DBToInt(reader, "STAFF_PAYEE_PROV_ID")
        s.PayeeProvNo = DBFunction.DBtoString(reader("STAFF_PAYEE_PROVNO"))
        s.LocumProvNo = DBFunction.DBtoString(reader("STAFF_LOCUM_PROVNO"))
        s.isLocum = DBFunction.DBtoString(reader("STAFF_IS_LOCUM"))
        s.isLocumForId = DBFunction.DBToInt(reader, "STAFF_IS_LOCUM_FOR_ID")
        s.IsLMO = DBFunction.DBToBool(reader("STAFF_IS_LMO"))
        s.IsAgreementSigned = DBFunction.DBToBool(reader("STAFF_IS_AGREEMENT_SIGNED"))
        s.IsSignedMandatory = DBFunction.DBToBool(reader("STAFF_IS_SIGNED_MANDATORY"))
        s.DontShowResults = DBFunction.DBToBool(reader("STAFF_DONT_SHOW_RESULTS"))
        s.TFN = DBFunction.DBtoString(reader("STAFF_TFN"))
        s.Deleted = DBFunction.DBtoString(reader("STAFF_DELETED"))
        s.DOB = DBFunction.DBToDate(reader("STAFF_DOB"))
        s.Sex = DBFunction.DBtoString(reader("STAFF_SEX"))
        s.CurrentDateFrom = DBFunction.DBToDate(reader("STAFF_CURRENT_AWAY_FROM"))
        s.CurrentDateTo = DBFunction.DBToDate(reader("STAFF_CURRENT_AWAY_TO"))
        s.Specialty = DBFunction.DBtoString(reader("STAFF_SPECIALITY"))
        s.Qualifications = DBFunction.DBtoString(reader("STAFF_QUALIFICATION"))
        s.JoinDate = DBFunction.DBToDate(reader("STAFF_JOIN_DATE"))
        s.ABN = DBFunction.DBtoString(reader("STAFF_ABN"))
        s.BillPref = DBFunction.DBtoString(reader("STAFF_BILLING_PREF"))
        s.StaffAddSame = DBFunction.DBtoString(reader("STAFF_ADDRESS_SAME"))
        ' New Address and ContactDetails objects are made before their fields are set. Each
        ' StaffDetails gets its own instances, which replace any it held before.
        s.resAddress = New Address
        s.postAddress = New Address
        s.ctcDet = New ContactDetails
        s.resAddress.addr1 = DBFunction.DBtoString(reader("STAFF_R_ADDRESS1"))
        s.resAddress.addr2 = DBFunction.DBtoString(reader("STAFF_R_ADDRESS2"))
        s.resAddress.suburb = DBFunction.DBtoString(reader("STAFF_R_SUBURB"))
        s.resAddress.pCode = DBFunction.DBtoString(reader("STAFF_R_PCODE"))
        s.resAddress.state = DBFunction.DBtoString(reader("STAFF_R_STATE"))
        s.resAddress.country = DBFunction.DBtoString(reader("STAFF_R_COUNTRY"))
        s.postAddress.addr1 = DBFunction.DBtoString(reader("STAFF_P_ADDRESS1"))
        s.postAddress.addr2 = DBFunction.DBtoString(reader("STAFF_P_ADDRESS2"))
        s.postAddress.suburb = DBFunction.DBtoString(reader("STAFF_P_SUBURB"))
        s.postAddress.pCode = DBFunction.DBtoString(reader("STAFF_P_PCODE"))
        s.postAddress.state = DBFunction.DBtoString(reader("STAFF_P_STATE"))
        s.postAddress.country = DBFunction.DBtoString(reader("STAFF_P_COUNTRY"))
        s.ctcDet.hPhone = DBFunction.DBtoString(reader("STAFF_H_PHONE"))
        s.ctcDet.wPhone = DBFunction.DBtoString(reader("STAFF_W_PHONE"))
        s.ctcDet.mobile = DBFunction.DBtoString(reader("STAFF_MOBILE"))
        s.ctcDet.pager = DBFunction.DBtoString(reader("STAFF_PAGER"))
        s.ctcDet.email = DBFunction.DBtoString(reader("STAFF_EMAIL"))
        s.ctcDet.emgCtc = DBFunction.DBtoString(reader("STAFF_EMERGENCY_CONTACT"))
        s.BankCode = DBFunction.DBtoString(reader("STAFF_BANK_CODE"))
        s.PracticeID = FBDBFunction.DBToNullInt(reader, "STAFF_PRACTICE_ID")
    End Sub

#Region "ISearchableObject"

    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            ' Returns the fixed label the search tool shows for staff.
            Return "Staff"
        End Get
    End Property

    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            Return GetType(Staff)
        End Get
    End Property

    Public ReadOnly Property TableName() As String Implements ISearchableObject.TableName
        Get
            ' The table name is a literal here, and the shared SQL above also names the table
            ' directly, so renaming the table means changing both.
            Return "STAFF"
        End Get
    End Property

    Public Function GetDataSet(ByVal rpt As Report) As System.Data.DataSet Implements ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator()
        ' A new DataSetCreator runs the report; rpt carries the root table, chosen fields and
        ' conditions.
        Return dsc.GetDataSet(rpt)
    End Function

    Public Function GetMandatoryFields() As Fields Implements ISearchableObject.GetMandatoryFields
        Return GetPkFields()
    End Function

    Public Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim flds As New Fields
        ' The key is typed NoType here, while ServiceDetailDBLayer types its key IntegerField.
        flds.Add(makeField("STAFF_ID", "StaffID", FieldType.NoType))
        Return flds
    End Function

    ''' <summary>
    ''' getChildren is not read, so the same five root columns of STAFF are returned on every call.
    ''' </summary>
    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSearchableFields
        Dim flds As New Fields
        flds.Add(makeField("STAFF_CODE", "Code", FieldType.String))
        flds.Add(makeField("STAFF_TITLE", "Title", FieldType.String))
        flds.Add(makeField("STAFF_FNAME", "First Name", FieldType.String))
        flds.Add(makeField("STAFF_LNAME", "Last Name", FieldType.String))
        flds.Add(makeField("STAFF_PROVIDER_NO", "Provider No", FieldType.String))
        Return flds
    End Function

    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSelectableFields
        ' Selectable and searchable fields are the same new list on each call.
        Return GetSearchableFields(getChildren)
    End Function

    Public Function GetWhereCond(ByVal rpt As Report) As String Implements ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator()
        ' The where condition is built by DataSetCreator with STAFF passed as the table.
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    ''' <summary>
    ''' Each field uses the column name as both DBFieldName and XmlName, and the display text as
    ''' both DisplayName and DefaultHeaderName. Both table names are set to STAFF.
    ''' </summary>
    Private Function makeField(ByVal dbName As String, ByVal display As String, ByVal typ As FieldType) As Field
        Dim fld As New Field
        fld.DBFieldName = dbName
        fld.DisplayName = display
        fld.DefaultHeaderName = display
        fld.FieldType = typ
        fld.TableName = TableName
        fld.XmlName = dbName
        fld.XmlTableName = TableName
        Return fld
    End Function

#End Region
End Class
