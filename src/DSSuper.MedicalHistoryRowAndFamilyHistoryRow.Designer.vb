Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class MedicalHistoryRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_IS_SURGICAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_SURGICALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_IS_SURGICAL' in table 'MedicalHistory' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_SURGICALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_IS_FAMILY() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_FAMILYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_IS_FAMILY' in table 'MedicalHistory' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_FAMILYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_IS_ACTIVE() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_ACTIVEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_IS_ACTIVE' in table 'MedicalHistory' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_ACTIVEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_NOTES() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_NOTESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_NOTES' in table 'MedicalHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_NOTESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_FAMILY_DETAILS() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_FAMILY_DETAILSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_FAMILY_DETAILS' in table 'MedicalHistory' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_FAMILY_DETAILSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_MEDICAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_MEDICALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_MEDICAL' in table 'MedicalHistory' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_MEDICALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_IDNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_IDNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IDNull()
            Me(Me.tableMedicalHistory.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_YEARNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_YEARColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_YEARNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_YEARColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_DATE_RECORDEDNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_RECORDEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_DATE_RECORDEDNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_RECORDEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_DATE_OF_PROBLEMNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_OF_PROBLEMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_DATE_OF_PROBLEMNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_OF_PROBLEMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_PERIODNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_PERIODColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_PERIODNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_PERIODColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_AGENull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_AGEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_AGENull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_AGEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_SIDENull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_SIDEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_SIDENull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_SIDEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_PROBLEMSNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_PROBLEMSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_PROBLEMSNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_PROBLEMSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_HEREDITARYNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_HEREDITARYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_HEREDITARYNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_HEREDITARYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_CONFIDENTIALNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_CONFIDENTIALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_CONFIDENTIALNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_CONFIDENTIALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_IS_SURGICALNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_SURGICALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_IS_SURGICALNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_SURGICALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_IS_FAMILYNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_FAMILYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_IS_FAMILYNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_FAMILYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_IS_ACTIVENull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_ACTIVEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_IS_ACTIVENull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IS_ACTIVEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_NOTESNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_NOTESColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_NOTESNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_NOTESColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_FAMILY_DETAILSNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_FAMILY_DETAILSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_FAMILY_DETAILSNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_FAMILY_DETAILSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMEDICAL_HISTORY_MEDICALNull() As Boolean
            Return Me.IsNull(Me.tableMedicalHistory.MEDICAL_HISTORY_MEDICALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMEDICAL_HISTORY_MEDICALNull()
            Me(Me.tableMedicalHistory.MEDICAL_HISTORY_MEDICALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class FamilyHistoryRow
        Inherits Global.System.Data.DataRow
        
        Private tableFamilyHistory As FamilyHistoryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableFamilyHistory = CType(Me.Table,FamilyHistoryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_ID' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ID' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_YEAR() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_YEARColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_YEAR' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_YEARColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_DATE_RECORDED() As Date
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_RECORDEDColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_DATE_RECORDED' in table 'FamilyHistory' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_RECORDEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_DATE_OF_PROBLEM() As Date
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_OF_PROBLEMColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_DATE_OF_PROBLEM' in table 'FamilyHistory' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_DATE_OF_PROBLEMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_PERIOD() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_PERIODColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_PERIOD' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_PERIODColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_AGE() As Short
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_AGEColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_AGE' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_AGEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_SIDE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_SIDEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_SIDE' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_SIDEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_PROBLEMS() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_PROBLEMSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_PROBLEMS' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_PROBLEMSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_HEREDITARY() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_HEREDITARYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_HEREDITARY' in table 'FamilyHistory' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_HEREDITARYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_CONFIDENTIAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_CONFIDENTIALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_CONFIDENTIAL' in table 'FamilyHistory' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_CONFIDENTIALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_IS_SURGICAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_IS_SURGICALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_IS_SURGICAL' in table 'FamilyHistory' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_IS_SURGICALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_IS_ACTIVE() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_IS_ACTIVEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_IS_ACTIVE' in table 'FamilyHistory' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_IS_ACTIVEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_NOTES() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_NOTESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_NOTES' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_NOTESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_FAMILY_DETAILS() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_FAMILY_DETAILSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_FAMILY_DETAILS' in table 'FamilyHistory' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_FAMILY_DETAILSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_MEDICAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_MEDICALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_MEDICAL' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_MEDICALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_PATERNAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_PATERNALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_PATERNAL' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_PATERNALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_MATERNAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_MATERNALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_MATERNAL' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_MATERNALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FAMILY_HISTORY_SIBLING() As String
            Get
                Try 
                    Return CType(Me(Me.tableFamilyHistory.FAMILY_HISTORY_SIBLINGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAMILY_HISTORY_SIBLING' in table 'FamilyHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFamilyHistory.FAMILY_HISTORY_SIBLINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFAMILY_HISTORY_IDNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.FAMILY_HISTORY_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFAMILY_HISTORY_IDNull()
            Me(Me.tableFamilyHistory.FAMILY_HISTORY_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableFamilyHistory.PATIENT_IDColumn)
        End Function
        
    End Class
    
End Class
