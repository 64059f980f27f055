Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class staffRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_CURRENT_AWAY_FROM() As Date
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_CURRENT_AWAY_FROMColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_CURRENT_AWAY_FROM' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_CURRENT_AWAY_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_CURRENT_AWAY_TO() As Date
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_CURRENT_AWAY_TOColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_CURRENT_AWAY_TO' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_CURRENT_AWAY_TOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_QUALIFICATION() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_QUALIFICATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_QUALIFICATION' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_QUALIFICATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_DONT_SHOW_RESULTS() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_DONT_SHOW_RESULTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_DONT_SHOW_RESULTS' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_DONT_SHOW_RESULTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_IS_SIGNED_MANDATORY() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_IS_SIGNED_MANDATORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_IS_SIGNED_MANDATORY' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_IS_SIGNED_MANDATORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_IKEY() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_IKEYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_IKEY' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_IKEYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PROVIDER_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PROVIDER_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PROVIDER_TYPE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PROVIDER_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_IS_AGREEMENT_SIGNED() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_IS_AGREEMENT_SIGNEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_IS_AGREEMENT_SIGNED' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_IS_AGREEMENT_SIGNEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_LOCUM_PROVNO() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_LOCUM_PROVNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_LOCUM_PROVNO' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_LOCUM_PROVNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PAYEE_PROV_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PAYEE_PROV_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PAYEE_PROV_ID' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PAYEE_PROV_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PAYEE_PROVNO() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PAYEE_PROVNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PAYEE_PROVNO' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PAYEE_PROVNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_IS_LMO() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_IS_LMOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_IS_LMO' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_IS_LMOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PREF_MODULE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PREF_MODULEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PREF_MODULE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PREF_MODULEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PREF_TRANS_MODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PREF_TRANS_MODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PREF_TRANS_MODE' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PREF_TRANS_MODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PREF_SERVICE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PREF_SERVICE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PREF_SERVICE_ID' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PREF_SERVICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PREF_SERVICE_ITEM() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PREF_SERVICE_ITEMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PREF_SERVICE_ITEM' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PREF_SERVICE_ITEMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PREF_VACCINE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PREF_VACCINE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PREF_VACCINE_ID' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PREF_VACCINE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_PREF_VACCINE_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablestaff.STAFF_PREF_VACCINE_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_PREF_VACCINE_NAME' in table 'staff' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablestaff.STAFF_PREF_VACCINE_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IDNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IDNull()
            Me(Me.tablestaff.STAFF_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CODENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CODENull()
            Me(Me.tablestaff.STAFF_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PROVIDER_NONull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PROVIDER_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PROVIDER_NONull()
            Me(Me.tablestaff.STAFF_PROVIDER_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PRESCRIBER_NONull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PRESCRIBER_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PRESCRIBER_NONull()
            Me(Me.tablestaff.STAFF_PRESCRIBER_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_TITLENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_TITLENull()
            Me(Me.tablestaff.STAFF_TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_FNAMENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_FNAMENull()
            Me(Me.tablestaff.STAFF_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_LNAMENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_LNAMENull()
            Me(Me.tablestaff.STAFF_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_MINull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_MINull()
            Me(Me.tablestaff.STAFF_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PREF_NAMENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PREF_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PREF_NAMENull()
            Me(Me.tablestaff.STAFF_PREF_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_DOBNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_DOBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_DOBNull()
            Me(Me.tablestaff.STAFF_DOBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_SEXNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_SEXColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_SEXNull()
            Me(Me.tablestaff.STAFF_SEXColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_SPECIALITYNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_SPECIALITYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_SPECIALITYNull()
            Me(Me.tablestaff.STAFF_SPECIALITYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_R_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_R_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_R_ADDRESS1Null()
            Me(Me.tablestaff.STAFF_R_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_R_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_R_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_R_ADDRESS2Null()
            Me(Me.tablestaff.STAFF_R_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_R_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_R_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_R_SUBURBNull()
            Me(Me.tablestaff.STAFF_R_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_R_PCODENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_R_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_R_PCODENull()
            Me(Me.tablestaff.STAFF_R_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_R_STATENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_R_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_R_STATENull()
            Me(Me.tablestaff.STAFF_R_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_R_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_R_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_R_COUNTRYNull()
            Me(Me.tablestaff.STAFF_R_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_P_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_P_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_P_ADDRESS1Null()
            Me(Me.tablestaff.STAFF_P_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_P_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_P_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_P_ADDRESS2Null()
            Me(Me.tablestaff.STAFF_P_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_P_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_P_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_P_SUBURBNull()
            Me(Me.tablestaff.STAFF_P_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_P_PCODENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_P_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_P_PCODENull()
            Me(Me.tablestaff.STAFF_P_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_P_STATENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_P_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_P_STATENull()
            Me(Me.tablestaff.STAFF_P_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_P_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_P_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_P_COUNTRYNull()
            Me(Me.tablestaff.STAFF_P_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_H_PHONENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_H_PHONEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_H_PHONENull()
            Me(Me.tablestaff.STAFF_H_PHONEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_W_PHONENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_W_PHONEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_W_PHONENull()
            Me(Me.tablestaff.STAFF_W_PHONEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_MOBILENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_MOBILEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_MOBILENull()
            Me(Me.tablestaff.STAFF_MOBILEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PAGERNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PAGERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PAGERNull()
            Me(Me.tablestaff.STAFF_PAGERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_EMAILNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_EMAILColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_EMAILNull()
            Me(Me.tablestaff.STAFF_EMAILColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_EMERGENCY_CONTACTNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_EMERGENCY_CONTACTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_EMERGENCY_CONTACTNull()
            Me(Me.tablestaff.STAFF_EMERGENCY_CONTACTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_JOIN_DATENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_JOIN_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_JOIN_DATENull()
            Me(Me.tablestaff.STAFF_JOIN_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_ABNNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_ABNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_ABNNull()
            Me(Me.tablestaff.STAFF_ABNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_BILLING_PREFNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_BILLING_PREFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_BILLING_PREFNull()
            Me(Me.tablestaff.STAFF_BILLING_PREFColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_DELETEDNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_DELETEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_DELETEDNull()
            Me(Me.tablestaff.STAFF_DELETEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_ADDRESS_SAMENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_ADDRESS_SAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_ADDRESS_SAMENull()
            Me(Me.tablestaff.STAFF_ADDRESS_SAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_TFNNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_TFNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_TFNNull()
            Me(Me.tablestaff.STAFF_TFNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IS_LOCUMNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_IS_LOCUMColumn)
        End Function
        
    End Class
    
End Class
