Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PracticeRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ABN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_ABNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ABN' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_ABNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_NAME' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_MANAGER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_MANAGERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_MANAGER' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_MANAGERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ADDRESS1' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ADDRESS2' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_SUBURB' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_STATE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PCODE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_COUNTRY' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PHONE1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_PHONE1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PHONE1' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_PHONE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PHONE2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_PHONE2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PHONE2' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_PHONE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_FAX() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_FAXColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_FAX' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_FAXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_EMAIL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_EMAILColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_EMAIL' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_EMAILColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_WEB() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_WEBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_WEB' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_WEBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_DEFAULT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_DEFAULTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_DEFAULT' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_DEFAULTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_IS_DELETED() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_IS_DELETED' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_CREATE_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_CREATE_DATE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_IDNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_IDNull()
            Me(Me.tablePractice.PRACTICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ABNNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ABNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ABNNull()
            Me(Me.tablePractice.PRACTICE_ABNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_NAMENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_NAMENull()
            Me(Me.tablePractice.PRACTICE_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_MANAGERNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_MANAGERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_MANAGERNull()
            Me(Me.tablePractice.PRACTICE_MANAGERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ADDRESS1Null()
            Me(Me.tablePractice.PRACTICE_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ADDRESS2Null()
            Me(Me.tablePractice.PRACTICE_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_SUBURBNull()
            Me(Me.tablePractice.PRACTICE_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_STATENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_STATENull()
            Me(Me.tablePractice.PRACTICE_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PCODENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PCODENull()
            Me(Me.tablePractice.PRACTICE_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_COUNTRYNull()
            Me(Me.tablePractice.PRACTICE_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PHONE1Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PHONE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PHONE1Null()
            Me(Me.tablePractice.PRACTICE_PHONE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PHONE2Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PHONE2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PHONE2Null()
            Me(Me.tablePractice.PRACTICE_PHONE2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_FAXNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_FAXColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_FAXNull()
            Me(Me.tablePractice.PRACTICE_FAXColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_EMAILNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_EMAILColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_EMAILNull()
            Me(Me.tablePractice.PRACTICE_EMAILColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_WEBNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_WEBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_WEBNull()
            Me(Me.tablePractice.PRACTICE_WEBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_DEFAULTNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_DEFAULTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_DEFAULTNull()
            Me(Me.tablePractice.PRACTICE_DEFAULTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_IS_DELETEDNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_IS_DELETEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_IS_DELETEDNull()
            Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_CREATE_DATENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_CREATE_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_CREATE_DATENull()
            Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PR_OUTSTANDINGRow
        Inherits Global.System.Data.DataRow
        
        Private tablePR_OUTSTANDING As PR_OUTSTANDINGDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePR_OUTSTANDING = CType(Me.Table,PR_OUTSTANDINGDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILL_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_DATE' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILL_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_PAID_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_PAID_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_PAID_AMOUNT' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_PAID_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_DUE_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_DUE_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_DUE_AMOUNT' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_DUE_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILL_FOR_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_LNAME' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILL_FOR_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILL_FOR_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_FNAME' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILL_FOR_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_FOR_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILL_FOR_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_FOR_MI' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILL_FOR_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILL_TO_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_LNAME' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILL_TO_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILL_TO_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_FNAME' in table 'PR_OUTSTANDING' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILL_TO_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILL_TO_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_BILL_TO_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILL_TO_MI' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_BILL_TO_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_INVOICE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePR_OUTSTANDING.V_INVOICEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_INVOICE' in table 'PR_OUTSTANDING' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePR_OUTSTANDING.V_INVOICEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
