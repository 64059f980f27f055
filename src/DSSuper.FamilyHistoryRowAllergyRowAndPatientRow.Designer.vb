Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class FamilyHistoryRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IDNull()
            Me(Me.tableFamilyHistory.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_YEARNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_YEARColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_YEARNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_YEARColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_DATE_RECORDEDNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_RECORDEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_DATE_RECORDEDNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_RECORDEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_DATE_OF_PROBLEMNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_OF_PROBLEMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_DATE_OF_PROBLEMNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_OF_PROBLEMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_PERIODNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_PERIODColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_PERIODNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_PERIODColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_AGENull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_AGEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_AGENull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_AGEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_SIDENull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_SIDEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_SIDENull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_SIDEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_PROBLEMSNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_PROBLEMSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_PROBLEMSNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_PROBLEMSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_HEREDITARYNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_HEREDITARYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_HEREDITARYNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_HEREDITARYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_CONFIDENTIALNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_CONFIDENTIALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_CONFIDENTIALNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_CONFIDENTIALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_IS_SURGICALNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_IS_SURGICALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_IS_SURGICALNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_IS_SURGICALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_IS_ACTIVENull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_IS_ACTIVEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_IS_ACTIVENull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_IS_ACTIVEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_NOTESNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_NOTESColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_NOTESNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_NOTESColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_FAMILY_DETAILSNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_FAMILY_DETAILSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_FAMILY_DETAILSNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_FAMILY_DETAILSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_MEDICALNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_MEDICALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_MEDICALNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_MEDICALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_PATERNALNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_PATERNALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_PATERNALNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_PATERNALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_MATERNALNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_MATERNALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_MATERNALNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_MATERNALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_SIBLINGNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_SIBLINGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_SIBLINGNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_SIBLINGColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AllergyRow
        Inherits Global.System.Data.DataRow
        
        Private tableAllergy As AllergyDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAllergy = CType(Me.Table,AllergyDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_ID' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ID' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_NAME' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_TYPE' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_REACTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_REACTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_REACTION' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_REACTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_NOTES() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_NOTESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_NOTES' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_NOTESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_WARNINGS() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_WARNINGSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_WARNINGS' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_WARNINGSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_IS_ACTIVE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_IS_ACTIVEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_IS_ACTIVE' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_IS_ACTIVEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_REFERENCE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_REFERENCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_REFERENCE' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_REFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ALLERGY_OLD() As String
            Get
                Try 
                    Return CType(Me(Me.tableAllergy.ALLERGY_OLDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALLERGY_OLD' in table 'Allergy' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAllergy.ALLERGY_OLDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_IDNull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_IDNull()
            Me(Me.tableAllergy.ALLERGY_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableAllergy.PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IDNull()
            Me(Me.tableAllergy.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_NAMENull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_NAMENull()
            Me(Me.tableAllergy.ALLERGY_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_TYPENull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_TYPENull()
            Me(Me.tableAllergy.ALLERGY_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_REACTIONNull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_REACTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_REACTIONNull()
            Me(Me.tableAllergy.ALLERGY_REACTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_NOTESNull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_NOTESColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_NOTESNull()
            Me(Me.tableAllergy.ALLERGY_NOTESColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_WARNINGSNull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_WARNINGSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_WARNINGSNull()
            Me(Me.tableAllergy.ALLERGY_WARNINGSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_IS_ACTIVENull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_IS_ACTIVEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_IS_ACTIVENull()
            Me(Me.tableAllergy.ALLERGY_IS_ACTIVEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_REFERENCENull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_REFERENCEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_REFERENCENull()
            Me(Me.tableAllergy.ALLERGY_REFERENCEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsALLERGY_OLDNull() As Boolean
            Return Me.IsNull(Me.tableAllergy.ALLERGY_OLDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetALLERGY_OLDNull()
            Me(Me.tableAllergy.ALLERGY_OLDColumn) = Global.System.Convert.DBNull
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
        
    End Class
    
End Class
