Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PAYMENT_REPORT_NEWRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAIDMI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.PAIDMIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAIDMI' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.PAIDMIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property WRITTENAMT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.WRITTENAMTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WRITTENAMT' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.WRITTENAMTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLDOCPROV() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.BILLDOCPROVColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLDOCPROV' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.BILLDOCPROVColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GST' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHEQUE2() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE2Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHEQUE2' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHEQUE2NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE2NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHEQUE2NO' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE2NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHEQUE3() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE3Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHEQUE3' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHEQUE3NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE3NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHEQUE3NO' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE3NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHEQUETOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CHEQUETOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHEQUETOTAL' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CHEQUETOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENTID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.PAYMENTIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENTID' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.PAYMENTIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAMOUNTNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAMOUNTNull()
            Me(Me.tablePAYMENT_REPORT_NEW.AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECEIPTNONull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.RECEIPTNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECEIPTNONull()
            Me(Me.tablePAYMENT_REPORT_NEW.RECEIPTNOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCASHNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCASHNull()
            Me(Me.tablePAYMENT_REPORT_NEW.CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsEFTPOSNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetEFTPOSNull()
            Me(Me.tablePAYMENT_REPORT_NEW.EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHEQUENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHEQUENull()
            Me(Me.tablePAYMENT_REPORT_NEW.CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHEQUENONull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CHEQUENOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHEQUENONull()
            Me(Me.tablePAYMENT_REPORT_NEW.CHEQUENOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCREDITCARDNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CREDITCARDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCREDITCARDNull()
            Me(Me.tablePAYMENT_REPORT_NEW.CREDITCARDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCCAUTHNONull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CCAUTHNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCCAUTHNONull()
            Me(Me.tablePAYMENT_REPORT_NEW.CCAUTHNOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsONLINEAMTNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.ONLINEAMTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetONLINEAMTNull()
            Me(Me.tablePAYMENT_REPORT_NEW.ONLINEAMTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOTHERAMTNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.OTHERAMTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOTHERAMTNull()
            Me(Me.tablePAYMENT_REPORT_NEW.OTHERAMTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTITLENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTITLENull()
            Me(Me.tablePAYMENT_REPORT_NEW.TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLASTNAMENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.LASTNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLASTNAMENull()
            Me(Me.tablePAYMENT_REPORT_NEW.LASTNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFIRSTNAMENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.FIRSTNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFIRSTNAMENull()
            Me(Me.tablePAYMENT_REPORT_NEW.FIRSTNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMINull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMINull()
            Me(Me.tablePAYMENT_REPORT_NEW.MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDOCIDNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.DOCIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDOCIDNull()
            Me(Me.tablePAYMENT_REPORT_NEW.DOCIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFFCODENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.STAFFCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFFCODENull()
            Me(Me.tablePAYMENT_REPORT_NEW.STAFFCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENTDATENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.PAYMENTDATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENTDATENull()
            Me(Me.tablePAYMENT_REPORT_NEW.PAYMENTDATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECEIVEDTITLENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.RECEIVEDTITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECEIVEDTITLENull()
            Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDTITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECEIVEDLNAMENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.RECEIVEDLNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECEIVEDLNAMENull()
            Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDLNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECEIVEDFNAMENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.RECEIVEDFNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECEIVEDFNAMENull()
            Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDFNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECEIVEDMINull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.RECEIVEDMIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECEIVEDMINull()
            Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDMIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAIDTITLENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.PAIDTITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAIDTITLENull()
            Me(Me.tablePAYMENT_REPORT_NEW.PAIDTITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAIDLNAMENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.PAIDLNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAIDLNAMENull()
            Me(Me.tablePAYMENT_REPORT_NEW.PAIDLNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAIDFNAMENull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.PAIDFNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAIDFNAMENull()
            Me(Me.tablePAYMENT_REPORT_NEW.PAIDFNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAIDMINull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.PAIDMIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAIDMINull()
            Me(Me.tablePAYMENT_REPORT_NEW.PAIDMIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsWRITTENAMTNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.WRITTENAMTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetWRITTENAMTNull()
            Me(Me.tablePAYMENT_REPORT_NEW.WRITTENAMTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILLDOCPROVNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.BILLDOCPROVColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILLDOCPROVNull()
            Me(Me.tablePAYMENT_REPORT_NEW.BILLDOCPROVColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGSTNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGSTNull()
            Me(Me.tablePAYMENT_REPORT_NEW.GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHEQUE2Null() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CHEQUE2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHEQUE2Null()
            Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHEQUE2NONull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CHEQUE2NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHEQUE2NONull()
            Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE2NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHEQUE3Null() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CHEQUE3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHEQUE3Null()
            Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHEQUE3NONull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CHEQUE3NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHEQUE3NONull()
            Me(Me.tablePAYMENT_REPORT_NEW.CHEQUE3NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHEQUETOTALNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.CHEQUETOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHEQUETOTALNull()
            Me(Me.tablePAYMENT_REPORT_NEW.CHEQUETOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPAYMENTIDNull() As Boolean
            Return Me.IsNull(Me.tablePAYMENT_REPORT_NEW.PAYMENTIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPAYMENTIDNull()
            Me(Me.tablePAYMENT_REPORT_NEW.PAYMENTIDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PR_PAT_OUTSTANDINGRow
        Inherits Global.System.Data.DataRow
        
        Private tablePR_PAT_OUTSTANDING As PR_PAT_OUTSTANDINGDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePR_PAT_OUTSTANDING = CType(Me.Table,PR_PAT_OUTSTANDINGDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_DATE' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_PAID_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_PAID_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_PAID_AMOUNT' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_PAID_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_DUE_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_DUE_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_DUE_AMOUNT' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_DUE_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_LNAME' in table 'PR_PAT_OUTSTANDING' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_FNAME' in table 'PR_PAT_OUTSTANDING' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_FNAMEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
