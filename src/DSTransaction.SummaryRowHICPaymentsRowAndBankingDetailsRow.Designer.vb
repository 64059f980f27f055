Option Strict Off
Option Explicit On

Partial Public Class DSTransaction
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SummaryRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Type() As String
            Get
                Return CType(Me(Me.tableSummary.TypeColumn),String)
            End Get
            Set
                Me(Me.tableSummary.TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MFees() As Decimal
            Get
                If Me.IsMFeesNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.MFeesColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.MFeesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Total() As Decimal
            Get
                If Me.IsTotalNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.TotalColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.TotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SubTotal() As Decimal
            Get
                If Me.IsSubTotalNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.SubTotalColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.SubTotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GST() As Decimal
            Get
                If Me.IsGSTNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.GSTColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IMC() As Decimal
            Get
                If Me.IsIMCNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.IMCColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.IMCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Agency() As Decimal
            Get
                If Me.IsAgencyNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.AgencyColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.AgencyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HICAdj() As Decimal
            Get
                If Me.IsHICAdjNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.HICAdjColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.HICAdjColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Receipts() As Decimal
            Get
                If Me.IsReceiptsNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableSummary.ReceiptsColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.ReceiptsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPvtNull() As Boolean
            Return Me.IsNull(Me.tableSummary.PvtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPvtNull()
            Me(Me.tableSummary.PvtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBBNull() As Boolean
            Return Me.IsNull(Me.tableSummary.BBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBBNull()
            Me(Me.tableSummary.BBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDVANull() As Boolean
            Return Me.IsNull(Me.tableSummary.DVAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDVANull()
            Me(Me.tableSummary.DVAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMFeesNull() As Boolean
            Return Me.IsNull(Me.tableSummary.MFeesColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMFeesNull()
            Me(Me.tableSummary.MFeesColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalNull() As Boolean
            Return Me.IsNull(Me.tableSummary.TotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalNull()
            Me(Me.tableSummary.TotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSubTotalNull() As Boolean
            Return Me.IsNull(Me.tableSummary.SubTotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSubTotalNull()
            Me(Me.tableSummary.SubTotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGSTNull() As Boolean
            Return Me.IsNull(Me.tableSummary.GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGSTNull()
            Me(Me.tableSummary.GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIMCNull() As Boolean
            Return Me.IsNull(Me.tableSummary.IMCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIMCNull()
            Me(Me.tableSummary.IMCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAgencyNull() As Boolean
            Return Me.IsNull(Me.tableSummary.AgencyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAgencyNull()
            Me(Me.tableSummary.AgencyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHICAdjNull() As Boolean
            Return Me.IsNull(Me.tableSummary.HICAdjColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHICAdjNull()
            Me(Me.tableSummary.HICAdjColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsReceiptsNull() As Boolean
            Return Me.IsNull(Me.tableSummary.ReceiptsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetReceiptsNull()
            Me(Me.tableSummary.ReceiptsColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class HICPaymentsRow
        Inherits Global.System.Data.DataRow
        
        Private tableHICPayments As HICPaymentsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableHICPayments = CType(Me.Table,HICPaymentsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_SETTLED_DT() As Date
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.HCLMD_SETTLED_DTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_SETTLED_DT' in table 'HICPayments' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.HCLMD_SETTLED_DTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_RUN_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.HCLMD_PAY_RUN_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_RUN_NUM' in table 'HICPayments' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.HCLMD_PAY_RUN_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_BANK_ACC_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_BANK_ACC_NAME' in table 'HICPayments' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_BSB_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.HCLMD_PAY_BSB_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_BSB_CODE' in table 'HICPayments' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.HCLMD_PAY_BSB_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_BANK_ACC_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_BANK_ACC_NUM' in table 'HICPayments' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHARGE_AMT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.CHARGE_AMTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHARGE_AMT' in table 'HICPayments' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.CHARGE_AMTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BENEFIT_AMT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.BENEFIT_AMTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BENEFIT_AMT' in table 'HICPayments' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.BENEFIT_AMTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property COUNTNo() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICPayments.COUNTNoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTNo' in table 'HICPayments' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPayments.COUNTNoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_SETTLED_DTNull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.HCLMD_SETTLED_DTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_SETTLED_DTNull()
            Me(Me.tableHICPayments.HCLMD_SETTLED_DTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_RUN_NUMNull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.HCLMD_PAY_RUN_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_RUN_NUMNull()
            Me(Me.tableHICPayments.HCLMD_PAY_RUN_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_BANK_ACC_NAMENull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_BANK_ACC_NAMENull()
            Me(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_BSB_CODENull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.HCLMD_PAY_BSB_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_BSB_CODENull()
            Me(Me.tableHICPayments.HCLMD_PAY_BSB_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_BANK_ACC_NUMNull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_BANK_ACC_NUMNull()
            Me(Me.tableHICPayments.HCLMD_PAY_BANK_ACC_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHARGE_AMTNull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.CHARGE_AMTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHARGE_AMTNull()
            Me(Me.tableHICPayments.CHARGE_AMTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBENEFIT_AMTNull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.BENEFIT_AMTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBENEFIT_AMTNull()
            Me(Me.tableHICPayments.BENEFIT_AMTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCOUNTNoNull() As Boolean
            Return Me.IsNull(Me.tableHICPayments.COUNTNoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCOUNTNoNull()
            Me(Me.tableHICPayments.COUNTNoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class BankingDetailsRow
        Inherits Global.System.Data.DataRow
        
        Private tableBankingDetails As BankingDetailsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBankingDetails = CType(Me.Table,BankingDetailsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DocName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.DocNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DocName' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.DocNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_PAYTYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.BKD_PAYTYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_PAYTYPE' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.BKD_PAYTYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_PAYMENT() As Decimal
            Get
                If Me.IsBKD_PAYMENTNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBankingDetails.BKD_PAYMENTColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBankingDetails.BKD_PAYMENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.PAYMENT_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_DATE' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.PAYMENT_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_CHEQUEBSB() As String
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.BKD_CHEQUEBSBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_CHEQUEBSB' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.BKD_CHEQUEBSBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_CHEQUEACCNO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.BKD_CHEQUEACCNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_CHEQUEACCNO' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.BKD_CHEQUEACCNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_INVOICE_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.BILL_INVOICE_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_INVOICE_NO' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.BILL_INVOICE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_RECEIPT_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.PAYMENT_RECEIPT_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_RECEIPT_NO' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.PAYMENT_RECEIPT_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBankingDetails.PATIENT_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NAME' in table 'BankingDetails' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBankingDetails.PATIENT_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDocNameNull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.DocNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDocNameNull()
            Me(Me.tableBankingDetails.DocNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_PAYTYPENull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.BKD_PAYTYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_PAYTYPENull()
            Me(Me.tableBankingDetails.BKD_PAYTYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_PAYMENTNull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.BKD_PAYMENTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_PAYMENTNull()
            Me(Me.tableBankingDetails.BKD_PAYMENTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_DATENull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.PAYMENT_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_DATENull()
            Me(Me.tableBankingDetails.PAYMENT_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_CHEQUEBSBNull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.BKD_CHEQUEBSBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_CHEQUEBSBNull()
            Me(Me.tableBankingDetails.BKD_CHEQUEBSBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_CHEQUEACCNONull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.BKD_CHEQUEACCNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_CHEQUEACCNONull()
            Me(Me.tableBankingDetails.BKD_CHEQUEACCNOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_INVOICE_NONull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.BILL_INVOICE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_INVOICE_NONull()
            Me(Me.tableBankingDetails.BILL_INVOICE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_RECEIPT_NONull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.PAYMENT_RECEIPT_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_RECEIPT_NONull()
            Me(Me.tableBankingDetails.PAYMENT_RECEIPT_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_NAMENull() As Boolean
            Return Me.IsNull(Me.tableBankingDetails.PATIENT_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_NAMENull()
            Me(Me.tableBankingDetails.PATIENT_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class BankingRow
        Inherits Global.System.Data.DataRow
        
        Private tableBanking As BankingDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBanking = CType(Me.Table,BankingDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property EFTPOS() As Decimal
            Get
                If Me.IsEFTPOSNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking.EFTPOSColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking.EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Cash() As Decimal
            Get
                If Me.IsCashNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking.CashColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking.CashColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
