Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BILLDETAILSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILLTOFNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLTOFNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLTOFNAME' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLTOFNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILLTOMI() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLTOMIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLTOMI' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLTOMIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILLTOTITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLTOTITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLTOTITLE' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLTOTITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property INVOICE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.INVOICEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICE' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.INVOICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILLAMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLAMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLAMOUNT' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLAMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property DISCOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.DISCOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DISCOUNT' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.DISCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property SUBTOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.SUBTOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SUBTOTAL' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.SUBTOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GST' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOTAL' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PAID() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.PAIDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAID' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.PAIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property DOCTITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.DOCTITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCTITLE' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.DOCTITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property DOCLAST() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.DOCLASTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCLAST' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.DOCLASTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property DOCFIRST() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.DOCFIRSTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCFIRST' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.DOCFIRSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property DOCMI() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.DOCMIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCMI' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.DOCMIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILL_ABN_OF() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILL_ABN_OFColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ABN_OF' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILL_ABN_OFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property AMTDUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.AMTDUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AMTDUE' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.AMTDUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILLID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLID' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILLTOID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLTOIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLTOID' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLTOIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILLINDFAMAGENCY() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLINDFAMAGENCYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLINDFAMAGENCY' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLINDFAMAGENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BILL_PRINTED() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILL_PRINTEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_PRINTED' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILL_PRINTEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLDATENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLDATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLDATENull()
            Me(Me.tableBILLDETAILS.BILLDATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsSTAFFCODENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.STAFFCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetSTAFFCODENull()
            Me(Me.tableBILLDETAILS.STAFFCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLFORLNAMENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLFORLNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLFORLNAMENull()
            Me(Me.tableBILLDETAILS.BILLFORLNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLFORFNAMENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLFORFNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLFORFNAMENull()
            Me(Me.tableBILLDETAILS.BILLFORFNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLFORMINull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLFORMIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLFORMINull()
            Me(Me.tableBILLDETAILS.BILLFORMIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLFORTITLENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLFORTITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLFORTITLENull()
            Me(Me.tableBILLDETAILS.BILLFORTITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLTOLNAMENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLTOLNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLTOLNAMENull()
            Me(Me.tableBILLDETAILS.BILLTOLNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLTOFNAMENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLTOFNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLTOFNAMENull()
            Me(Me.tableBILLDETAILS.BILLTOFNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLTOMINull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLTOMIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLTOMINull()
            Me(Me.tableBILLDETAILS.BILLTOMIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLTOTITLENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLTOTITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLTOTITLENull()
            Me(Me.tableBILLDETAILS.BILLTOTITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsINVOICENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.INVOICEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetINVOICENull()
            Me(Me.tableBILLDETAILS.INVOICEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLAMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLAMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLAMOUNTNull()
            Me(Me.tableBILLDETAILS.BILLAMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsDISCOUNTNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.DISCOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetDISCOUNTNull()
            Me(Me.tableBILLDETAILS.DISCOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsSUBTOTALNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.SUBTOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetSUBTOTALNull()
            Me(Me.tableBILLDETAILS.SUBTOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsGSTNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetGSTNull()
            Me(Me.tableBILLDETAILS.GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsTOTALNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetTOTALNull()
            Me(Me.tableBILLDETAILS.TOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPAIDNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.PAIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPAIDNull()
            Me(Me.tableBILLDETAILS.PAIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsDOCTITLENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.DOCTITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetDOCTITLENull()
            Me(Me.tableBILLDETAILS.DOCTITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsDOCLASTNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.DOCLASTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetDOCLASTNull()
            Me(Me.tableBILLDETAILS.DOCLASTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsDOCFIRSTNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.DOCFIRSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetDOCFIRSTNull()
            Me(Me.tableBILLDETAILS.DOCFIRSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsDOCMINull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.DOCMIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetDOCMINull()
            Me(Me.tableBILLDETAILS.DOCMIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILL_ABN_OFNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILL_ABN_OFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILL_ABN_OFNull()
            Me(Me.tableBILLDETAILS.BILL_ABN_OFColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsAMTDUENull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.AMTDUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetAMTDUENull()
            Me(Me.tableBILLDETAILS.AMTDUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLIDNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLIDNull()
            Me(Me.tableBILLDETAILS.BILLIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLTOIDNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLTOIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLTOIDNull()
            Me(Me.tableBILLDETAILS.BILLTOIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILLINDFAMAGENCYNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILLINDFAMAGENCYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILLINDFAMAGENCYNull()
            Me(Me.tableBILLDETAILS.BILLINDFAMAGENCYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsBILL_PRINTEDNull() As Boolean
            Return Me.IsNull(Me.tableBILLDETAILS.BILL_PRINTEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetBILL_PRINTEDNull()
            Me(Me.tableBILLDETAILS.BILL_PRINTEDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class SERVICE_BILL_ITEMRow
        Inherits Global.System.Data.DataRow
        
        Private tableSERVICE_BILL_ITEM As SERVICE_BILL_ITEMDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSERVICE_BILL_ITEM = CType(Me.Table,SERVICE_BILL_ITEMDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ID' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.SERVICE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ID' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.SERVICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_LINE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_LINE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_LINE_ID' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_LINE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_QTY() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_QTYColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_QTY' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_PRICE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PRICEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_PRICE' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PRICEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
