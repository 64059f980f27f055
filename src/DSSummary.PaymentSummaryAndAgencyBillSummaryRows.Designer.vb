Option Strict Off
Option Explicit On

Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PaymentSummaryPresentRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CHEQUE' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_CCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CC' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_CCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_ONLINE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_ONLINEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_ONLINE' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_ONLINEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_OTHER() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_OTHERColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_OTHER' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_OTHERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tablePaymentSummaryPresent.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CASHNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CASHNull()
            Me(Me.tablePaymentSummaryPresent.V_CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_EFTPOSNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_EFTPOSNull()
            Me(Me.tablePaymentSummaryPresent.V_EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CHEQUENull()
            Me(Me.tablePaymentSummaryPresent.V_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CCNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_CCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CCNull()
            Me(Me.tablePaymentSummaryPresent.V_CCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_ONLINENull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_ONLINEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_ONLINENull()
            Me(Me.tablePaymentSummaryPresent.V_ONLINEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_OTHERNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_OTHERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_OTHERNull()
            Me(Me.tablePaymentSummaryPresent.V_OTHERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tablePaymentSummaryPresent.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPresent.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tablePaymentSummaryPresent.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class PaymentSummaryPastRow
        Inherits Global.System.Data.DataRow
        
        Private tablePaymentSummaryPast As PaymentSummaryPastDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePaymentSummaryPast = CType(Me.Table,PaymentSummaryPastDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CHEQUE' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_CCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CC' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_CCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_ONLINE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_ONLINEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_ONLINE' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_ONLINEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_OTHER() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_OTHERColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_OTHER' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_OTHERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPast.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'PaymentSummaryPast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPast.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tablePaymentSummaryPast.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CASHNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CASHNull()
            Me(Me.tablePaymentSummaryPast.V_CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_EFTPOSNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_EFTPOSNull()
            Me(Me.tablePaymentSummaryPast.V_EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CHEQUENull()
            Me(Me.tablePaymentSummaryPast.V_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CCNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_CCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CCNull()
            Me(Me.tablePaymentSummaryPast.V_CCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_ONLINENull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_ONLINEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_ONLINENull()
            Me(Me.tablePaymentSummaryPast.V_ONLINEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_OTHERNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_OTHERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_OTHERNull()
            Me(Me.tablePaymentSummaryPast.V_OTHERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tablePaymentSummaryPast.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tablePaymentSummaryPast.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tablePaymentSummaryPast.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AgencyBillSummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableAgencyBillSummary As AgencyBillSummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAgencyBillSummary = CType(Me.Table,AgencyBillSummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummary.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'AgencyBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummary.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummary.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'AgencyBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummary.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummary.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'AgencyBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummary.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummary.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'AgencyBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummary.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummary.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableAgencyBillSummary.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummary.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tableAgencyBillSummary.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummary.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableAgencyBillSummary.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummary.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableAgencyBillSummary.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AgencyBillSummaryPresentRow
        Inherits Global.System.Data.DataRow
        
        Private tableAgencyBillSummaryPresent As AgencyBillSummaryPresentDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAgencyBillSummaryPresent = CType(Me.Table,AgencyBillSummaryPresentDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummaryPresent.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'AgencyBillSummaryPresent' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummaryPresent.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummaryPresent.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'AgencyBillSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummaryPresent.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummaryPresent.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'AgencyBillSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummaryPresent.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyBillSummaryPresent.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'AgencyBillSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyBillSummaryPresent.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummaryPresent.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableAgencyBillSummaryPresent.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummaryPresent.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tableAgencyBillSummaryPresent.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummaryPresent.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableAgencyBillSummaryPresent.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableAgencyBillSummaryPresent.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableAgencyBillSummaryPresent.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class AgencyPaymentSummaryPresentRow
        Inherits Global.System.Data.DataRow
        
        Private tableAgencyPaymentSummaryPresent As AgencyPaymentSummaryPresentDataTable
        
    End Class
    
End Class
