Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class RD_REQUEST_ISSUEDRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_ISSUED_SIDE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_ISSUED_SIDEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_ISSUED_SIDE' in table 'RD_REQUEST_ISSUED' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_ISSUED_SIDEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_IDNull()
            Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_MASTER_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_MASTER_IDNull()
            Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_MASTER_NAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_MASTER_NAMENull()
            Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_ISSUED_SIDENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_ISSUED_SIDEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_ISSUED_SIDENull()
            Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_ISSUED_SIDEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class RD_REQUEST_COPIEDRow
        Inherits Global.System.Data.DataRow
        
        Private tableRD_REQUEST_COPIED As RD_REQUEST_COPIEDDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRD_REQUEST_COPIED = CType(Me.Table,RD_REQUEST_COPIEDDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_COPIED_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_COPIED.RD_REQUEST_COPIED_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_COPIED_ID' in table 'RD_REQUEST_COPIED' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_COPIED.RD_REQUEST_COPIED_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_COPIED.RD_REQUEST_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_ID' in table 'RD_REQUEST_COPIED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_COPIED.RD_REQUEST_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_COPIED.AB_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_ID' in table 'RD_REQUEST_COPIED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_COPIED.AB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_RC_DISPLAY_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_COPIED.RD_RC_DISPLAY_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_RC_DISPLAY_NAME' in table 'RD_REQUEST_COPIED' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_COPIED.RD_RC_DISPLAY_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_COPIED_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_COPIED.RD_REQUEST_COPIED_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_COPIED_IDNull()
            Me(Me.tableRD_REQUEST_COPIED.RD_REQUEST_COPIED_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_COPIED.RD_REQUEST_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_IDNull()
            Me(Me.tableRD_REQUEST_COPIED.RD_REQUEST_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_COPIED.AB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_IDNull()
            Me(Me.tableRD_REQUEST_COPIED.AB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_RC_DISPLAY_NAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST_COPIED.RD_RC_DISPLAY_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_RC_DISPLAY_NAMENull()
            Me(Me.tableRD_REQUEST_COPIED.RD_RC_DISPLAY_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PatientRow
        Inherits Global.System.Data.DataRow
        
        Private tablePatient As PatientDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePatient = CType(Me.Table,PatientDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePatient.FAMILY_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.FAMILY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MEDICARE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICAREColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MEDICAREColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_TITLE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FNAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_LNAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MI' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_PREF_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_PREF_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PREF_NAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_PREF_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_DOB() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_DOBColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_DOB' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_DOBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SEX() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_SEXColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SEX' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_SEXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_ADDRESS1' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_ADDRESS2' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_SUBURB' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_PCODE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_STATE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_COUNTRY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_ADDRESS1' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_ADDRESS2' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_SUBURB' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_PCODE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_STATE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_COUNTRY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_H_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_H_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_H_PHONE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_H_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_W_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_W_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_W_PHONE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_W_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MOBILE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MOBILEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MOBILE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MOBILEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_EMAIL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_EMAILColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_EMAIL' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_EMAILColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_EMERGENCY_CONTACT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_EMERGENCY_CONTACTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_EMERGENCY_CONTACT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_EMERGENCY_CONTACTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_BLOOD_GROUP() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_BLOOD_GROUPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_BLOOD_GROUP' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_BLOOD_GROUPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MARITAL_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MARITAL_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MARITAL_STATUS' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MARITAL_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_OCCUPATION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_OCCUPATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_OCCUPATION' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_OCCUPATIONColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
