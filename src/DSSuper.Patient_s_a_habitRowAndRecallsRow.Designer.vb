Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Patient_s_a_habitRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_ABSTINENCE_UNIT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCE_UNITColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_ABSTINENCE_UNIT' in table 'Patie"& _ 
                            "nt_s_a_habit' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCE_UNITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING_COMMENTS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_COMMENTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING_COMMENTS' in table 'Patient_s_a_hab"& _ 
                            "it' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_COMMENTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ALCOHOL_ASSESSMENT_DT() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_ASSESSMENT_DTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ALCOHOL_ASSESSMENT_DT' in table 'Patient_s_a"& _ 
                            "_habit' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_ASSESSMENT_DTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ALCOHOL_CONSUMPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONSUMPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ALCOHOL_CONSUMPTION' in table 'Patient_s_a_h"& _ 
                            "abit' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONSUMPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ALCOHOL_SIXPLUS_CONS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_SIXPLUS_CONSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ALCOHOL_SIXPLUS_CONS' in table 'Patient_s_a_h"& _ 
                            "abit' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_SIXPLUS_CONSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ALCOHOL_NO_STD_DRINKS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_NO_STD_DRINKSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ALCOHOL_NO_STD_DRINKS' in table 'Patient_s_a_h"& _ 
                            "abit' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_NO_STD_DRINKSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ALCOHOL_CONCERNED() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONCERNEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ALCOHOL_CONCERNED' in table 'Patient_s_a_habi"& _ 
                            "t' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONCERNEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ALCOHOL_COMMENTS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_COMMENTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ALCOHOL_COMMENTS' in table 'Patient_s_a_habit"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_COMMENTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SUBSTANCE_ABUSE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient_s_a_habit.PATIENT_SUBSTANCE_ABUSEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SUBSTANCE_ABUSE' in table 'Patient_s_a_habit"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient_s_a_habit.PATIENT_SUBSTANCE_ABUSEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_S_A_HABIT_IDNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_S_A_HABIT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_S_A_HABIT_IDNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_S_A_HABIT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IDNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_HABITNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_HABITColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_HABITNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_HABITColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_FREQUENCYNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_FREQUENCYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_FREQUENCYNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_FREQUENCYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_NO_IN_DAYNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_NO_IN_DAYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_NO_IN_DAYNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_NO_IN_DAYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_YR_COMMENCEDNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_YR_COMMENCEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_YR_COMMENCEDNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_YR_COMMENCEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_QUIT_DATENull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_QUIT_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_QUIT_DATENull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_QUIT_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_ASSESSMENT_STGNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ASSESSMENT_STGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_ASSESSMENT_STGNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ASSESSMENT_STGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_LASTQUIT_ATMPTNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_LASTQUIT_ATMPTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_LASTQUIT_ATMPTNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_LASTQUIT_ATMPTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_ABSTINENCENull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_ABSTINENCENull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_ABSTINENCE_UNITNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCE_UNITColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_ABSTINENCE_UNITNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_ABSTINENCE_UNITColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SMOKING_COMMENTSNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SMOKING_COMMENTSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SMOKING_COMMENTSNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SMOKING_COMMENTSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ALCOHOL_ASSESSMENT_DTNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_ASSESSMENT_DTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ALCOHOL_ASSESSMENT_DTNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_ASSESSMENT_DTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ALCOHOL_CONSUMPTIONNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONSUMPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ALCOHOL_CONSUMPTIONNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONSUMPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ALCOHOL_SIXPLUS_CONSNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_SIXPLUS_CONSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ALCOHOL_SIXPLUS_CONSNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_SIXPLUS_CONSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ALCOHOL_NO_STD_DRINKSNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_NO_STD_DRINKSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ALCOHOL_NO_STD_DRINKSNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_NO_STD_DRINKSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ALCOHOL_CONCERNEDNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONCERNEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ALCOHOL_CONCERNEDNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_CONCERNEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_ALCOHOL_COMMENTSNull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_COMMENTSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_ALCOHOL_COMMENTSNull()
            Me(Me.tablePatient_s_a_habit.PATIENT_ALCOHOL_COMMENTSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_SUBSTANCE_ABUSENull() As Boolean
            Return Me.IsNull(Me.tablePatient_s_a_habit.PATIENT_SUBSTANCE_ABUSEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_SUBSTANCE_ABUSENull()
            Me(Me.tablePatient_s_a_habit.PATIENT_SUBSTANCE_ABUSEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class RecallsRow
        Inherits Global.System.Data.DataRow
        
        Private tableRecalls As RecallsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRecalls = CType(Me.Table,RecallsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TITLE' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENTLAST() As String
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.PATIENTLASTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENTLAST' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.PATIENTLASTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENTFIRST() As String
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.PATIENTFIRSTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENTFIRST' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.PATIENTFIRSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MI() As String
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MI' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECALL_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.RECALL_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECALL_NAME' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.RECALL_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECALLDATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.RECALLDATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECALLDATE' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.RECALLDATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECALLDUE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.RECALLDUEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECALLDUE' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.RECALLDUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECALLREASON() As String
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.RECALLREASONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECALLREASON' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.RECALLREASONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECALL_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.RECALL_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECALL_ID' in table 'Recalls' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.RECALL_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RECALL_VISIT_COMPLETE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRecalls.RECALL_VISIT_COMPLETEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RECALL_VISIT_COMPLETE' in table 'Recalls' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRecalls.RECALL_VISIT_COMPLETEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTITLENull() As Boolean
            Return Me.IsNull(Me.tableRecalls.TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTITLENull()
            Me(Me.tableRecalls.TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENTLASTNull() As Boolean
            Return Me.IsNull(Me.tableRecalls.PATIENTLASTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENTLASTNull()
            Me(Me.tableRecalls.PATIENTLASTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENTFIRSTNull() As Boolean
            Return Me.IsNull(Me.tableRecalls.PATIENTFIRSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENTFIRSTNull()
            Me(Me.tableRecalls.PATIENTFIRSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMINull() As Boolean
            Return Me.IsNull(Me.tableRecalls.MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMINull()
            Me(Me.tableRecalls.MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECALL_NAMENull() As Boolean
            Return Me.IsNull(Me.tableRecalls.RECALL_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECALL_NAMENull()
            Me(Me.tableRecalls.RECALL_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECALLDATENull() As Boolean
            Return Me.IsNull(Me.tableRecalls.RECALLDATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECALLDATENull()
            Me(Me.tableRecalls.RECALLDATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECALLDUENull() As Boolean
            Return Me.IsNull(Me.tableRecalls.RECALLDUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECALLDUENull()
            Me(Me.tableRecalls.RECALLDUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECALLREASONNull() As Boolean
            Return Me.IsNull(Me.tableRecalls.RECALLREASONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECALLREASONNull()
            Me(Me.tableRecalls.RECALLREASONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECALL_IDNull() As Boolean
            Return Me.IsNull(Me.tableRecalls.RECALL_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECALL_IDNull()
            Me(Me.tableRecalls.RECALL_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRECALL_VISIT_COMPLETENull() As Boolean
            Return Me.IsNull(Me.tableRecalls.RECALL_VISIT_COMPLETEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRECALL_VISIT_COMPLETENull()
            Me(Me.tableRecalls.RECALL_VISIT_COMPLETEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    
End Class
