Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet

    Partial Public Class PatientRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' With Just My Code on, the debugger steps over members with this attribute. An exception
        ''' raised inside is reported at the calling line, not here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_MEDICARE_EXT() As String
            Get
                ' A DBNull in the column cannot be cast to the property type, so the cast raises
                ' InvalidCastException. The catch turns that into a StrongTypingException. A
                ' String property still throws on a missing value and never returns Nothing, so
                ' every typed getter here behaves the same way.
                Try
                    ' Under Option Strict Off, CType on an Object uses Visual Basic conversion
                    ' rules rather than a plain unboxing. Reading a deleted row raises
                    ' DeletedRowInaccessibleException, which this catch does not handle, so it
                    ' reaches the caller unchanged.
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_EXTColumn), String)
                Catch e As Global.System.InvalidCastException
                    ' The original InvalidCastException is passed as the inner exception so the
                    ' real cause stays available. The message names DBNull for any
                    ' InvalidCastException from the cast, whatever value the column holds.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_EXT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Writing through the indexer raises the table's ColumnChanging and ColumnChanged
                ' events and applies the column's constraints before the value is kept. On an
                ' Unchanged row this makes the RowState Modified. Inside BeginEdit the value is
                ' held as the proposed version until EndEdit.
                Me(Me.tablePatient.PATIENT_MEDICARE_EXTColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_REG_BY_ID() As Integer
            Get
                ' The Integer getters follow the same pattern as the String ones. They differ only
                ' in how the conversion can fail.
                Try
                    ' Visual Basic conversion parses strings, so a stored "42" reads back as 42. A
                    ' stored Long such as 3000000000 is outside the Integer range and raises
                    ' OverflowException. That exception is not an InvalidCastException, so it
                    ' passes through without the DBNull message.
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_IDColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    ' Only a missing value or an unconvertible type reaches this message. A caller
                    ' that must tolerate an empty column has to test it with IsNull on the row
                    ' before reading.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                ' The Integer is boxed into the row, so the column stores whatever type it was
                ' declared with, after the DataColumn's own conversion of the boxed value.
                Me(Me.tablePatient.PATIENT_REG_BY_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_REG_BY_TITLE() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_TITLEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_TITLE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_REG_BY_TITLEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_REG_BY_LNAME() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_LNAMEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_LNAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_REG_BY_LNAMEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_REG_BY_FNAME() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_FNAMEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_FNAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_REG_BY_FNAMEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_REG_BY_MI() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_MIColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_MI' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_REG_BY_MIColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_AMOUNT_DUE() As Decimal
            Get
                ' Decimal has no value for "missing", so an empty column can only be reported by
                ' the exception below.
                Try
                    ' A stored Double or a numeric string is converted by Visual Basic rules. A
                    ' string that does not parse as a number raises InvalidCastException and is
                    ' reported as DBNull.
                    Return CType(Me(Me.tablePatient.PATIENT_AMOUNT_DUEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_AMOUNT_DUE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' The full Decimal precision is handed to the column. Any rounding or scale limit
                ' belongs to the column and the database, not to this setter.
                Me(Me.tablePatient.PATIENT_AMOUNT_DUEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_OCCUPATION_NOTES() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_OCCUPATION_NOTESColumn), String)
                Catch e As Global.System.InvalidCastException
                    ' The message is split only to keep the line short. The two pieces join into
                    ' the same text as the one-line messages elsewhere, so both halves must change
                    ' together.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_OCCUPATION_NOTES' in table 'Patient' is DBNul" & _
                            "l.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_OCCUPATION_NOTESColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_SOCIAL_HISTORY() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_SOCIAL_HISTORYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SOCIAL_HISTORY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_SOCIAL_HISTORYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_S_A_HABIT_ID() As Integer
            Get
                Try
                    ' An empty column here raises an exception instead of returning 0. Callers
                    ' cannot use 0 as a "not recorded" marker without first checking for null.
                    Return CType(Me(Me.tablePatient.PATIENT_S_A_HABIT_IDColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_S_A_HABIT_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tablePatient.PATIENT_S_A_HABIT_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_NO_KNOWN_ALLERGY() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_NO_KNOWN_ALLERGYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NO_KNOWN_ALLERGY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_NO_KNOWN_ALLERGYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_SEXUALITY() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_SEXUALITYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SEXUALITY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_SEXUALITYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_ELITE_SPORTSPERSON() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_ELITE_SPORTSPERSONColumn), String)
                Catch e As Global.System.InvalidCastException
                    ' Split for line length only, like the other long messages; the joined text
                    ' reads "…is DBNull.".
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ELITE_SPORTSPERSON' in table 'Patient' is DBNul" & _
                            "l.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_ELITE_SPORTSPERSONColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_NUMBER() As Integer
            Get
                Try
                    ' The same Visual Basic conversion rules apply as for the other Integer
                    ' columns: numeric strings parse, and out-of-range values raise
                    ' OverflowException without being wrapped.
                    Return CType(Me(Me.tablePatient.PATIENT_NUMBERColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NUMBER' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tablePatient.PATIENT_NUMBERColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_IS_OBSTETRIC() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_IS_OBSTETRICColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_IS_OBSTETRIC' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_IS_OBSTETRICColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_NO_KNOWN_MED_HISTORY() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_NO_KNOWN_MED_HISTORYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NO_KNOWN_MED_HISTORY' in table 'Patient' is DBNul" & _
                            "l.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_NO_KNOWN_MED_HISTORYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_FAX_NO() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_FAX_NOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FAX_NO' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_FAX_NOColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_IS_ADOPTED() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_IS_ADOPTEDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_IS_ADOPTED' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_IS_ADOPTEDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_PREG_CODE() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_PREG_CODEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PREG_CODE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_PREG_CODEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_DECEASED_DATE() As Date
            Get
                ' Date is a value type, so an unrecorded date cannot come back as Nothing. It
                ' surfaces as a StrongTypingException.
                Try
                    ' A string stored in the column is parsed as a date under Visual Basic rules,
                    ' which depend on the current culture. The same text can therefore read
                    ' differently on machines with different regional settings.
                    Return CType(Me(Me.tablePatient.PATIENT_DECEASED_DATEColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_DECEASED_DATE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                ' The whole Date value is stored, including its time of day. Whether the time
                ' survives depends on the column and the database.
                Me(Me.tablePatient.PATIENT_DECEASED_DATEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_APP_DNA() As Integer
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_APP_DNAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_APP_DNA' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tablePatient.PATIENT_APP_DNAColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_APP_COUNT() As Integer
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_APP_COUNTColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_APP_COUNT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tablePatient.PATIENT_APP_COUNTColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_COMMUNITY_CODE() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_COMMUNITY_CODEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_COMMUNITY_CODE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_COMMUNITY_CODEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_PROV_CHILDID() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_PROV_CHILDIDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PROV_CHILDID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_PROV_CHILDIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_ATSI_IND() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_ATSI_INDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ATSI_IND' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_ATSI_INDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_HEPB_BIRTHDOSE_DT() As Date
            Get
                Try
                    ' The same rules apply as for the other Date columns: an empty column throws,
                    ' and a stored string is parsed with the current culture.
                    Return CType(Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_DTColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_HEPB_BIRTHDOSE_DT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_DTColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_HEPB_BIRTHDOSE_IND() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_INDColumn), String)
                Catch e As Global.System.InvalidCastException
                    ' The split joins to "…is DBNull.", the same form as the single-line messages.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_HEPB_BIRTHDOSE_IND' in table 'Patient' is DBNull" & _
                            ".", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_INDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_MEDICARE_UPDATE_DATE() As Date
            Get
                Try
                    ' Date conversion follows the rules described for PATIENT_DECEASED_DATE.
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_UPDATE_DATEColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_UPDATE_DATE' in table 'Patient' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tablePatient.PATIENT_MEDICARE_UPDATE_DATEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_MEDICARESTATUS_DESC() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARESTATUS_DESCColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARESTATUS_DESC' in table 'Patient' is DBNull" & _
                            ".", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_MEDICARESTATUS_DESCColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_MEDICARE_IS_SUCC() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_IS_SUCCColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_IS_SUCC' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_MEDICARE_IS_SUCCColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_BILLTO_ID() As Integer
            Get
                Try
                    ' An empty column raises the exception rather than yielding 0, so a caller
                    ' cannot tell "no bill-to" from a real identifier without calling IsNull
                    ' first.
                    Return CType(Me(Me.tablePatient.PATIENT_BILLTO_IDColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_BILLTO_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tablePatient.PATIENT_BILLTO_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_NO_KNOWN_FAM_HISTORY() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_NO_KNOWN_FAM_HISTORYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NO_KNOWN_FAM_HISTORY' in table 'Patient' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_NO_KNOWN_FAM_HISTORYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_DWELLING() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_DWELLINGColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_DWELLING' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_DWELLINGColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_EMPLOYMENT() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_EMPLOYMENTColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_EMPLOYMENT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_EMPLOYMENTColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_FAMILY() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_FAMILYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FAMILY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_FAMILYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_HOUSEHOLD() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_HOUSEHOLDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_HOUSEHOLD' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_HOUSEHOLDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_MARITAL() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_MARITALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MARITAL' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_MARITALColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PATIENT_SKILLLEVEL() As String
            Get
                Try
                    Return CType(Me(Me.tablePatient.PATIENT_SKILLLEVELColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SKILLLEVEL' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePatient.PATIENT_SKILLLEVELColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' For ID and name columns these Is/Set…Null pairs are the only way to detect or record an
        ''' empty value. The typed properties throw on DBNull instead of returning it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPATIENT_IDNull() As Boolean
            ' DataRow.IsNull is true only for DBNull. An empty string or 0 counts as a value.
            Return Me.IsNull(Me.tablePatient.PATIENT_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPATIENT_IDNull()
            ' Convert.DBNull is DBNull.Value. Like any indexer write, this raises the
            ' column-change events and can throw if the column's constraints reject a null. On an
            ' Unchanged row it marks the row Modified.
            Me(Me.tablePatient.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsFAMILY_IDNull() As Boolean
            ' This follows the same rule as IsPATIENT_IDNull: only DBNull counts as null.
            Return Me.IsNull(Me.tablePatient.FAMILY_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetFAMILY_IDNull()
            ' This has the same effects as SetPATIENT_IDNull: the change events run, constraints
            ' are checked, and the RowState changes.
            Me(Me.tablePatient.FAMILY_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPATIENT_MEDICARENull() As Boolean
            ' A Medicare value of empty text is not null here. Only DBNull returns True.
            Return Me.IsNull(Me.tablePatient.PATIENT_MEDICAREColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPATIENT_MEDICARENull()
            ' This clears the column to DBNull. A later read through a typed String accessor for
            ' this column would throw, not return an empty string.
            Me(Me.tablePatient.PATIENT_MEDICAREColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPATIENT_TITLENull() As Boolean
            ' Callers should test this before reading a title through a typed property, because
            ' such a read throws on DBNull.
            Return Me.IsNull(Me.tablePatient.PATIENT_TITLEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPATIENT_TITLENull()
            ' This writes DBNull, not an empty string, so IsPATIENT_TITLENull returns True
            ' afterwards.
            Me(Me.tablePatient.PATIENT_TITLEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPATIENT_FNAMENull() As Boolean
            ' The first name is checked the same way: only DBNull counts as null, and a blank name
            ' is still a value.
            Return Me.IsNull(Me.tablePatient.PATIENT_FNAMEColumn)
        End Function

    End Class

End Class
