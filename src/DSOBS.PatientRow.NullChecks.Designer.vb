Option Strict Off
Option Explicit On

Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PatientRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_COMMUNITY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_COMMUNITY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_COMMUNITY_CODE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_COMMUNITY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_PROV_CHILDID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_PROV_CHILDIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PROV_CHILDID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_PROV_CHILDIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ATSI_IND() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_ATSI_INDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ATSI_IND' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_ATSI_INDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_HEPB_BIRTHDOSE_DT() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_DTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_HEPB_BIRTHDOSE_DT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_DTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_HEPB_BIRTHDOSE_IND() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_INDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_HEPB_BIRTHDOSE_IND' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_HEPB_BIRTHDOSE_INDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MEDICARE_UPDATE_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_UPDATE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_UPDATE_DATE' in table 'Patient' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MEDICARE_UPDATE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MEDICARESTATUS_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARESTATUS_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARESTATUS_DESC' in table 'Patient' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MEDICARESTATUS_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MEDICARE_IS_SUCC() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_IS_SUCCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_IS_SUCC' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MEDICARE_IS_SUCCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_BILLTO_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_BILLTO_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_BILLTO_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_BILLTO_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_NO_KNOWN_FAM_HISTORY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_NO_KNOWN_FAM_HISTORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NO_KNOWN_FAM_HISTORY' in table 'Patient' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_NO_KNOWN_FAM_HISTORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IDNull()
            Me(Me.tablePatient.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_IDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.FAMILY_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_IDNull()
            Me(Me.tablePatient.FAMILY_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MEDICARENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MEDICAREColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MEDICARENull()
            Me(Me.tablePatient.PATIENT_MEDICAREColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_TITLENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_TITLENull()
            Me(Me.tablePatient.PATIENT_TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_FNAMENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_FNAMENull()
            Me(Me.tablePatient.PATIENT_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_LNAMENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_LNAMENull()
            Me(Me.tablePatient.PATIENT_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MINull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MINull()
            Me(Me.tablePatient.PATIENT_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_PREF_NAMENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_PREF_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_PREF_NAMENull()
            Me(Me.tablePatient.PATIENT_PREF_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_DOBNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_DOBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_DOBNull()
            Me(Me.tablePatient.PATIENT_DOBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SEXNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_SEXColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SEXNull()
            Me(Me.tablePatient.PATIENT_SEXColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_R_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_R_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_R_ADDRESS1Null()
            Me(Me.tablePatient.PATIENT_R_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_R_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_R_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_R_ADDRESS2Null()
            Me(Me.tablePatient.PATIENT_R_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_R_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_R_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_R_SUBURBNull()
            Me(Me.tablePatient.PATIENT_R_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_R_PCODENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_R_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_R_PCODENull()
            Me(Me.tablePatient.PATIENT_R_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_R_STATENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_R_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_R_STATENull()
            Me(Me.tablePatient.PATIENT_R_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_R_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_R_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_R_COUNTRYNull()
            Me(Me.tablePatient.PATIENT_R_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_P_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_P_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_P_ADDRESS1Null()
            Me(Me.tablePatient.PATIENT_P_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_P_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_P_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_P_ADDRESS2Null()
            Me(Me.tablePatient.PATIENT_P_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_P_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_P_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_P_SUBURBNull()
            Me(Me.tablePatient.PATIENT_P_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_P_PCODENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_P_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_P_PCODENull()
            Me(Me.tablePatient.PATIENT_P_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_P_STATENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_P_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_P_STATENull()
            Me(Me.tablePatient.PATIENT_P_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_P_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_P_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_P_COUNTRYNull()
            Me(Me.tablePatient.PATIENT_P_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_H_PHONENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_H_PHONEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_H_PHONENull()
            Me(Me.tablePatient.PATIENT_H_PHONEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_W_PHONENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_W_PHONEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_W_PHONENull()
            Me(Me.tablePatient.PATIENT_W_PHONEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MOBILENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MOBILEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MOBILENull()
            Me(Me.tablePatient.PATIENT_MOBILEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_EMAILNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_EMAILColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_EMAILNull()
            Me(Me.tablePatient.PATIENT_EMAILColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_EMERGENCY_CONTACTNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_EMERGENCY_CONTACTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_EMERGENCY_CONTACTNull()
            Me(Me.tablePatient.PATIENT_EMERGENCY_CONTACTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_BLOOD_GROUPNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_BLOOD_GROUPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_BLOOD_GROUPNull()
            Me(Me.tablePatient.PATIENT_BLOOD_GROUPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MARITAL_STATUSNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MARITAL_STATUSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_MARITAL_STATUSNull()
            Me(Me.tablePatient.PATIENT_MARITAL_STATUSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_OCCUPATIONNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_OCCUPATIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_OCCUPATIONNull()
            Me(Me.tablePatient.PATIENT_OCCUPATIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_REG_DATENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_REG_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_REG_DATENull()
            Me(Me.tablePatient.PATIENT_REG_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_FIRST_VISITNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_FIRST_VISITColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_FIRST_VISITNull()
            Me(Me.tablePatient.PATIENT_FIRST_VISITColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_CR_LIMITNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_CR_LIMITColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_CR_LIMITNull()
            Me(Me.tablePatient.PATIENT_CR_LIMITColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_COMMENTNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_COMMENTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_COMMENTNull()
            Me(Me.tablePatient.PATIENT_COMMENTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_PREF_DOCTORNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_PREF_DOCTORColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_PREF_DOCTORNull()
            Me(Me.tablePatient.PATIENT_PREF_DOCTORColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_FAMILY_HEADNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_FAMILY_HEADColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_FAMILY_HEADNull()
            Me(Me.tablePatient.PATIENT_FAMILY_HEADColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_RELIGIONNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_RELIGIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_RELIGIONNull()
            Me(Me.tablePatient.PATIENT_RELIGIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ETHNICITYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_ETHNICITYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ETHNICITYNull()
            Me(Me.tablePatient.PATIENT_ETHNICITYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKINGNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_SMOKINGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKINGNull()
            Me(Me.tablePatient.PATIENT_SMOKINGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_DRINKINGNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_DRINKINGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_DRINKINGNull()
            Me(Me.tablePatient.PATIENT_DRINKINGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_PENSION_STATUSNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_PENSION_STATUSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_PENSION_STATUSNull()
            Me(Me.tablePatient.PATIENT_PENSION_STATUSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_BILLING_STATUSNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_BILLING_STATUSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_BILLING_STATUSNull()
            Me(Me.tablePatient.PATIENT_BILLING_STATUSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_DECEASEDNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_DECEASEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_DECEASEDNull()
            Me(Me.tablePatient.PATIENT_DECEASEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_CREDIT_HISTORYNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_CREDIT_HISTORYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_CREDIT_HISTORYNull()
            Me(Me.tablePatient.PATIENT_CREDIT_HISTORYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_FILE_NUMBERNull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_FILE_NUMBERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_FILE_NUMBERNull()
            Me(Me.tablePatient.PATIENT_FILE_NUMBERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ADDRESS_SAMENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_ADDRESS_SAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ADDRESS_SAMENull()
            Me(Me.tablePatient.PATIENT_ADDRESS_SAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ACTIVENull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_ACTIVEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ACTIVENull()
            Me(Me.tablePatient.PATIENT_ACTIVEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_MEDICARE_VALIDTONull() As Boolean
            Return Me.IsNull(Me.tablePatient.PATIENT_MEDICARE_VALIDTOColumn)
        End Function
        
    End Class
    
End Class
