Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PR_PAT_OUTSTANDINGRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_MI' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_LNAME' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_FNAME' in table 'PR_PAT_OUTSTANDING' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_MI' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_INVOICE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.V_INVOICEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_INVOICE' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.V_INVOICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePR_PAT_OUTSTANDING.BILLIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLID' in table 'PR_PAT_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PAT_OUTSTANDING.BILLIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_DATENull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILL_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_DATENull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_PAID_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_PAID_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_PAID_AMOUNTNull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_PAID_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_DUE_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_DUE_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_DUE_AMOUNTNull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_DUE_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_FOR_LNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_FOR_LNAMENull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_FOR_FNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_FOR_FNAMENull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_FOR_MINull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_FOR_MINull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_FOR_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_TO_LNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_TO_LNAMENull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_TO_FNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_TO_FNAMENull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_TO_MINull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_TO_MINull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_BILL_TO_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_INVOICENull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.V_INVOICEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_INVOICENull()
            Me(Me.tablePR_PAT_OUTSTANDING.V_INVOICEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILLIDNull() As Boolean
            Return Me.IsNull(Me.tablePR_PAT_OUTSTANDING.BILLIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILLIDNull()
            Me(Me.tablePR_PAT_OUTSTANDING.BILLIDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PR_PATFAM_OUTSTANDINGRow
        Inherits Global.System.Data.DataRow
        
        Private tablePR_PATFAM_OUTSTANDING As PR_PATFAM_OUTSTANDINGDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePR_PATFAM_OUTSTANDING = CType(Me.Table,PR_PATFAM_OUTSTANDINGDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'PR_PATFAM_OUTSTANDING' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_DATE' in table 'PR_PATFAM_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'PR_PATFAM_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_PAID_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_PAID_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_PAID_AMOUNT' in table 'PR_PATFAM_OUTSTANDING' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_PAID_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_DUE_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_DUE_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_DUE_AMOUNT' in table 'PR_PATFAM_OUTSTANDING' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_DUE_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_LNAME' in table 'PR_PATFAM_OUTSTANDING' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_FNAME' in table 'PR_PATFAM_OUTSTANDING' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_MI' in table 'PR_PATFAM_OUTSTANDING' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_LNAME' in table 'PR_PATFAM_OUTSTANDING' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_FNAME' in table 'PR_PATFAM_OUTSTANDING' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_MI' in table 'PR_PATFAM_OUTSTANDING' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_INVOICE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.V_INVOICEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_INVOICE' in table 'PR_PATFAM_OUTSTANDING' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.V_INVOICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePR_PATFAM_OUTSTANDING.BILLIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLID' in table 'PR_PATFAM_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_PATFAM_OUTSTANDING.BILLIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_DATENull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_DATENull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_PAID_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_PAID_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_PAID_AMOUNTNull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_PAID_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_DUE_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_DUE_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_DUE_AMOUNTNull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_DUE_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_FOR_LNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_FOR_LNAMENull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_FOR_FNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_FOR_FNAMENull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_FOR_MINull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_FOR_MINull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_FOR_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_TO_LNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_TO_LNAMENull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_TO_FNAMENull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_TO_FNAMENull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILL_TO_MINull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILL_TO_MINull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_BILL_TO_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_INVOICENull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.V_INVOICEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_INVOICENull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.V_INVOICEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILLIDNull() As Boolean
            Return Me.IsNull(Me.tablePR_PATFAM_OUTSTANDING.BILLIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILLIDNull()
            Me(Me.tablePR_PATFAM_OUTSTANDING.BILLIDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PracticeRow
        Inherits Global.System.Data.DataRow
        
        Private tablePractice As PracticeDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePractice = CType(Me.Table,PracticeDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ID' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_IDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
