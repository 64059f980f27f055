Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AddressbookRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_SECOND_PCODENull()
            Me(Me.tableAddressbook.AB_SECOND_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_SECOND_STATENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_SECOND_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_SECOND_STATENull()
            Me(Me.tableAddressbook.AB_SECOND_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_SECOND_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_SECOND_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_SECOND_COUNTRYNull()
            Me(Me.tableAddressbook.AB_SECOND_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_NOTESNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_NOTESColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_NOTESNull()
            Me(Me.tableAddressbook.AB_NOTESColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_COMPANY_ABNNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_COMPANY_ABNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_COMPANY_ABNNull()
            Me(Me.tableAddressbook.AB_COMPANY_ABNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_WEBSITENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_WEBSITEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_WEBSITENull()
            Me(Me.tableAddressbook.AB_WEBSITEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class staffRow
        Inherits Global.System.Data.DataRow
        
        Private tablestaff As staffDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablestaff = CType(Me.Table,staffDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_ID' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_CODE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PROVIDER_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PROVIDER_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PROVIDER_NO' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PROVIDER_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PRESCRIBER_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PRESCRIBER_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PRESCRIBER_NO' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PRESCRIBER_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_TITLE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_FNAME' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_LNAME' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_MI' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PREF_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PREF_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PREF_NAME' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PREF_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_DOB() As Date
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_DOBColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_DOB' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_DOBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_SEX() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_SEXColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_SEX' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_SEXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_SPECIALITY() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_SPECIALITYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_SPECIALITY' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_SPECIALITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_R_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_R_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_R_ADDRESS1' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_R_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_R_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_R_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_R_ADDRESS2' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_R_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_R_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_R_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_R_SUBURB' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_R_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_R_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_R_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_R_PCODE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_R_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_R_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_R_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_R_STATE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_R_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_R_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_R_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_R_COUNTRY' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_R_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_P_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_P_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_P_ADDRESS1' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_P_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_P_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_P_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_P_ADDRESS2' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_P_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_P_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_P_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_P_SUBURB' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_P_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_P_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_P_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_P_PCODE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_P_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_P_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_P_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_P_STATE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_P_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_P_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_P_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_P_COUNTRY' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_P_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_H_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_H_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_H_PHONE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_H_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_W_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_W_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_W_PHONE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_W_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_MOBILE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_MOBILEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_MOBILE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_MOBILEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PAGER() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PAGERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PAGER' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PAGERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_EMAIL() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_EMAILColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_EMAIL' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_EMAILColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_EMERGENCY_CONTACT() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_EMERGENCY_CONTACTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_EMERGENCY_CONTACT' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_EMERGENCY_CONTACTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_JOIN_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_JOIN_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_JOIN_DATE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_JOIN_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_ABN() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_ABNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_ABN' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_ABNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_BILLING_PREF() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_BILLING_PREFColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_BILLING_PREF' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_BILLING_PREFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_DELETED() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_DELETEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_DELETED' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_DELETEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_ADDRESS_SAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_ADDRESS_SAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_ADDRESS_SAME' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_ADDRESS_SAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_TFN() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_TFNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_TFN' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_TFNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_IS_LOCUM() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_IS_LOCUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_IS_LOCUM' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_IS_LOCUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_IS_LOCUM_FOR_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_IS_LOCUM_FOR_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_IS_LOCUM_FOR_ID' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_IS_LOCUM_FOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_BILLING_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_BILLING_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_BILLING_CODE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_BILLING_CODEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
