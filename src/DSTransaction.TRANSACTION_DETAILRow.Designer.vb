Option Strict Off
Option Explicit On

Partial Public Class DSTransaction
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TRANSACTION_DETAILRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_PAID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_PAIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_PAID' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_PAIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FOR_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_FOR_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FOR_LNAME' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_FOR_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FOR_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_FOR_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FOR_FNAME' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_FOR_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_PATIENT_ID' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_PATIENT_IDColumn) = value
            End Set
		End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Property BILL_DOCTOR_ID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_DOCTOR_IDColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DOCTOR_ID' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableTRANSACTION_DETAIL.BILL_DOCTOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_IND_FAMILY_AGENCY() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_IND_FAMILY_AGENCYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_IND_FAMILY_AGENCY' in table 'TRANSACTION_DETAIL' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_IND_FAMILY_AGENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.STAFF_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_CODE' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.STAFF_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DRAWN_BY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_DRAWN_BY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DRAWN_BY_CODE' in table 'TRANSACTION_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_DRAWN_BY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SUBTOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SUBTOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SUBTOTAL' in table 'TRANSACTION_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SUBTOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_GST' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_TOTAL' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_PAID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_PAID' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_PAID_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAID_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_PAID_AMOUNT' in table 'TRANSACTION_DETAIL' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAID_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SERVICE_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SERVICE_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SERVICE_CODE' in table 'TRANSACTION_DETAIL' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SERVICE_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_GST_APPL() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GST_APPLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_GST_APPL' in table 'TRANSACTION_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GST_APPLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_RUN_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.HCLMD_PAY_RUN_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_RUN_NUM' in table 'TRANSACTION_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.HCLMD_PAY_RUN_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ITYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.ITYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITYPE' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.ITYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property INVDT() As Date
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.INVDTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVDT' in table 'TRANSACTION_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.INVDTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PMS_CLAIM_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRANSACTION_DETAIL.HCLMD_PMS_CLAIM_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PMS_CLAIM_ID' in table 'TRANSACTION_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRANSACTION_DETAIL.HCLMD_PMS_CLAIM_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_TBL_REFNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.HCLMD_TBL_REFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_TBL_REFNull()
            Me(Me.tableTRANSACTION_DETAIL.HCLMD_TBL_REFColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIDNull()
            Me(Me.tableTRANSACTION_DETAIL.IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsINVOICE_NONull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.INVOICE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetINVOICE_NONull()
            Me(Me.tableTRANSACTION_DETAIL.INVOICE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DATENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DATENull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRCVD_DATENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.RCVD_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRCVD_DATENull()
            Me(Me.tableTRANSACTION_DETAIL.RCVD_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_STATUSNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_STATUSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_STATUSNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_STATUSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TO_AGENCY_CODENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_TO_AGENCY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TO_AGENCY_CODENull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_TO_AGENCY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_PAIDNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_PAIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_PAIDNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_PAIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FOR_LNAMENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_FOR_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FOR_LNAMENull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_FOR_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FOR_FNAMENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_FOR_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FOR_FNAMENull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_FOR_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_PATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_PATIENT_IDNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_PATIENT_IDColumn) = Global.System.Convert.DBNull
		End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Function IsBILL_DOCTOR_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_DOCTOR_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Sub SetBILL_DOCTOR_IDNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_DOCTOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_IND_FAMILY_AGENCYNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_IND_FAMILY_AGENCYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_IND_FAMILY_AGENCYNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_IND_FAMILY_AGENCYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CODENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.STAFF_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CODENull()
            Me(Me.tableTRANSACTION_DETAIL.STAFF_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DRAWN_BY_CODENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_DRAWN_BY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DRAWN_BY_CODENull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_DRAWN_BY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SUBTOTALNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SUBTOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SUBTOTALNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SUBTOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_GSTNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_GSTNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_ITEM_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_TOTALNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_PAIDNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_PAIDNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_PAID_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAID_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_PAID_AMOUNTNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_PAID_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SERVICE_CODENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SERVICE_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SERVICE_CODENull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_SERVICE_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_GST_APPLNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GST_APPLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_GST_APPLNull()
            Me(Me.tableTRANSACTION_DETAIL.BILL_ITEM_GST_APPLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_RUN_NUMNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.HCLMD_PAY_RUN_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_RUN_NUMNull()
            Me(Me.tableTRANSACTION_DETAIL.HCLMD_PAY_RUN_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsITYPENull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.ITYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetITYPENull()
            Me(Me.tableTRANSACTION_DETAIL.ITYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsINVDTNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.INVDTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetINVDTNull()
            Me(Me.tableTRANSACTION_DETAIL.INVDTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PMS_CLAIM_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRANSACTION_DETAIL.HCLMD_PMS_CLAIM_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PMS_CLAIM_IDNull()
            Me(Me.tableTRANSACTION_DETAIL.HCLMD_PMS_CLAIM_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class SummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableSummary As SummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSummary = CType(Me.Table,SummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Code() As String
            Get
                Return CType(Me(Me.tableSummary.CodeColumn),String)
            End Get
            Set
                Me(Me.tableSummary.CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Provider() As String
            Get
                Return CType(Me(Me.tableSummary.ProviderColumn),String)
            End Get
            Set
                Me(Me.tableSummary.ProviderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Pvt() As Decimal
            Get
                If Me.IsPvtNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tableSummary.PvtColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.PvtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BB() As Decimal
            Get
                If Me.IsBBNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tableSummary.BBColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.BBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DVA() As Decimal
            Get
                If Me.IsDVANull Then
                    Return 0
                Else
                    Return CType(Me(Me.tableSummary.DVAColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableSummary.DVAColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
