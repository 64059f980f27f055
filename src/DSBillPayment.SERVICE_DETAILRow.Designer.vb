Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SERVICE_DETAILRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_GST_RATE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_GST_RATEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_GST_RATE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_GST_RATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_COST_DEFAULT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_COST_DEFAULTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_COST_DEFAULT' in table 'SERVICE_DETAIL' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_COST_DEFAULTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_DELETED() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_DELETEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_DELETED' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_DELETEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_MBS_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_MBS_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_MBS_DESC' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_MBS_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_START_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_START_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_START_DATE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_START_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_END_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_END_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_END_DATE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_END_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_CATEGORY() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_CATEGORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_CATEGORY' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_CATEGORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_GROUP() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_GROUPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_GROUP' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_GROUPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_SUB_GROUP() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_SUB_GROUPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_SUB_GROUP' in table 'SERVICE_DETAIL' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_SUB_GROUPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ITEM_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ITEM_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ITEM_TYPE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ITEM_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_FEE_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_FEE_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_FEE_TYPE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_FEE_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_PROVIDER_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_PROVIDER_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_PROVIDER_TYPE' in table 'SERVICE_DETAIL' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_PROVIDER_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_DERIVEDFEES_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_DERIVEDFEES_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_DERIVEDFEES_DESC' in table 'SERVICE_DETAIL' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_DERIVEDFEES_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ANAES_DETAILS() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ANAES_DETAILSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ANAES_DETAILS' in table 'SERVICE_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ANAES_DETAILSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_REQUEST_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_REQUEST_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_REQUEST_TYPE' in table 'SERVICE_DETAIL' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_REQUEST_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ISNEW_ITEM() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ISNEW_ITEMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ISNEW_ITEM' in table 'SERVICE_DETAIL' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ISNEW_ITEMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ISITEM_CHANGED() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ISITEM_CHANGEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ISITEM_CHANGED' in table 'SERVICE_DETAIL' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ISITEM_CHANGEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ISFEE_CHANGED() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ISFEE_CHANGEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ISFEE_CHANGED' in table 'SERVICE_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ISFEE_CHANGEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ISANAES_CHANGED() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ISANAES_CHANGEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ISANAES_CHANGED' in table 'SERVICE_DETAIL' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ISANAES_CHANGEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ISDESC_CHANGED() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ISDESC_CHANGEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ISDESC_CHANGED' in table 'SERVICE_DETAIL' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ISDESC_CHANGEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_SUB_ITEM() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_SUB_ITEMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_SUB_ITEM' in table 'SERVICE_DETAIL' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_SUB_ITEMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_SERV_SUBTYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_SERV_SUBTYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_SERV_SUBTYPE' in table 'SERVICE_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_SERV_SUBTYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ISGST() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_ISGSTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ISGST' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_ISGSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_REPORT_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_REPORT_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_REPORT_FEE' in table 'SERVICE_DETAIL' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_REPORT_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_REBATE_100() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_100Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_REBATE_100' in table 'SERVICE_DETAIL' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_100Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_BENEFIT_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_BENEFIT_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_BENEFIT_TYPE' in table 'SERVICE_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_BENEFIT_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_IDNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_CODENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_CODENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_NAMENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_NAMENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_DESCRIPTIONNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_DESCRIPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_DESCRIPTIONNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_DESCRIPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_TYPENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_SCHEDULE_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_SCHEDULE_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_SCHEDULE_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_SCHEDULE_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_REBATE_85Null() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_REBATE_85Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_REBATE_85Null()
            Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_85Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_REBATE_75Null() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_REBATE_75Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_REBATE_75Null()
            Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_75Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_VETERAN_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_VETERAN_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_VETERAN_LMO_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_LMO_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_VETERAN_LMO_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_LMO_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_AMA_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_AMA_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_AMA_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_AMA_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_DISCOUNT_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_DISCOUNT_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_DISCOUNT_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_DISCOUNT_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_HCC_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_HCC_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_HCC_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_HCC_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_PENSION_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_PENSION_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_PENSION_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_PENSION_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_STANDARD_FEENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_STANDARD_FEEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_STANDARD_FEENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_STANDARD_FEEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_GST_RATENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_GST_RATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_GST_RATENull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_GST_RATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_COST_DEFAULTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_COST_DEFAULTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_COST_DEFAULTNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_COST_DEFAULTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_DELETEDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_DELETEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_DELETEDNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_DELETEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_MBS_DESCNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_MBS_DESCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_MBS_DESCNull()
            Me(Me.tableSERVICE_DETAIL.SERVICE_MBS_DESCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_START_DATENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_DETAIL.SERVICE_START_DATEColumn)
        End Function
        
    End Class
    
End Class
