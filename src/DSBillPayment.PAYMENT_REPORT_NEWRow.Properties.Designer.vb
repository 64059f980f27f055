Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SERVICE_DETAILRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_START_DATENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_START_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_END_DATENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_END_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_END_DATENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_END_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_CATEGORYNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_CATEGORYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_CATEGORYNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_CATEGORYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_GROUPNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_GROUPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_GROUPNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_GROUPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_SUB_GROUPNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_SUB_GROUPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_SUB_GROUPNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_SUB_GROUPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ITEM_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ITEM_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ITEM_TYPENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ITEM_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_FEE_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_FEE_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_FEE_TYPENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_FEE_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_PROVIDER_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_PROVIDER_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_PROVIDER_TYPENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_PROVIDER_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_DERIVEDFEES_DESCNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_DERIVEDFEES_DESCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_DERIVEDFEES_DESCNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_DERIVEDFEES_DESCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ANAES_DETAILSNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ANAES_DETAILSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ANAES_DETAILSNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ANAES_DETAILSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_REQUEST_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_REQUEST_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_REQUEST_TYPENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_REQUEST_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ISNEW_ITEMNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ISNEW_ITEMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ISNEW_ITEMNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ISNEW_ITEMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ISITEM_CHANGEDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ISITEM_CHANGEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ISITEM_CHANGEDNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ISITEM_CHANGEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ISFEE_CHANGEDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ISFEE_CHANGEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ISFEE_CHANGEDNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ISFEE_CHANGEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ISANAES_CHANGEDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ISANAES_CHANGEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ISANAES_CHANGEDNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ISANAES_CHANGEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ISDESC_CHANGEDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ISDESC_CHANGEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ISDESC_CHANGEDNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ISDESC_CHANGEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_SUB_ITEMNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_SUB_ITEMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_SUB_ITEMNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_SUB_ITEMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_SERV_SUBTYPENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_SERV_SUBTYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_SERV_SUBTYPENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_SERV_SUBTYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_ISGSTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_ISGSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_ISGSTNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_ISGSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_REPORT_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_REPORT_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_REPORT_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_REPORT_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_REBATE_100Null() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_REBATE_100Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_REBATE_100Null()
            Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_100Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_BENEFIT_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_BENEFIT_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_BENEFIT_TYPENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_BENEFIT_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PAYMENT_REPORT_NEWRow
        Inherits Global.System.Data.DataRow
        
        Private tablePAYMENT_REPORT_NEW As PAYMENT_REPORT_NEWDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePAYMENT_REPORT_NEW = CType(Me.Table,PAYMENT_REPORT_NEWDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AMOUNT' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECEIPTNO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.RECEIPTNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECEIPTNO' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.RECEIPTNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CASH' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EFTPOS' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHEQUE' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHEQUENO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CHEQUENOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHEQUENO' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CHEQUENOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CREDITCARD() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CREDITCARDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CREDITCARD' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CREDITCARDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CCAUTHNO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.CCAUTHNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CCAUTHNO' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.CCAUTHNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ONLINEAMT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.ONLINEAMTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ONLINEAMT' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.ONLINEAMTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OTHERAMT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.OTHERAMTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OTHERAMT' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.OTHERAMTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TITLE' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LASTNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.LASTNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LASTNAME' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.LASTNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FIRSTNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.FIRSTNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FIRSTNAME' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.FIRSTNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MI' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DOCID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.DOCIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCID' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.DOCIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFFCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.STAFFCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFFCODE' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.STAFFCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAYMENTDATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.PAYMENTDATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENTDATE' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.PAYMENTDATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECEIVEDTITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDTITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECEIVEDTITLE' in table 'PAYMENT_REPORT_NEW' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDTITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECEIVEDLNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDLNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECEIVEDLNAME' in table 'PAYMENT_REPORT_NEW' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDLNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECEIVEDFNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDFNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECEIVEDFNAME' in table 'PAYMENT_REPORT_NEW' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDFNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECEIVEDMI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDMIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECEIVEDMI' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.RECEIVEDMIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAIDTITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.PAIDTITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAIDTITLE' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.PAIDTITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAIDLNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.PAIDLNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAIDLNAME' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.PAIDLNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PAIDFNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAYMENT_REPORT_NEW.PAIDFNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAIDFNAME' in table 'PAYMENT_REPORT_NEW' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAYMENT_REPORT_NEW.PAIDFNAMEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
