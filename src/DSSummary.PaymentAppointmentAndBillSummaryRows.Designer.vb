Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BillRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableBill.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableBill.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableBill.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class PaymentRow
        Inherits Global.System.Data.DataRow
        
        Private tablePayment As PaymentDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePayment = CType(Me.Table,PaymentDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CHEQUE' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_CCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CC' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_CCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_ONLINE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_ONLINEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_ONLINE' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_ONLINEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_OTHER() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_OTHERColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_OTHER' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_OTHERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePayment.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'Payment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePayment.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tablePayment.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CASHNull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CASHNull()
            Me(Me.tablePayment.V_CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_EFTPOSNull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_EFTPOSNull()
            Me(Me.tablePayment.V_EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CHEQUENull()
            Me(Me.tablePayment.V_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CCNull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_CCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CCNull()
            Me(Me.tablePayment.V_CCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_ONLINENull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_ONLINEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_ONLINENull()
            Me(Me.tablePayment.V_ONLINEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_OTHERNull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_OTHERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_OTHERNull()
            Me(Me.tablePayment.V_OTHERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tablePayment.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tablePayment.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tablePayment.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AppointmentRow
        Inherits Global.System.Data.DataRow
        
        Private tableAppointment As AppointmentDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAppointment = CType(Me.Table,AppointmentDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableAppointment.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'Appointment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointment.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_NO_APPS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAppointment.V_NO_APPSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_NO_APPS' in table 'Appointment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointment.V_NO_APPSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_NO_RECALLS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAppointment.V_NO_RECALLSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_NO_RECALLS' in table 'Appointment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointment.V_NO_RECALLSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_NO_CANCELLED() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAppointment.V_NO_CANCELLEDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_NO_CANCELLED' in table 'Appointment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointment.V_NO_CANCELLEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_NO_DNA() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAppointment.V_NO_DNAColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_NO_DNA' in table 'Appointment' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointment.V_NO_DNAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableAppointment.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableAppointment.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_NO_APPSNull() As Boolean
            Return Me.IsNull(Me.tableAppointment.V_NO_APPSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_NO_APPSNull()
            Me(Me.tableAppointment.V_NO_APPSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_NO_RECALLSNull() As Boolean
            Return Me.IsNull(Me.tableAppointment.V_NO_RECALLSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_NO_RECALLSNull()
            Me(Me.tableAppointment.V_NO_RECALLSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_NO_CANCELLEDNull() As Boolean
            Return Me.IsNull(Me.tableAppointment.V_NO_CANCELLEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_NO_CANCELLEDNull()
            Me(Me.tableAppointment.V_NO_CANCELLEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_NO_DNANull() As Boolean
            Return Me.IsNull(Me.tableAppointment.V_NO_DNAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_NO_DNANull()
            Me(Me.tableAppointment.V_NO_DNAColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class BillSummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableBillSummary As BillSummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBillSummary = CType(Me.Table,BillSummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableBillSummary.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'BillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummary.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBillSummary.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'BillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummary.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBillSummary.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'BillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummary.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBillSummary.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'BillSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummary.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableBillSummary.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableBillSummary.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableBillSummary.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tableBillSummary.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableBillSummary.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableBillSummary.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableBillSummary.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableBillSummary.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class BillSummaryPresentRow
        Inherits Global.System.Data.DataRow
        
        Private tableBillSummaryPresent As BillSummaryPresentDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBillSummaryPresent = CType(Me.Table,BillSummaryPresentDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableBillSummaryPresent.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'BillSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummaryPresent.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBillSummaryPresent.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'BillSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummaryPresent.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBillSummaryPresent.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'BillSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummaryPresent.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBillSummaryPresent.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'BillSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBillSummaryPresent.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableBillSummaryPresent.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableBillSummaryPresent.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableBillSummaryPresent.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tableBillSummaryPresent.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableBillSummaryPresent.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableBillSummaryPresent.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableBillSummaryPresent.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableBillSummaryPresent.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PaymentSummaryPresentRow
        Inherits Global.System.Data.DataRow
        
        Private tablePaymentSummaryPresent As PaymentSummaryPresentDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePaymentSummaryPresent = CType(Me.Table,PaymentSummaryPresentDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'PaymentSummaryPresent' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePaymentSummaryPresent.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'PaymentSummaryPresent' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePaymentSummaryPresent.V_EFTPOSColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
