Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProviderFinancialAgreementsRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPercentAmountStrNull()
            Me(Me.tableProviderFinancialAgreements.PercentAmountStrColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGrossPercentAmountNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.GrossPercentAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGrossPercentAmountNull()
            Me(Me.tableProviderFinancialAgreements.GrossPercentAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsNetPercentAmountNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.NetPercentAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetNetPercentAmountNull()
            Me(Me.tableProviderFinancialAgreements.NetPercentAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIsFixedNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.IsFixedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIsFixedNull()
            Me(Me.tableProviderFinancialAgreements.IsFixedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIsPercentNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.IsPercentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIsPercentNull()
            Me(Me.tableProviderFinancialAgreements.IsPercentColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsStaffNameNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.StaffNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetStaffNameNull()
            Me(Me.tableProviderFinancialAgreements.StaffNameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class Medicare_DetailRow
        Inherits Global.System.Data.DataRow
        
        Private tableMedicare_Detail As Medicare_DetailDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMedicare_Detail = CType(Me.Table,Medicare_DetailDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_ID' in table 'Medicare_Detail' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_PMS_CLAIM_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_PMS_CLAIM_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_PMS_CLAIM_ID' in table 'Medicare_Detail' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_PMS_CLAIM_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_PAYEE_PROVIDER_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_PAYEE_PROVIDER_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_PAYEE_PROVIDER_NUM' in table 'Medicare_Detail' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_PAYEE_PROVIDER_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_DATE_OF_TRANSMISSION() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_DATE_OF_TRANSMISSIONColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_DATE_OF_TRANSMISSION' in table 'Medicare_Detail' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_DATE_OF_TRANSMISSIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_TIME_OF_TRANSMISSION() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_TIME_OF_TRANSMISSIONColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_TIME_OF_TRANSMISSION' in table 'Medicare_Detail' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_TIME_OF_TRANSMISSIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_SERVICING_PROVIDER_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_SERVICING_PROVIDER_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_SERVICING_PROVIDER_NUM' in table 'Medicare_Detail' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_SERVICING_PROVIDER_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_B_S_B_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_B_S_B_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_B_S_B_CODE' in table 'Medicare_Detail' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_B_S_B_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_BANK_ACCOUNT_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_BANK_ACCOUNT_NUM' in table 'Medicare_Detail' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_BANK_ACCOUNT_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_BANK_ACCOUNT_NAME' in table 'Medicare_Detail' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_CLAIM_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_CLAIM_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_CLAIM_DATE' in table 'Medicare_Detail' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_CLAIM_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_CLAIM_BENEFIT_PAID() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_CLAIM_BENEFIT_PAIDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_CLAIM_BENEFIT_PAID' in table 'Medicare_Detail' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_CLAIM_BENEFIT_PAIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_DEPOSIT_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_DEPOSIT_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_DEPOSIT_AMOUNT' in table 'Medicare_Detail' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_DEPOSIT_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_PAYMENT_RUN_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_PAYMENT_RUN_DATE' in table 'Medicare_Detail' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CLAIM_PAYMENT_RUN_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLAIM_PAYMENT_RUN_NUM' in table 'Medicare_Detail' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Provider_Name() As String
            Get
                If Me.IsProvider_NameNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tableMedicare_Detail.Provider_NameColumn),String)
                End If
            End Get
            Set
                Me(Me.tableMedicare_Detail.Provider_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Patient_Name() As String
            Get
                If Me.IsPatient_NameNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tableMedicare_Detail.Patient_NameColumn),String)
                End If
            End Get
            Set
                Me(Me.tableMedicare_Detail.Patient_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bank_No() As String
            Get
                If Me.IsBank_NoNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tableMedicare_Detail.Bank_NoColumn),String)
                End If
            End Get
            Set
                Me(Me.tableMedicare_Detail.Bank_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_IDNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_IDNull()
            Me(Me.tableMedicare_Detail.CLAIM_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_PMS_CLAIM_IDNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_PMS_CLAIM_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_PMS_CLAIM_IDNull()
            Me(Me.tableMedicare_Detail.CLAIM_PMS_CLAIM_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_PAYEE_PROVIDER_NUMNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_PAYEE_PROVIDER_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_PAYEE_PROVIDER_NUMNull()
            Me(Me.tableMedicare_Detail.CLAIM_PAYEE_PROVIDER_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_DATE_OF_TRANSMISSIONNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_DATE_OF_TRANSMISSIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_DATE_OF_TRANSMISSIONNull()
            Me(Me.tableMedicare_Detail.CLAIM_DATE_OF_TRANSMISSIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_TIME_OF_TRANSMISSIONNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_TIME_OF_TRANSMISSIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_TIME_OF_TRANSMISSIONNull()
            Me(Me.tableMedicare_Detail.CLAIM_TIME_OF_TRANSMISSIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_SERVICING_PROVIDER_NUMNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_SERVICING_PROVIDER_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_SERVICING_PROVIDER_NUMNull()
            Me(Me.tableMedicare_Detail.CLAIM_SERVICING_PROVIDER_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_B_S_B_CODENull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_B_S_B_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_B_S_B_CODENull()
            Me(Me.tableMedicare_Detail.CLAIM_B_S_B_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_BANK_ACCOUNT_NUMNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_BANK_ACCOUNT_NUMNull()
            Me(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_BANK_ACCOUNT_NAMENull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_BANK_ACCOUNT_NAMENull()
            Me(Me.tableMedicare_Detail.CLAIM_BANK_ACCOUNT_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_CLAIM_DATENull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_CLAIM_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_CLAIM_DATENull()
            Me(Me.tableMedicare_Detail.CLAIM_CLAIM_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_CLAIM_BENEFIT_PAIDNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_CLAIM_BENEFIT_PAIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_CLAIM_BENEFIT_PAIDNull()
            Me(Me.tableMedicare_Detail.CLAIM_CLAIM_BENEFIT_PAIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_DEPOSIT_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_DEPOSIT_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_DEPOSIT_AMOUNTNull()
            Me(Me.tableMedicare_Detail.CLAIM_DEPOSIT_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_PAYMENT_RUN_DATENull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_PAYMENT_RUN_DATENull()
            Me(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCLAIM_PAYMENT_RUN_NUMNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCLAIM_PAYMENT_RUN_NUMNull()
            Me(Me.tableMedicare_Detail.CLAIM_PAYMENT_RUN_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProvider_NameNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.Provider_NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProvider_NameNull()
            Me(Me.tableMedicare_Detail.Provider_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPatient_NameNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.Patient_NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPatient_NameNull()
            Me(Me.tableMedicare_Detail.Patient_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBank_NoNull() As Boolean
            Return Me.IsNull(Me.tableMedicare_Detail.Bank_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBank_NoNull()
            Me(Me.tableMedicare_Detail.Bank_NoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class BP_ListRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As BP_ListRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As BP_ListRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As BP_ListRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Medicare_ListRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Medicare_ListRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Medicare_ListRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Medicare_ListRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Banking_ListRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Banking_ListRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Banking_ListRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Banking_ListRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Banking_SummaryRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Banking_SummaryRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Banking_SummaryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Banking_SummaryRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class BP_SummaryRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As BP_SummaryRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As BP_SummaryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As BP_SummaryRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Debtors_ListRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Debtors_ListRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Debtors_ListRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Debtors_ListRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class Debtors_AccountSummaryRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Debtors_AccountSummaryRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Debtors_AccountSummaryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Debtors_AccountSummaryRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
    End Class
    
End Class
