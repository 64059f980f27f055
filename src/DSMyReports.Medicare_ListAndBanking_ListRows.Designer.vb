Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BP_ListRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PMS_CLAIM_IDNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.HCLMD_PMS_CLAIM_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PMS_CLAIM_IDNull()
            Me(Me.tableBP_List.HCLMD_PMS_CLAIM_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_REJECTIONIDNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.HCLMD_REJECTIONIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_REJECTIONIDNull()
            Me(Me.tableBP_List.HCLMD_REJECTIONIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FEETYPENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_FEETYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FEETYPENull()
            Me(Me.tableBP_List.BILL_FEETYPEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Medicare_ListRow
        Inherits Global.System.Data.DataRow
        
        Private tableMedicare_List As Medicare_ListDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMedicare_List = CType(Me.Table,Medicare_ListDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_SETTLED_DT() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.HCLMD_SETTLED_DTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_SETTLED_DT' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.HCLMD_SETTLED_DTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_RUN_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.HCLMD_PAY_RUN_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_RUN_NUM' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.HCLMD_PAY_RUN_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_BANK_ACC_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_BANK_ACC_NAME' in table 'Medicare_List' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_BSB_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.HCLMD_PAY_BSB_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_BSB_CODE' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.HCLMD_PAY_BSB_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_BANK_ACC_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_BANK_ACC_NUM' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHARGE_AMT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.CHARGE_AMTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHARGE_AMT' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.CHARGE_AMTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BENEFIT_AMT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.BENEFIT_AMTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BENEFIT_AMT' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.BENEFIT_AMTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property COUNTNo() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.COUNTNoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTNo' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.COUNTNoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_SRVG_PROVNO() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_List.HCLMD_SRVG_PROVNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_SRVG_PROVNO' in table 'Medicare_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_List.HCLMD_SRVG_PROVNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_SETTLED_DTNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.HCLMD_SETTLED_DTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_SETTLED_DTNull()
            Me(Me.tableMedicare_List.HCLMD_SETTLED_DTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_RUN_NUMNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.HCLMD_PAY_RUN_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_RUN_NUMNull()
            Me(Me.tableMedicare_List.HCLMD_PAY_RUN_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_BANK_ACC_NAMENull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_BANK_ACC_NAMENull()
            Me(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_BSB_CODENull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.HCLMD_PAY_BSB_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_BSB_CODENull()
            Me(Me.tableMedicare_List.HCLMD_PAY_BSB_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_BANK_ACC_NUMNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_BANK_ACC_NUMNull()
            Me(Me.tableMedicare_List.HCLMD_PAY_BANK_ACC_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHARGE_AMTNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.CHARGE_AMTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHARGE_AMTNull()
            Me(Me.tableMedicare_List.CHARGE_AMTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBENEFIT_AMTNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.BENEFIT_AMTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBENEFIT_AMTNull()
            Me(Me.tableMedicare_List.BENEFIT_AMTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCOUNTNoNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.COUNTNoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCOUNTNoNull()
            Me(Me.tableMedicare_List.COUNTNoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_SRVG_PROVNONull() As Boolean
            Return Me.IsNull(Me.tableMedicare_List.HCLMD_SRVG_PROVNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_SRVG_PROVNONull()
            Me(Me.tableMedicare_List.HCLMD_SRVG_PROVNOColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class Banking_ListRow
        Inherits Global.System.Data.DataRow
        
        Private tableBanking_List As Banking_ListDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBanking_List = CType(Me.Table,Banking_ListDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DocName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.DocNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DocName' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.DocNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_PAYTYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKD_PAYTYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_PAYTYPE' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKD_PAYTYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_PAYMENT() As Decimal
            Get
                If Me.IsBKD_PAYMENTNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tableBanking_List.BKD_PAYMENTColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking_List.BKD_PAYMENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.PAYMENT_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_DATE' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.PAYMENT_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_INVOICE_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BILL_INVOICE_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_INVOICE_NO' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BILL_INVOICE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_RECEIPT_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.PAYMENT_RECEIPT_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_RECEIPT_NO' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.PAYMENT_RECEIPT_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.PATIENT_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NAME' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.PATIENT_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_RCVD_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.PAYMENT_RCVD_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_RCVD_DATE' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.PAYMENT_RCVD_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_GENRMSG() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKD_GENRMSGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_GENRMSG' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKD_GENRMSGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKD_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_GST' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKD_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKC_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_CODE' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKC_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DT_OPEN() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.DT_OPENColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DT_OPEN' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.DT_OPENColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DT_CLOSE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.DT_CLOSEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DT_CLOSE' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.DT_CLOSEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BANK_CLOSENO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BANK_CLOSENOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANK_CLOSENO' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BANK_CLOSENOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKC_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_NAME' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKC_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_BSB() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKC_BSBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_BSB' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKC_BSBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_ACCNO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKC_ACCNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_ACCNO' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKC_ACCNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_ACCNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_List.BKC_ACCNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_ACCNAME' in table 'Banking_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_List.BKC_ACCNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDocNameNull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.DocNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDocNameNull()
            Me(Me.tableBanking_List.DocNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_PAYTYPENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKD_PAYTYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_PAYTYPENull()
            Me(Me.tableBanking_List.BKD_PAYTYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_PAYMENTNull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKD_PAYMENTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_PAYMENTNull()
            Me(Me.tableBanking_List.BKD_PAYMENTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_DATENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.PAYMENT_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_DATENull()
            Me(Me.tableBanking_List.PAYMENT_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_INVOICE_NONull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BILL_INVOICE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_INVOICE_NONull()
            Me(Me.tableBanking_List.BILL_INVOICE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_RECEIPT_NONull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.PAYMENT_RECEIPT_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_RECEIPT_NONull()
            Me(Me.tableBanking_List.PAYMENT_RECEIPT_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_NAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.PATIENT_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_NAMENull()
            Me(Me.tableBanking_List.PATIENT_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_RCVD_DATENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.PAYMENT_RCVD_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_RCVD_DATENull()
            Me(Me.tableBanking_List.PAYMENT_RCVD_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_GENRMSGNull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKD_GENRMSGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_GENRMSGNull()
            Me(Me.tableBanking_List.BKD_GENRMSGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_GSTNull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKD_GSTColumn)
        End Function
        
    End Class
    
End Class
