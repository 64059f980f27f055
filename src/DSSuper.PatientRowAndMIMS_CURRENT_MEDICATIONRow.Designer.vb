Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PatientRow
        Inherits Global.System.Data.DataRow
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_DWELLINGNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_DWELLINGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_DWELLINGNull()
            Me(Me.tablePatient.PATIENT_DWELLINGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_EMPLOYMENTNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_EMPLOYMENTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_EMPLOYMENTNull()
            Me(Me.tablePatient.PATIENT_EMPLOYMENTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_FAMILYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_FAMILYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_FAMILYNull()
            Me(Me.tablePatient.PATIENT_FAMILYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_HOUSEHOLDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_HOUSEHOLDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_HOUSEHOLDNull()
            Me(Me.tablePatient.PATIENT_HOUSEHOLDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MARITALNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MARITALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MARITALNull()
            Me(Me.tablePatient.PATIENT_MARITALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SKILLLEVELNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_SKILLLEVELColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SKILLLEVELNull()
            Me(Me.tablePatient.PATIENT_SKILLLEVELColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class MIMS_CURRENT_MEDICATIONRow
        Inherits Global.System.Data.DataRow
        
        Private tableMIMS_CURRENT_MEDICATION As MIMS_CURRENT_MEDICATIONDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMIMS_CURRENT_MEDICATION = CType(Me.Table,MIMS_CURRENT_MEDICATIONDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_ID' in table 'MIMS_CURRENT_MEDICATION' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_PATIENT_ID' in table 'MIMS_CURRENT_MEDICATION' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_PRODUCT_CODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PRODUCT_CODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_PRODUCT_CODE' in table 'MIMS_CURRENT_MEDICATION' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PRODUCT_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_FORMULATION_CODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_FORMULATION_CODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_FORMULATION_CODE' in table 'MIMS_CURRENT_MEDICATION'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_FORMULATION_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_PS_CODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PS_CODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_PS_CODE' in table 'MIMS_CURRENT_MEDICATION' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PS_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_DATE_FROM() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_FROMColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_DATE_FROM' in table 'MIMS_CURRENT_MEDICATION'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_DATE_TO() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_TOColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_DATE_TO' in table 'MIMS_CURRENT_MEDICATION' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_TOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_PRODUCT_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PRODUCT_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_PRODUCT_NAME' in table 'MIMS_CURRENT_MEDICATIO"& _ 
                            "N' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PRODUCT_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_BRAND_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_BRAND_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_BRAND_NAME' in table 'MIMS_CURRENT_MEDICATION"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_BRAND_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_FORMULATION_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FORMULATION_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_FORMULATION_TYPE' in table 'MIMS_CURRENT_MEDIC"& _ 
                            "ATION' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FORMULATION_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_STRENGTH() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_STRENGTHColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_STRENGTH' in table 'MIMS_CURRENT_MEDICATION' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_STRENGTHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_QTY() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_QTYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_QTY' in table 'MIMS_CURRENT_MEDICATION' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_DOSAGE() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DOSAGEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_DOSAGE' in table 'MIMS_CURRENT_MEDICATION' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DOSAGEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_FREQUENCY() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FREQUENCYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_FREQUENCY' in table 'MIMS_CURRENT_MEDICATION' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FREQUENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_INSTRUCTIONS() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_INSTRUCTIONSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_INSTRUCTIONS' in table 'MIMS_CURRENT_MEDICATIO"& _ 
                            "N' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_INSTRUCTIONSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_REPEATS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REPEATSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_REPEATS' in table 'MIMS_CURRENT_MEDICATION' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REPEATSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_PBS_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_PBS_TYPE' in table 'MIMS_CURRENT_MEDICATION' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_REG_24() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REG_24Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_REG_24' in table 'MIMS_CURRENT_MEDICATION' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REG_24Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_AUTHORITY_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_AUTHORITY_NO' in table 'MIMS_CURRENT_MEDICATION"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_NOColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
