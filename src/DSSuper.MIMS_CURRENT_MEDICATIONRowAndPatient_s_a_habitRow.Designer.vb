Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class MIMS_CURRENT_MEDICATIONRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_APPROVAL_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_APPROVAL_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_APPROVAL_NO' in table 'MIMS_CURRENT_MEDICATION"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_APPROVAL_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_AUTHORITY_IND() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_INDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_AUTHORITY_IND' in table 'MIMS_CURRENT_MEDICATIO"& _ 
                            "N' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_INDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_IS_DELETED() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_DELETEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_IS_DELETED' in table 'MIMS_CURRENT_MEDICATION'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_DELETEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_PBS_CAT() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_CATColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_PBS_CAT' in table 'MIMS_CURRENT_MEDICATION' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_CATColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_IS_GENERIC() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_GENERICColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_IS_GENERIC' in table 'MIMS_CURRENT_MEDICATION' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_GENERICColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_REF() As String
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REFColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_REF' in table 'MIMS_CURRENT_MEDICATION' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MIMS_CUR_MED_OWN_RX_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_OWN_RX_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MIMS_CUR_MED_OWN_RX_ID' in table 'MIMS_CURRENT_MEDICATION' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_OWN_RX_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_IDNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_IDNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_PATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_PATIENT_IDNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_PRODUCT_CODENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PRODUCT_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_PRODUCT_CODENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PRODUCT_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_FORMULATION_CODENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_FORMULATION_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_FORMULATION_CODENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_FORMULATION_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_PS_CODENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PS_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_PS_CODENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_PS_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_DATE_FROMNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_DATE_FROMNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_DATE_TONull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_TOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_DATE_TONull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DATE_TOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_PRODUCT_NAMENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PRODUCT_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_PRODUCT_NAMENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PRODUCT_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_BRAND_NAMENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_BRAND_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_BRAND_NAMENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_BRAND_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_FORMULATION_TYPENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FORMULATION_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_FORMULATION_TYPENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FORMULATION_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_STRENGTHNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_STRENGTHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_STRENGTHNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_STRENGTHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_QTYNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_QTYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_QTYNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_QTYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_DOSAGENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DOSAGEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_DOSAGENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_DOSAGEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_FREQUENCYNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FREQUENCYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_FREQUENCYNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_FREQUENCYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_INSTRUCTIONSNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_INSTRUCTIONSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_INSTRUCTIONSNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_INSTRUCTIONSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_REPEATSNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REPEATSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_REPEATSNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REPEATSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_PBS_TYPENull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_PBS_TYPENull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_REG_24Null() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REG_24Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_REG_24Null()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REG_24Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_AUTHORITY_NONull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_AUTHORITY_NONull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_APPROVAL_NONull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_APPROVAL_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_APPROVAL_NONull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_APPROVAL_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_AUTHORITY_INDNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_INDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_AUTHORITY_INDNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_AUTHORITY_INDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_IS_DELETEDNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_DELETEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_IS_DELETEDNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_DELETEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_PBS_CATNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_CATColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_PBS_CATNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_PBS_CATColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_IS_GENERICNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_GENERICColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_IS_GENERICNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_IS_GENERICColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_REFNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_REFNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_REFColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMIMS_CUR_MED_OWN_RX_IDNull() As Boolean
            Return Me.IsNull(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_OWN_RX_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMIMS_CUR_MED_OWN_RX_IDNull()
            Me(Me.tableMIMS_CURRENT_MEDICATION.MIMS_CUR_MED_OWN_RX_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class Patient_s_a_habitRow
        Inherits Global.System.Data.DataRow
        
        Private tablePatient_s_a_habit As Patient_s_a_habitDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePatient_s_a_habit = CType(Me.Table,Patient_s_a_habitDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_S_A_HABIT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_S_A_HABIT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_S_A_HABIT_ID' in table 'Patient_s_a_habit' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_S_A_HABIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ID' in table 'Patient_s_a_habit' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_HABIT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_HABITColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_HABIT' in table 'Patient_s_a_habit' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_HABITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_FREQUENCY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_FREQUENCYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_FREQUENCY' in table 'Patient_s_a_habit' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_FREQUENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_NO_IN_DAY() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_NO_IN_DAYColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_NO_IN_DAY' in table 'Patient_s_a_habit' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_NO_IN_DAYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_YR_COMMENCED() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_YR_COMMENCEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_YR_COMMENCED' in table 'Patient_s_a_habit' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_YR_COMMENCEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_QUIT_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_QUIT_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_QUIT_DATE' in table 'Patient_s_a_habit' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_QUIT_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_ASSESSMENT_STG() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ASSESSMENT_STGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_ASSESSMENT_STG' in table 'Patient_s_a_habit' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ASSESSMENT_STGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_LASTQUIT_ATMPT() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_LASTQUIT_ATMPTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_LASTQUIT_ATMPT' in table 'Patient_s_a_habit' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_LASTQUIT_ATMPTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_ABSTINENCE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_ABSTINENCE' in table 'Patient_s_a_habit' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
