Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet

    Partial Public Class PatientDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' Every column property returns the field cached by InitVars. It is Nothing until InitVars
        ''' has run, or if the column name was not found. DebuggerNonUserCode makes the debugger
        ''' step over these accessors.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_FILE_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FILE_NUMBER
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_ADDRESS_SAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ADDRESS_SAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_ACTIVEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ACTIVE
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_MEDICARE_VALIDTO is added as a Date, so AddPatientRow always stores a date in
        ''' it, never an empty value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_MEDICARE_VALIDTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_VALIDTO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_PENSION_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PENSION_NUMBER
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_DVA_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DVA_NUMBER
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_SAFETY_NET_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SAFETY_NET_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_HOSPITAL_UR_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_HOSPITAL_UR_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_WORK_COVER_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_WORK_COVER_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_AUST_CARD_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_AUST_CARD_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_MEDICARE_EXTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_EXT
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_REG_BY_ID is an Integer in AddPatientRow. The REG_BY title and name columns that
        ''' follow are stored as separate strings, so changing this ID does not update them.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_REG_BY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_REG_BY_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_TITLE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_REG_BY_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_LNAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_REG_BY_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_FNAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_REG_BY_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_MI
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_AMOUNT_DUE takes a Decimal in AddPatientRow, which keeps currency amounts free
        ''' of binary floating-point rounding.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_AMOUNT_DUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_AMOUNT_DUE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_OCCUPATION_NOTESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_OCCUPATION_NOTES
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_SOCIAL_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SOCIAL_HISTORY
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_S_A_HABIT_ID is an Integer in AddPatientRow and gets zero when Nothing is
        ''' passed.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_S_A_HABIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_S_A_HABIT_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_NO_KNOWN_ALLERGYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NO_KNOWN_ALLERGY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_SEXUALITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SEXUALITY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_ELITE_SPORTSPERSONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ELITE_SPORTSPERSON
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_NUMBER is separate from PATIENT_ID. AddPatientRow takes both as Integer values
        ''' in different positions, so swapping them gives no compile error.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NUMBER
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_IS_OBSTETRICColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_IS_OBSTETRIC
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_NO_KNOWN_MED_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NO_KNOWN_MED_HISTORY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_FAX_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FAX_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_IS_ADOPTEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_IS_ADOPTED
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_PREG_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PREG_CODE
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_DECEASED_DATE is a Date parameter in AddPatientRow. A living patient added
        ''' through that overload still gets a date value, Date.MinValue when Nothing is passed.
        ''' Clear the cell to DBNull on the row afterwards if it must stay empty.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_DECEASED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DECEASED_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_APP_DNAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_APP_DNA
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_APP_COUNT and PATIENT_APP_DNA are Integer parameters in AddPatientRow, so a new
        ''' row gets a number in each, zero when Nothing is passed.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_APP_COUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_APP_COUNT
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_COMMUNITY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_COMMUNITY_CODE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_PROV_CHILDIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PROV_CHILDID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_ATSI_INDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ATSI_IND
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_HEPB_BIRTHDOSE_DT takes a Date in AddPatientRow, like the other date columns, so
        ''' the same Date.MinValue rule applies when no date is known.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_HEPB_BIRTHDOSE_DTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_HEPB_BIRTHDOSE_DT
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_HEPB_BIRTHDOSE_INDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_HEPB_BIRTHDOSE_IND
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_MEDICARE_UPDATE_DATE is a Date parameter in AddPatientRow and follows the same
        ''' Date.MinValue rule.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_MEDICARE_UPDATE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_UPDATE_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_MEDICARESTATUS_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARESTATUS_DESC
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_MEDICARE_IS_SUCCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_IS_SUCC
            End Get
        End Property

        ''' <summary>
        ''' PATIENT_BILLTO_ID takes an Integer in AddPatientRow, so a row added that way always
        ''' holds a number here, zero when Nothing is passed.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_BILLTO_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_BILLTO_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_NO_KNOWN_FAM_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NO_KNOWN_FAM_HISTORY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted until AcceptChanges removes them, so
                ' this can exceed the number of live patients. Browsable(False) hides the property
                ' from designers and property grids.
                Return Me.Rows.Count
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Default Public ReadOnly Property Item(ByVal index As Integer) As PatientRow
            Get
                ' An index outside 0 to Count minus 1 throws. The returned row may be in the
                ' Deleted state, and reading its current values then throws
                ' DeletedRowInaccessibleException.
                Return CType(Me.Rows(index), PatientRow)
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddPatientRow(ByVal row As PatientRow)
            ' The row must come from this table's NewRow and must not yet belong to any table.
            ' Adding a row that is already in this or another table throws an ArgumentException.
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call. The parameters follow the column order used in
        ''' InitVars, and each parameter's type has to suit its column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddPatientRow(ByVal PATIENT_ID As Integer, ByVal FAMILY_ID As Integer, ByVal PATIENT_MEDICARE As String, ByVal PATIENT_TITLE As String, ByVal PATIENT_FNAME As String, ByVal PATIENT_LNAME As String, ByVal PATIENT_MI As String, ByVal PATIENT_PREF_NAME As String, ByVal PATIENT_DOB As Date, ByVal PATIENT_SEX As String, ByVal PATIENT_R_ADDRESS1 As String, ByVal PATIENT_R_ADDRESS2 As String, ByVal PATIENT_R_SUBURB As String, ByVal PATIENT_R_PCODE As String, ByVal PATIENT_R_STATE As String, ByVal PATIENT_R_COUNTRY As String, ByVal PATIENT_P_ADDRESS1 As String, ByVal PATIENT_P_ADDRESS2 As String, ByVal PATIENT_P_SUBURB As String, ByVal PATIENT_P_PCODE As String, ByVal PATIENT_P_STATE As String, ByVal PATIENT_P_COUNTRY As String, ByVal PATIENT_H_PHONE As String, ByVal PATIENT_W_PHONE As String, ByVal PATIENT_MOBILE As String, ByVal PATIENT_EMAIL As String, ByVal PATIENT_EMERGENCY_CONTACT As String, ByVal PATIENT_BLOOD_GROUP As String, ByVal PATIENT_MARITAL_STATUS As String, ByVal PATIENT_OCCUPATION As String, ByVal PATIENT_REG_DATE As Date, ByVal PATIENT_FIRST_VISIT As Date, ByVal PATIENT_CR_LIMIT As Decimal, ByVal PATIENT_COMMENT As String, ByVal PATIENT_PREF_DOCTOR As String, ByVal PATIENT_FAMILY_HEAD As String, ByVal PATIENT_RELIGION As String, ByVal PATIENT_ETHNICITY As String, ByVal PATIENT_SMOKING As String, ByVal PATIENT_DRINKING As String, ByVal PATIENT_PENSION_STATUS As String, ByVal PATIENT_BILLING_STATUS As String, ByVal PATIENT_DECEASED As String, ByVal PATIENT_CREDIT_HISTORY As String, ByVal PATIENT_FILE_NUMBER As String, ByVal PATIENT_ADDRESS_SAME As String, ByVal PATIENT_ACTIVE As String, ByVal PATIENT_MEDICARE_VALIDTO As Date, ByVal PATIENT_PENSION_NUMBER As String, ByVal PATIENT_DVA_NUMBER As String, ByVal PATIENT_SAFETY_NET_NO As String, ByVal PATIENT_HOSPITAL_UR_NO As String, ByVal PATIENT_WORK_COVER_NO As String, ByVal PATIENT_AUST_CARD_NO As String, ByVal PATIENT_MEDICARE_EXT As String, ByVal PATIENT_REG_BY_ID As Integer, ByVal PATIENT_REG_BY_TITLE As String, ByVal PATIENT_REG_BY_LNAME As String, ByVal PATIENT_REG_BY_FNAME As String, ByVal PATIENT_REG_BY_MI As String, ByVal PATIENT_AMOUNT_DUE As Decimal, ByVal PATIENT_OCCUPATION_NOTES As String, ByVal PATIENT_SOCIAL_HISTORY As String, ByVal PATIENT_S_A_HABIT_ID As Integer, ByVal PATIENT_NO_KNOWN_ALLERGY As String, ByVal PATIENT_SEXUALITY As String, ByVal PATIENT_ELITE_SPORTSPERSON As String, ByVal PATIENT_NUMBER As Integer, ByVal PATIENT_IS_OBSTETRIC As String, ByVal PATIENT_NO_KNOWN_MED_HISTORY As String, ByVal PATIENT_FAX_NO As String, ByVal PATIENT_IS_ADOPTED As String, ByVal PATIENT_PREG_CODE As String, ByVal PATIENT_DECEASED_DATE As Date, ByVal PATIENT_APP_DNA As Integer, ByVal PATIENT_APP_COUNT As Integer, ByVal PATIENT_COMMUNITY_CODE As String, ByVal PATIENT_PROV_CHILDID As String, ByVal PATIENT_ATSI_IND As String, ByVal PATIENT_HEPB_BIRTHDOSE_DT As Date, ByVal PATIENT_HEPB_BIRTHDOSE_IND As String, ByVal PATIENT_MEDICARE_UPDATE_DATE As Date, ByVal PATIENT_MEDICARESTATUS_DESC As String, ByVal PATIENT_MEDICARE_IS_SUCC As String, ByVal PATIENT_BILLTO_ID As Integer, ByVal PATIENT_NO_KNOWN_FAM_HISTORY As String) As PatientRow
            ' The cast relies on this table's NewRow producing PatientRow instances; any other row
            ' type throws InvalidCastException here. The new row is detached until the Add below,
            ' so setting its values raises no change events.
            Dim rowPatientRow As PatientRow = CType(Me.NewRow, PatientRow)
            ' The values are assigned by column position, not by name, so this list must follow
            ' the table's column order exactly. Adding, removing or reordering a column without
            ' changing this list shifts every later value into the wrong column, or fails when a
            ' value cannot be converted to that column's type.
            Dim columnValuesArray() As Object = New Object() {PATIENT_ID, FAMILY_ID, PATIENT_MEDICARE, PATIENT_TITLE, PATIENT_FNAME, PATIENT_LNAME, PATIENT_MI, PATIENT_PREF_NAME, PATIENT_DOB, PATIENT_SEX, PATIENT_R_ADDRESS1, PATIENT_R_ADDRESS2, PATIENT_R_SUBURB, PATIENT_R_PCODE, PATIENT_R_STATE, PATIENT_R_COUNTRY, PATIENT_P_ADDRESS1, PATIENT_P_ADDRESS2, PATIENT_P_SUBURB, PATIENT_P_PCODE, PATIENT_P_STATE, PATIENT_P_COUNTRY, PATIENT_H_PHONE, PATIENT_W_PHONE, PATIENT_MOBILE, PATIENT_EMAIL, PATIENT_EMERGENCY_CONTACT, PATIENT_BLOOD_GROUP, PATIENT_MARITAL_STATUS, PATIENT_OCCUPATION, PATIENT_REG_DATE, PATIENT_FIRST_VISIT, PATIENT_CR_LIMIT, PATIENT_COMMENT, PATIENT_PREF_DOCTOR, PATIENT_FAMILY_HEAD, PATIENT_RELIGION, PATIENT_ETHNICITY, PATIENT_SMOKING, PATIENT_DRINKING, PATIENT_PENSION_STATUS, PATIENT_BILLING_STATUS, PATIENT_DECEASED, PATIENT_CREDIT_HISTORY, PATIENT_FILE_NUMBER, PATIENT_ADDRESS_SAME, PATIENT_ACTIVE, PATIENT_MEDICARE_VALIDTO, PATIENT_PENSION_NUMBER, PATIENT_DVA_NUMBER, PATIENT_SAFETY_NET_NO, PATIENT_HOSPITAL_UR_NO, PATIENT_WORK_COVER_NO, PATIENT_AUST_CARD_NO, PATIENT_MEDICARE_EXT, PATIENT_REG_BY_ID, PATIENT_REG_BY_TITLE, PATIENT_REG_BY_LNAME, PATIENT_REG_BY_FNAME, PATIENT_REG_BY_MI, PATIENT_AMOUNT_DUE, PATIENT_OCCUPATION_NOTES, PATIENT_SOCIAL_HISTORY, PATIENT_S_A_HABIT_ID, PATIENT_NO_KNOWN_ALLERGY, PATIENT_SEXUALITY, PATIENT_ELITE_SPORTSPERSON, PATIENT_NUMBER, PATIENT_IS_OBSTETRIC, PATIENT_NO_KNOWN_MED_HISTORY, PATIENT_FAX_NO, PATIENT_IS_ADOPTED, PATIENT_PREG_CODE, PATIENT_DECEASED_DATE, PATIENT_APP_DNA, PATIENT_APP_COUNT, PATIENT_COMMUNITY_CODE, PATIENT_PROV_CHILDID, PATIENT_ATSI_IND, PATIENT_HEPB_BIRTHDOSE_DT, PATIENT_HEPB_BIRTHDOSE_IND, PATIENT_MEDICARE_UPDATE_DATE, PATIENT_MEDICARESTATUS_DESC, PATIENT_MEDICARE_IS_SUCC, PATIENT_BILLTO_ID, PATIENT_NO_KNOWN_FAM_HISTORY}
            ' ItemArray throws an ArgumentException if the array holds more values than the table
            ' has columns. Value-type parameters such as the Date and Integer ones can never carry
            ' DBNull through this overload. A caller passing Nothing for a Date stores the minimum
            ' Date value, not an empty cell.
            rowPatientRow.ItemArray = columnValuesArray
            ' Adding the row raises the table's RowChanging and RowChanged events and checks any
            ' constraint the table carries. If a check fails, an exception is thrown, the row is
            ' not added, and nothing is returned.
            Me.Rows.Add(rowPatientRow)
            Return rowPatientRow
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' Yields every row in Rows, deleted ones included, typed as Object. A For Each loop
            ' with a PatientRow variable casts each item.
            Return Me.Rows.GetEnumerator
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' DataTable.Clone creates the copy through CreateInstance, which is why the copy can
            ' be cast back to PatientDataTable. Only the schema is copied, not the rows.
            Dim cln As PatientDataTable = CType(MyBase.Clone, PatientDataTable)
            ' The typed column properties read cached fields. Without this call they would not
            ' point at the copy's own DataColumn objects.
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' Clone and other framework copies depend on this returning the typed subclass.
            ' Returning a plain DataTable would make the cast in Clone fail.
            Return New PatientDataTable
        End Function

        ''' <summary>
        ''' Caches every DataColumn so the typed properties avoid name lookups. Call it again
        ''' whenever the Columns collection is rebuilt, as Clone does, or the cached columns go
        ''' stale.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            ' Each column is found by name. The string indexer returns Nothing for a name that is
            ' not in the collection, so a renamed or missing column leaves its field Nothing. The
            ' matching property then returns Nothing without any error being raised here.
            Me.columnPATIENT_ID = Me.Columns("PATIENT_ID")
            Me.columnFAMILY_ID = Me.Columns("FAMILY_ID")
            Me.columnPATIENT_MEDICARE = Me.Columns("PATIENT_MEDICARE")
            Me.columnPATIENT_TITLE = Me.Columns("PATIENT_TITLE")
            Me.columnPATIENT_FNAME = Me.Columns("PATIENT_FNAME")
            Me.columnPATIENT_LNAME = Me.Columns("PATIENT_LNAME")
            Me.columnPATIENT_MI = Me.Columns("PATIENT_MI")
            Me.columnPATIENT_PREF_NAME = Me.Columns("PATIENT_PREF_NAME")
            Me.columnPATIENT_DOB = Me.Columns("PATIENT_DOB")
            Me.columnPATIENT_SEX = Me.Columns("PATIENT_SEX")
            Me.columnPATIENT_R_ADDRESS1 = Me.Columns("PATIENT_R_ADDRESS1")
            Me.columnPATIENT_R_ADDRESS2 = Me.Columns("PATIENT_R_ADDRESS2")
            Me.columnPATIENT_R_SUBURB = Me.Columns("PATIENT_R_SUBURB")
            Me.columnPATIENT_R_PCODE = Me.Columns("PATIENT_R_PCODE")
            Me.columnPATIENT_R_STATE = Me.Columns("PATIENT_R_STATE")
            Me.columnPATIENT_R_COUNTRY = Me.Columns("PATIENT_R_COUNTRY")
            Me.columnPATIENT_P_ADDRESS1 = Me.Columns("PATIENT_P_ADDRESS1")
            Me.columnPATIENT_P_ADDRESS2 = Me.Columns("PATIENT_P_ADDRESS2")
            Me.columnPATIENT_P_SUBURB = Me.Columns("PATIENT_P_SUBURB")
            Me.columnPATIENT_P_PCODE = Me.Columns("PATIENT_P_PCODE")
            Me.columnPATIENT_P_STATE = Me.Columns("PATIENT_P_STATE")
            Me.columnPATIENT_P_COUNTRY = Me.Columns("PATIENT_P_COUNTRY")
            Me.columnPATIENT_H_PHONE = Me.Columns("PATIENT_H_PHONE")
            Me.columnPATIENT_W_PHONE = Me.Columns("PATIENT_W_PHONE")
            Me.columnPATIENT_MOBILE = Me.Columns("PATIENT_MOBILE")
            Me.columnPATIENT_EMAIL = Me.Columns("PATIENT_EMAIL")
            Me.columnPATIENT_EMERGENCY_CONTACT = Me.Columns("PATIENT_EMERGENCY_CONTACT")
            Me.columnPATIENT_BLOOD_GROUP = Me.Columns("PATIENT_BLOOD_GROUP")
            Me.columnPATIENT_MARITAL_STATUS = Me.Columns("PATIENT_MARITAL_STATUS")
            Me.columnPATIENT_OCCUPATION = Me.Columns("PATIENT_OCCUPATION")
            Me.columnPATIENT_REG_DATE = Me.Columns("PATIENT_REG_DATE")
            Me.columnPATIENT_FIRST_VISIT = Me.Columns("PATIENT_FIRST_VISIT")
            Me.columnPATIENT_CR_LIMIT = Me.Columns("PATIENT_CR_LIMIT")
            Me.columnPATIENT_COMMENT = Me.Columns("PATIENT_COMMENT")
            Me.columnPATIENT_PREF_DOCTOR = Me.Columns("PATIENT_PREF_DOCTOR")
            Me.columnPATIENT_FAMILY_HEAD = Me.Columns("PATIENT_FAMILY_HEAD")
            Me.columnPATIENT_RELIGION = Me.Columns("PATIENT_RELIGION")
            Me.columnPATIENT_ETHNICITY = Me.Columns("PATIENT_ETHNICITY")
            Me.columnPATIENT_SMOKING = Me.Columns("PATIENT_SMOKING")
            Me.columnPATIENT_DRINKING = Me.Columns("PATIENT_DRINKING")
            Me.columnPATIENT_PENSION_STATUS = Me.Columns("PATIENT_PENSION_STATUS")
            Me.columnPATIENT_BILLING_STATUS = Me.Columns("PATIENT_BILLING_STATUS")
            Me.columnPATIENT_DECEASED = Me.Columns("PATIENT_DECEASED")
            Me.columnPATIENT_CREDIT_HISTORY = Me.Columns("PATIENT_CREDIT_HISTORY")
            Me.columnPATIENT_FILE_NUMBER = Me.Columns("PATIENT_FILE_NUMBER")
            Me.columnPATIENT_ADDRESS_SAME = Me.Columns("PATIENT_ADDRESS_SAME")
            Me.columnPATIENT_ACTIVE = Me.Columns("PATIENT_ACTIVE")
            Me.columnPATIENT_MEDICARE_VALIDTO = Me.Columns("PATIENT_MEDICARE_VALIDTO")
            Me.columnPATIENT_PENSION_NUMBER = Me.Columns("PATIENT_PENSION_NUMBER")
            Me.columnPATIENT_DVA_NUMBER = Me.Columns("PATIENT_DVA_NUMBER")
            Me.columnPATIENT_SAFETY_NET_NO = Me.Columns("PATIENT_SAFETY_NET_NO")
            Me.columnPATIENT_HOSPITAL_UR_NO = Me.Columns("PATIENT_HOSPITAL_UR_NO")
            Me.columnPATIENT_WORK_COVER_NO = Me.Columns("PATIENT_WORK_COVER_NO")
            Me.columnPATIENT_AUST_CARD_NO = Me.Columns("PATIENT_AUST_CARD_NO")
            Me.columnPATIENT_MEDICARE_EXT = Me.Columns("PATIENT_MEDICARE_EXT")
            Me.columnPATIENT_REG_BY_ID = Me.Columns("PATIENT_REG_BY_ID")
            Me.columnPATIENT_REG_BY_TITLE = Me.Columns("PATIENT_REG_BY_TITLE")
            Me.columnPATIENT_REG_BY_LNAME = Me.Columns("PATIENT_REG_BY_LNAME")
            Me.columnPATIENT_REG_BY_FNAME = Me.Columns("PATIENT_REG_BY_FNAME")
            Me.columnPATIENT_REG_BY_MI = Me.Columns("PATIENT_REG_BY_MI")
            Me.columnPATIENT_AMOUNT_DUE = Me.Columns("PATIENT_AMOUNT_DUE")
            Me.columnPATIENT_OCCUPATION_NOTES = Me.Columns("PATIENT_OCCUPATION_NOTES")
            Me.columnPATIENT_SOCIAL_HISTORY = Me.Columns("PATIENT_SOCIAL_HISTORY")
            Me.columnPATIENT_S_A_HABIT_ID = Me.Columns("PATIENT_S_A_HABIT_ID")
            Me.columnPATIENT_NO_KNOWN_ALLERGY = Me.Columns("PATIENT_NO_KNOWN_ALLERGY")
            Me.columnPATIENT_SEXUALITY = Me.Columns("PATIENT_SEXUALITY")
            Me.columnPATIENT_ELITE_SPORTSPERSON = Me.Columns("PATIENT_ELITE_SPORTSPERSON")
            Me.columnPATIENT_NUMBER = Me.Columns("PATIENT_NUMBER")
            Me.columnPATIENT_IS_OBSTETRIC = Me.Columns("PATIENT_IS_OBSTETRIC")
            Me.columnPATIENT_NO_KNOWN_MED_HISTORY = Me.Columns("PATIENT_NO_KNOWN_MED_HISTORY")
            Me.columnPATIENT_FAX_NO = Me.Columns("PATIENT_FAX_NO")
            Me.columnPATIENT_IS_ADOPTED = Me.Columns("PATIENT_IS_ADOPTED")
            Me.columnPATIENT_PREG_CODE = Me.Columns("PATIENT_PREG_CODE")
            Me.columnPATIENT_DECEASED_DATE = Me.Columns("PATIENT_DECEASED_DATE")
            Me.columnPATIENT_APP_DNA = Me.Columns("PATIENT_APP_DNA")
            Me.columnPATIENT_APP_COUNT = Me.Columns("PATIENT_APP_COUNT")
            Me.columnPATIENT_COMMUNITY_CODE = Me.Columns("PATIENT_COMMUNITY_CODE")
            Me.columnPATIENT_PROV_CHILDID = Me.Columns("PATIENT_PROV_CHILDID")
            Me.columnPATIENT_ATSI_IND = Me.Columns("PATIENT_ATSI_IND")
            Me.columnPATIENT_HEPB_BIRTHDOSE_DT = Me.Columns("PATIENT_HEPB_BIRTHDOSE_DT")
            Me.columnPATIENT_HEPB_BIRTHDOSE_IND = Me.Columns("PATIENT_HEPB_BIRTHDOSE_IND")
            Me.columnPATIENT_MEDICARE_UPDATE_DATE = Me.Columns("PATIENT_MEDICARE_UPDATE_DATE")
            Me.columnPATIENT_MEDICARESTATUS_DESC = Me.Columns("PATIENT_MEDICARESTATUS_DESC")
            Me.columnPATIENT_MEDICARE_IS_SUCC = Me.Columns("PATIENT_MEDICARE_IS_SUCC")
            Me.columnPATIENT_BILLTO_ID = Me.Columns("PATIENT_BILLTO_ID")
            Me.columnPATIENT_NO_KNOWN_FAM_HISTORY = Me.Columns("PATIENT_NO_KNOWN_FAM_HISTORY")
        End Sub

    End Class
End Class
