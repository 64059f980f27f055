Option Strict Off
Option Explicit On

Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PatientRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MEDICARE_VALIDTONull()
            Me(Me.tablePatient.PATIENT_MEDICARE_VALIDTOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_PENSION_NUMBERNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_PENSION_NUMBERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_PENSION_NUMBERNull()
            Me(Me.tablePatient.PATIENT_PENSION_NUMBERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_DVA_NUMBERNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_DVA_NUMBERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_DVA_NUMBERNull()
            Me(Me.tablePatient.PATIENT_DVA_NUMBERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SAFETY_NET_NONull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_SAFETY_NET_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SAFETY_NET_NONull()
            Me(Me.tablePatient.PATIENT_SAFETY_NET_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_HOSPITAL_UR_NONull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_HOSPITAL_UR_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_HOSPITAL_UR_NONull()
            Me(Me.tablePatient.PATIENT_HOSPITAL_UR_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_WORK_COVER_NONull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_WORK_COVER_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_WORK_COVER_NONull()
            Me(Me.tablePatient.PATIENT_WORK_COVER_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_AUST_CARD_NONull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_AUST_CARD_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_AUST_CARD_NONull()
            Me(Me.tablePatient.PATIENT_AUST_CARD_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MEDICARE_EXTNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MEDICARE_EXTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MEDICARE_EXTNull()
            Me(Me.tablePatient.PATIENT_MEDICARE_EXTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_REG_BY_IDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_REG_BY_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_REG_BY_IDNull()
            Me(Me.tablePatient.PATIENT_REG_BY_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_REG_BY_TITLENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_REG_BY_TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_REG_BY_TITLENull()
            Me(Me.tablePatient.PATIENT_REG_BY_TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_REG_BY_LNAMENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_REG_BY_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_REG_BY_LNAMENull()
            Me(Me.tablePatient.PATIENT_REG_BY_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_REG_BY_FNAMENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_REG_BY_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_REG_BY_FNAMENull()
            Me(Me.tablePatient.PATIENT_REG_BY_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_REG_BY_MINull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_REG_BY_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_REG_BY_MINull()
            Me(Me.tablePatient.PATIENT_REG_BY_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_AMOUNT_DUENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_AMOUNT_DUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_AMOUNT_DUENull()
            Me(Me.tablePatient.PATIENT_AMOUNT_DUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_OCCUPATION_NOTESNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_OCCUPATION_NOTESColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_OCCUPATION_NOTESNull()
            Me(Me.tablePatient.PATIENT_OCCUPATION_NOTESColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SOCIAL_HISTORYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_SOCIAL_HISTORYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SOCIAL_HISTORYNull()
            Me(Me.tablePatient.PATIENT_SOCIAL_HISTORYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_S_A_HABIT_IDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_S_A_HABIT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_S_A_HABIT_IDNull()
            Me(Me.tablePatient.PATIENT_S_A_HABIT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_NO_KNOWN_ALLERGYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_NO_KNOWN_ALLERGYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_NO_KNOWN_ALLERGYNull()
            Me(Me.tablePatient.PATIENT_NO_KNOWN_ALLERGYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SEXUALITYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_SEXUALITYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SEXUALITYNull()
            Me(Me.tablePatient.PATIENT_SEXUALITYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ELITE_SPORTSPERSONNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_ELITE_SPORTSPERSONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ELITE_SPORTSPERSONNull()
            Me(Me.tablePatient.PATIENT_ELITE_SPORTSPERSONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_NUMBERNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_NUMBERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_NUMBERNull()
            Me(Me.tablePatient.PATIENT_NUMBERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IS_OBSTETRICNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_IS_OBSTETRICColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IS_OBSTETRICNull()
            Me(Me.tablePatient.PATIENT_IS_OBSTETRICColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_NO_KNOWN_MED_HISTORYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_NO_KNOWN_MED_HISTORYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_NO_KNOWN_MED_HISTORYNull()
            Me(Me.tablePatient.PATIENT_NO_KNOWN_MED_HISTORYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_FAX_NONull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_FAX_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_FAX_NONull()
            Me(Me.tablePatient.PATIENT_FAX_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IS_ADOPTEDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_IS_ADOPTEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IS_ADOPTEDNull()
            Me(Me.tablePatient.PATIENT_IS_ADOPTEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_PREG_CODENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_PREG_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_PREG_CODENull()
            Me(Me.tablePatient.PATIENT_PREG_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_DECEASED_DATENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_DECEASED_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_DECEASED_DATENull()
            Me(Me.tablePatient.PATIENT_DECEASED_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_APP_DNANull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_APP_DNAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_APP_DNANull()
            Me(Me.tablePatient.PATIENT_APP_DNAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_APP_COUNTNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_APP_COUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_APP_COUNTNull()
            Me(Me.tablePatient.PATIENT_APP_COUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_COMMUNITY_CODENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_COMMUNITY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_COMMUNITY_CODENull()
            Me(Me.tablePatient.PATIENT_COMMUNITY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_PROV_CHILDIDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_PROV_CHILDIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_PROV_CHILDIDNull()
            Me(Me.tablePatient.PATIENT_PROV_CHILDIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ATSI_INDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_ATSI_INDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ATSI_INDNull()
            Me(Me.tablePatient.PATIENT_ATSI_INDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_HEPB_BIRTHDOSE_DTNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_DTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_HEPB_BIRTHDOSE_DTNull()
            Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_DTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_HEPB_BIRTHDOSE_INDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_INDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_HEPB_BIRTHDOSE_INDNull()
            Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_INDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MEDICARE_UPDATE_DATENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MEDICARE_UPDATE_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MEDICARE_UPDATE_DATENull()
            Me(Me.tablePatient.PATIENT_MEDICARE_UPDATE_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MEDICARESTATUS_DESCNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MEDICARESTATUS_DESCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MEDICARESTATUS_DESCNull()
            Me(Me.tablePatient.PATIENT_MEDICARESTATUS_DESCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MEDICARE_IS_SUCCNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MEDICARE_IS_SUCCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MEDICARE_IS_SUCCNull()
            Me(Me.tablePatient.PATIENT_MEDICARE_IS_SUCCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_BILLTO_IDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_BILLTO_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_BILLTO_IDNull()
            Me(Me.tablePatient.PATIENT_BILLTO_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_NO_KNOWN_FAM_HISTORYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_NO_KNOWN_FAM_HISTORYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_NO_KNOWN_FAM_HISTORYNull()
            Me(Me.tablePatient.PATIENT_NO_KNOWN_FAM_HISTORYColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PAT_OBSRow
        Inherits Global.System.Data.DataRow
        
        Private tablePAT_OBS As PAT_OBSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePAT_OBS = CType(Me.Table,PAT_OBSDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_ID' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ID' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_PREGNANCY_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_PREGNANCY_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_PREGNANCY_NO' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_PREGNANCY_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_LNMP() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_LNMPColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_LNMP' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_LNMPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_EDC() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_EDCColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_EDC' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_EDCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_EDCSCAN() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_EDCSCANColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_EDCSCAN' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_EDCSCANColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_USESCAN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_USESCANColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_USESCAN' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_USESCANColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_IS_CERTAIN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_IS_CERTAINColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_IS_CERTAIN' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_IS_CERTAINColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_LMPCYCLE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_LMPCYCLEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_LMPCYCLE' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_LMPCYCLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_LMP_IRREGULAR() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_LMP_IRREGULARColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_LMP_IRREGULAR' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_LMP_IRREGULARColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_TWINTRIPLET() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_TWINTRIPLETColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_TWINTRIPLET' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_TWINTRIPLETColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_GESTATION() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_GESTATIONColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_GESTATION' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_GESTATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_FEEDING() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_FEEDINGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_FEEDING' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_FEEDINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_EPISIOTOMY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_EPISIOTOMYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_EPISIOTOMY' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_EPISIOTOMYColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
