Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Banking_ChequeListRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.PAYMENT_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_DATE' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.PAYMENT_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_INVOICE_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BILL_INVOICE_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_INVOICE_NO' in table 'Banking_ChequeList' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BILL_INVOICE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_RECEIPT_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.PAYMENT_RECEIPT_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_RECEIPT_NO' in table 'Banking_ChequeList' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.PAYMENT_RECEIPT_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.PATIENT_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NAME' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.PATIENT_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENT_RCVD_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.PAYMENT_RCVD_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_RCVD_DATE' in table 'Banking_ChequeList' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.PAYMENT_RCVD_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_GENRMSG() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKD_GENRMSGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_GENRMSG' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKD_GENRMSGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKD_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_GST' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKD_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKC_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_CODE' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKC_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DT_OPEN() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.DT_OPENColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DT_OPEN' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.DT_OPENColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DT_CLOSE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.DT_CLOSEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DT_CLOSE' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.DT_CLOSEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BANK_CLOSENO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BANK_CLOSENOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANK_CLOSENO' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BANK_CLOSENOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKC_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_NAME' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKC_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_BSB() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKC_BSBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_BSB' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKC_BSBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_ACCNO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKC_ACCNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_ACCNO' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKC_ACCNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_ACCNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKC_ACCNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_ACCNAME' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKC_ACCNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDocNameNull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.DocNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDocNameNull()
            Me(Me.tableBanking_ChequeList.DocNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_PAYTYPENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKD_PAYTYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_PAYTYPENull()
            Me(Me.tableBanking_ChequeList.BKD_PAYTYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_PAYMENTNull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKD_PAYMENTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_PAYMENTNull()
            Me(Me.tableBanking_ChequeList.BKD_PAYMENTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_DATENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.PAYMENT_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_DATENull()
            Me(Me.tableBanking_ChequeList.PAYMENT_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_INVOICE_NONull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BILL_INVOICE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_INVOICE_NONull()
            Me(Me.tableBanking_ChequeList.BILL_INVOICE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_RECEIPT_NONull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.PAYMENT_RECEIPT_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_RECEIPT_NONull()
            Me(Me.tableBanking_ChequeList.PAYMENT_RECEIPT_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_NAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.PATIENT_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_NAMENull()
            Me(Me.tableBanking_ChequeList.PATIENT_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENT_RCVD_DATENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.PAYMENT_RCVD_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENT_RCVD_DATENull()
            Me(Me.tableBanking_ChequeList.PAYMENT_RCVD_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_GENRMSGNull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKD_GENRMSGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_GENRMSGNull()
            Me(Me.tableBanking_ChequeList.BKD_GENRMSGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKD_GSTNull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKD_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_GSTNull()
            Me(Me.tableBanking_ChequeList.BKD_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_CODENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKC_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_CODENull()
            Me(Me.tableBanking_ChequeList.BKC_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDT_OPENNull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.DT_OPENColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDT_OPENNull()
            Me(Me.tableBanking_ChequeList.DT_OPENColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDT_CLOSENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.DT_CLOSEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDT_CLOSENull()
            Me(Me.tableBanking_ChequeList.DT_CLOSEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBANK_CLOSENONull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BANK_CLOSENOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBANK_CLOSENONull()
            Me(Me.tableBanking_ChequeList.BANK_CLOSENOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_NAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKC_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_NAMENull()
            Me(Me.tableBanking_ChequeList.BKC_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_BSBNull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKC_BSBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_BSBNull()
            Me(Me.tableBanking_ChequeList.BKC_BSBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_ACCNONull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKC_ACCNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_ACCNONull()
            Me(Me.tableBanking_ChequeList.BKC_ACCNOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_ACCNAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_ChequeList.BKC_ACCNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_ACCNAMENull()
            Me(Me.tableBanking_ChequeList.BKC_ACCNAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class ProviderFinancialAgreementsRow
        Inherits Global.System.Data.DataRow
        
        Private tableProviderFinancialAgreements As ProviderFinancialAgreementsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProviderFinancialAgreements = CType(Me.Table,ProviderFinancialAgreementsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HighestAmount() As Double
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.HighestAmountColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HighestAmount' in table 'ProviderFinancialAgreements' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.HighestAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HighestAmountStr() As String
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.HighestAmountStrColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HighestAmountStr' in table 'ProviderFinancialAgreements"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.HighestAmountStrColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FixedUnitStr() As String
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.FixedUnitStrColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FixedUnitStr' in table 'ProviderFinancialAgreements' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.FixedUnitStrColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FixedAmtStr() As String
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.FixedAmtStrColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FixedAmtStr' in table 'ProviderFinancialAgreements' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.FixedAmtStrColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property NetFixedAmount() As Double
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.NetFixedAmountColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NetFixedAmount' in table 'ProviderFinancialAgreements' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.NetFixedAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PercentAmountStr() As String
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.PercentAmountStrColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PercentAmountStr' in table 'ProviderFinancialAgreements'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.PercentAmountStrColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GrossPercentAmount() As Double
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.GrossPercentAmountColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GrossPercentAmount' in table 'ProviderFinancialAgreements"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.GrossPercentAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property NetPercentAmount() As Double
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.NetPercentAmountColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NetPercentAmount' in table 'ProviderFinancialAgreements'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.NetPercentAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IsFixed() As String
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.IsFixedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsFixed' in table 'ProviderFinancialAgreements' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.IsFixedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IsPercent() As String
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.IsPercentColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsPercent' in table 'ProviderFinancialAgreements' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.IsPercentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property StaffName() As String
            Get
                Try 
                    Return CType(Me(Me.tableProviderFinancialAgreements.StaffNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StaffName' in table 'ProviderFinancialAgreements' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProviderFinancialAgreements.StaffNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHighestAmountNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.HighestAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHighestAmountNull()
            Me(Me.tableProviderFinancialAgreements.HighestAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHighestAmountStrNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.HighestAmountStrColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHighestAmountStrNull()
            Me(Me.tableProviderFinancialAgreements.HighestAmountStrColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFixedUnitStrNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.FixedUnitStrColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFixedUnitStrNull()
            Me(Me.tableProviderFinancialAgreements.FixedUnitStrColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFixedAmtStrNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.FixedAmtStrColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFixedAmtStrNull()
            Me(Me.tableProviderFinancialAgreements.FixedAmtStrColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsNetFixedAmountNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.NetFixedAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetNetFixedAmountNull()
            Me(Me.tableProviderFinancialAgreements.NetFixedAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPercentAmountStrNull() As Boolean
            Return Me.IsNull(Me.tableProviderFinancialAgreements.PercentAmountStrColumn)
        End Function
        
    End Class
    
End Class
