Option Strict Off
Option Explicit On

Imports System

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BP_ListRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property INVOICE_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.INVOICE_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICE_NO' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.INVOICE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DATE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RCVD_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.RCVD_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RCVD_DATE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.RCVD_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_STATUS' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_TO_AGENCY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_TO_AGENCY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_TO_AGENCY_CODE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_TO_AGENCY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_PAID() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_PAIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_PAID' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_PAIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FOR_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_FOR_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FOR_LNAME' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_FOR_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FOR_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_FOR_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FOR_FNAME' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_FOR_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_PATIENT_ID' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DOCTOR_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_DOCTOR_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DOCTOR_ID' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_DOCTOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_IND_FAMILY_AGENCY() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_IND_FAMILY_AGENCYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_IND_FAMILY_AGENCY' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_IND_FAMILY_AGENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.STAFF_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_CODE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.STAFF_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DRAWN_BY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_DRAWN_BY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DRAWN_BY_CODE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_DRAWN_BY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SUBTOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_ITEM_SUBTOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SUBTOTAL' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_ITEM_SUBTOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_ITEM_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_GST' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_ITEM_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_ITEM_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_TOTAL' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_ITEM_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_PAID() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_ITEM_PAIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_PAID' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_ITEM_PAIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_PAID_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_ITEM_PAID_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_PAID_AMOUNT' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_ITEM_PAID_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SERVICE_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_ITEM_SERVICE_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SERVICE_CODE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_ITEM_SERVICE_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_GST_APPL() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_ITEM_GST_APPLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_GST_APPL' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_ITEM_GST_APPLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PAY_RUN_NUM() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.HCLMD_PAY_RUN_NUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PAY_RUN_NUM' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.HCLMD_PAY_RUN_NUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ITYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.ITYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITYPE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.ITYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property INVDT() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.INVDTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVDT' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.INVDTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PMS_CLAIM_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.HCLMD_PMS_CLAIM_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PMS_CLAIM_ID' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.HCLMD_PMS_CLAIM_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_REJECTIONID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.HCLMD_REJECTIONIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_REJECTIONID' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.HCLMD_REJECTIONIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FEETYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.BILL_FEETYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FEETYPE' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.BILL_FEETYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_TBL_REFNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.HCLMD_TBL_REFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_TBL_REFNull()
            Me(Me.tableBP_List.HCLMD_TBL_REFColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIDNull()
            Me(Me.tableBP_List.IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsINVOICE_NONull() As Boolean
            Return Me.IsNull(Me.tableBP_List.INVOICE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetINVOICE_NONull()
            Me(Me.tableBP_List.INVOICE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DATENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DATENull()
            Me(Me.tableBP_List.BILL_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRCVD_DATENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.RCVD_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRCVD_DATENull()
            Me(Me.tableBP_List.RCVD_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_STATUSNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_STATUSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_STATUSNull()
            Me(Me.tableBP_List.BILL_STATUSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TO_AGENCY_CODENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_TO_AGENCY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TO_AGENCY_CODENull()
            Me(Me.tableBP_List.BILL_TO_AGENCY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_PAIDNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_PAIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_PAIDNull()
            Me(Me.tableBP_List.BILL_PAIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FOR_LNAMENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_FOR_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FOR_LNAMENull()
            Me(Me.tableBP_List.BILL_FOR_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FOR_FNAMENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_FOR_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FOR_FNAMENull()
            Me(Me.tableBP_List.BILL_FOR_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_PATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_PATIENT_IDNull()
            Me(Me.tableBP_List.BILL_PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DOCTOR_IDNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_DOCTOR_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DOCTOR_IDNull()
            Me(Me.tableBP_List.BILL_DOCTOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_IND_FAMILY_AGENCYNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_IND_FAMILY_AGENCYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_IND_FAMILY_AGENCYNull()
            Me(Me.tableBP_List.BILL_IND_FAMILY_AGENCYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CODENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.STAFF_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CODENull()
            Me(Me.tableBP_List.STAFF_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DRAWN_BY_CODENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_DRAWN_BY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DRAWN_BY_CODENull()
            Me(Me.tableBP_List.BILL_DRAWN_BY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SUBTOTALNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_ITEM_SUBTOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SUBTOTALNull()
            Me(Me.tableBP_List.BILL_ITEM_SUBTOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_GSTNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_ITEM_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_GSTNull()
            Me(Me.tableBP_List.BILL_ITEM_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_ITEM_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_TOTALNull()
            Me(Me.tableBP_List.BILL_ITEM_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_PAIDNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_ITEM_PAIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_PAIDNull()
            Me(Me.tableBP_List.BILL_ITEM_PAIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_PAID_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_ITEM_PAID_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_PAID_AMOUNTNull()
            Me(Me.tableBP_List.BILL_ITEM_PAID_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SERVICE_CODENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_ITEM_SERVICE_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SERVICE_CODENull()
            Me(Me.tableBP_List.BILL_ITEM_SERVICE_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_GST_APPLNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.BILL_ITEM_GST_APPLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_GST_APPLNull()
            Me(Me.tableBP_List.BILL_ITEM_GST_APPLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PAY_RUN_NUMNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.HCLMD_PAY_RUN_NUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PAY_RUN_NUMNull()
            Me(Me.tableBP_List.HCLMD_PAY_RUN_NUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsITYPENull() As Boolean
            Return Me.IsNull(Me.tableBP_List.ITYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetITYPENull()
            Me(Me.tableBP_List.ITYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsINVDTNull() As Boolean
            Return Me.IsNull(Me.tableBP_List.INVDTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetINVDTNull()
            Me(Me.tableBP_List.INVDTColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
