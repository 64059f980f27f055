Option Strict Off
Option Explicit On

Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AgencyPaymentSummaryPresentRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAgencyPaymentSummaryPresent = CType(Me.Table,AgencyPaymentSummaryPresentDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'AgencyPaymentSummaryPresent' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'AgencyPaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'AgencyPaymentSummaryPresent' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CHEQUE' in table 'AgencyPaymentSummaryPresent' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_CCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CC' in table 'AgencyPaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_CCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_ONLINE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_ONLINEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_ONLINE' in table 'AgencyPaymentSummaryPresent' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_ONLINEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_OTHER() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_OTHERColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_OTHER' in table 'AgencyPaymentSummaryPresent' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_OTHERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'AgencyPaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummaryPresent.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'AgencyPaymentSummaryPresent' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummaryPresent.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CASHNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CASHNull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_EFTPOSNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_EFTPOSNull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CHEQUENull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CCNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_CCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CCNull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_CCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_ONLINENull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_ONLINEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_ONLINENull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_ONLINEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_OTHERNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_OTHERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_OTHERNull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_OTHERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummaryPresent.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableAgencyPaymentSummaryPresent.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AgencyPaymentSummarypastRow
        Inherits Global.System.Data.DataRow
        
        Private tableAgencyPaymentSummarypast As AgencyPaymentSummarypastDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAgencyPaymentSummarypast = CType(Me.Table,AgencyPaymentSummarypastDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'AgencyPaymentSummarypast' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CHEQUE' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_CCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CC' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_CCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_ONLINE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_ONLINEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_ONLINE' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_ONLINEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_OTHER() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_OTHERColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_OTHER' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_OTHERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAgencyPaymentSummarypast.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'AgencyPaymentSummarypast' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAgencyPaymentSummarypast.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableAgencyPaymentSummarypast.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CASHNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CASHNull()
            Me(Me.tableAgencyPaymentSummarypast.V_CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_EFTPOSNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_EFTPOSNull()
            Me(Me.tableAgencyPaymentSummarypast.V_EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CHEQUENull()
            Me(Me.tableAgencyPaymentSummarypast.V_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CCNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_CCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CCNull()
            Me(Me.tableAgencyPaymentSummarypast.V_CCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_ONLINENull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_ONLINEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_ONLINENull()
            Me(Me.tableAgencyPaymentSummarypast.V_ONLINEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_OTHERNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_OTHERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_OTHERNull()
            Me(Me.tableAgencyPaymentSummarypast.V_OTHERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableAgencyPaymentSummarypast.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableAgencyPaymentSummarypast.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableAgencyPaymentSummarypast.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class HICBillSummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableHICBillSummary As HICBillSummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableHICBillSummary = CType(Me.Table,HICBillSummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableHICBillSummary.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'HICBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICBillSummary.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICBillSummary.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'HICBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICBillSummary.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICBillSummary.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'HICBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICBillSummary.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICBillSummary.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'HICBillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICBillSummary.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableHICBillSummary.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableHICBillSummary.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableHICBillSummary.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tableHICBillSummary.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableHICBillSummary.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableHICBillSummary.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableHICBillSummary.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableHICBillSummary.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class HICPaymentSummaryPresentRow
        Inherits Global.System.Data.DataRow
        
        Private tableHICPaymentSummaryPresent As HICPaymentSummaryPresentDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableHICPaymentSummaryPresent = CType(Me.Table,HICPaymentSummaryPresentDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableHICPaymentSummaryPresent.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'HICPaymentSummaryPresent' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPaymentSummaryPresent.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICPaymentSummaryPresent.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'HICPaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPaymentSummaryPresent.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableHICPaymentSummaryPresent.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'HICPaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHICPaymentSummaryPresent.V_EFTPOSColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
