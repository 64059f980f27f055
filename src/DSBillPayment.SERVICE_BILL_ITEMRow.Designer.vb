Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Public Partial Class SERVICE_BILL_ITEMRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_DISCOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_DISCOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_DISCOUNT' in table 'SERVICE_BILL_ITEM' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_DISCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_GST' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SUBTOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SUBTOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SUBTOTAL' in table 'SERVICE_BILL_ITEM' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SUBTOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_TOTAL' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_PAID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_PAID' in table 'SERVICE_BILL_ITEM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_PAID_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAID_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_PAID_AMOUNT' in table 'SERVICE_BILL_ITEM' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAID_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_AGENCY_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_AGENCY_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_AGENCY_NAME' in table 'SERVICE_BILL_ITEM' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_AGENCY_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_COMMENTS() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_COMMENTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_COMMENTS' in table 'SERVICE_BILL_ITEM' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_COMMENTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SERVICE_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SERVICE_CODE' in table 'SERVICE_BILL_ITEM' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_GST_APPL() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GST_APPLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_GST_APPL' in table 'SERVICE_BILL_ITEM' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GST_APPLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SERVICE_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SERVICE_DESC' in table 'SERVICE_BILL_ITEM' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_IDNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.SERVICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_IDNull()
            Me(Me.tableSERVICE_BILL_ITEM.SERVICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_LINE_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_LINE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_LINE_IDNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_LINE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_QTYNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_QTYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_QTYNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_QTYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_PRICENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PRICEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_PRICENull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PRICEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_DISCOUNTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_DISCOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_DISCOUNTNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_DISCOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_GSTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_GSTNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SUBTOTALNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SUBTOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SUBTOTALNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SUBTOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_TOTALNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_PAIDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_PAIDNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_PAID_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAID_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_PAID_AMOUNTNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_PAID_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_AGENCY_NAMENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_AGENCY_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_AGENCY_NAMENull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_AGENCY_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_COMMENTSNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_COMMENTSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_COMMENTSNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_COMMENTSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SERVICE_CODENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SERVICE_CODENull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_GST_APPLNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GST_APPLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_GST_APPLNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_GST_APPLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SERVICE_DESCNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_DESCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SERVICE_DESCNull()
            Me(Me.tableSERVICE_BILL_ITEM.BILL_ITEM_SERVICE_DESCColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Partial Class SERVICE_DETAILRow
        Inherits Global.System.Data.DataRow
        
        Private tableSERVICE_DETAIL As SERVICE_DETAILDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSERVICE_DETAIL = CType(Me.Table,SERVICE_DETAILDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ID' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_CODE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_NAME' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_DESCRIPTION' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_TYPE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_SCHEDULE_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_SCHEDULE_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_SCHEDULE_FEE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_SCHEDULE_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_REBATE_85() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_85Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_REBATE_85' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_85Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_REBATE_75() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_75Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_REBATE_75' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_REBATE_75Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_VETERAN_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_VETERAN_FEE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_VETERAN_LMO_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_LMO_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_VETERAN_LMO_FEE' in table 'SERVICE_DETAIL' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_VETERAN_LMO_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_AMA_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_AMA_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_AMA_FEE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_AMA_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_DISCOUNT_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_DISCOUNT_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_DISCOUNT_FEE' in table 'SERVICE_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_DISCOUNT_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_HCC_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_HCC_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_HCC_FEE' in table 'SERVICE_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_HCC_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_PENSION_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_PENSION_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_PENSION_FEE' in table 'SERVICE_DETAIL' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_PENSION_FEEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_STANDARD_FEE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_DETAIL.SERVICE_STANDARD_FEEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_STANDARD_FEE' in table 'SERVICE_DETAIL' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_DETAIL.SERVICE_STANDARD_FEEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
