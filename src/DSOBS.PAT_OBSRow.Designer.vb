Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PAT_OBSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_DELPRESENTATION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_DELPRESENTATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_DELPRESENTATION' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_DELPRESENTATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_INDUCTION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_INDUCTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_INDUCTION' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_INDUCTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_NOTES() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_NOTESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_NOTES' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_NOTESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_DATE1() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_DATE1Column),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_DATE1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_DATE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_HB1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_HB1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_HB1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_HB1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_AB1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_AB1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_AB1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_AB1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_URINE1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_URINE1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_URINE1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_URINE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_RUBELLA1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_RUBELLA1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_RUBELLA1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_RUBELLA1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_SYPHILIS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_SYPHILIS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_SYPHILIS1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_SYPHILIS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_HEPB1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_HEPB1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_HEPB1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_HEPB1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_HEPC1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_HEPC1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_HEPC1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_HEPC1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_HIV1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_HIV1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_HIV1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_HIV1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_CMV1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_CMV1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_CMV1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_CMV1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_PAPSMEAR1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_PAPSMEAR1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_PAPSMEAR1' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_PAPSMEAR1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_ISCOMPLETE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_ISCOMPLETEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_ISCOMPLETE' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_ISCOMPLETEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_OUTCOME_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_OUTCOME_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_OUTCOME_TYPE' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_OUTCOME_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_OUTCOME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_OUTCOMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_OUTCOME' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_OUTCOMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_FINISH_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_FINISH_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_FINISH_DATE' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_FINISH_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_SCAN_WEEKS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_SCAN_WEEKSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_SCAN_WEEKS' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_SCAN_WEEKSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_CARDIO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_CARDIOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_CARDIO' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_CARDIOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_CHEST() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_CHESTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_CHEST' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_CHESTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_BREASTS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_BREASTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_BREASTS' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_BREASTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_ABDOMEN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_ABDOMENColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_ABDOMEN' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_ABDOMENColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_PV() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_PVColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_PV' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_PVColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_LABOUR() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_LABOURColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_LABOUR' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_LABOURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_PERINIUM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_PERINIUMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_PERINIUM' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_PERINIUMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_PLACENTA() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_PLACENTAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_PLACENTA' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_PLACENTAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_COMPLICATION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_COMPLICATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_COMPLICATION' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_COMPLICATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_HOSPITAL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_HOSPITALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_HOSPITAL' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_HOSPITALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_MSU() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_MSUColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_MSU' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_MSUColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_SCAN_DAYS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_SCAN_DAYSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_SCAN_DAYS' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_SCAN_DAYSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_IS_HIGH_RISK() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_IS_HIGH_RISKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_IS_HIGH_RISK' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_IS_HIGH_RISKColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_RISK_REASON() As String
            Get
                Try 
                    Return CType(Me(Me.tablePAT_OBS.POBS_RISK_REASONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_RISK_REASON' in table 'PAT_OBS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePAT_OBS.POBS_RISK_REASONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_IDNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_IDNull()
            Me(Me.tablePAT_OBS.POBS_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IDNull()
            Me(Me.tablePAT_OBS.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_PREGNANCY_NONull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_PREGNANCY_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_PREGNANCY_NONull()
            Me(Me.tablePAT_OBS.POBS_PREGNANCY_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_LNMPNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_LNMPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_LNMPNull()
            Me(Me.tablePAT_OBS.POBS_LNMPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_EDCNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_EDCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_EDCNull()
            Me(Me.tablePAT_OBS.POBS_EDCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_EDCSCANNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_EDCSCANColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_EDCSCANNull()
            Me(Me.tablePAT_OBS.POBS_EDCSCANColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_USESCANNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_USESCANColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_USESCANNull()
            Me(Me.tablePAT_OBS.POBS_USESCANColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_IS_CERTAINNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_IS_CERTAINColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_IS_CERTAINNull()
            Me(Me.tablePAT_OBS.POBS_IS_CERTAINColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_LMPCYCLENull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_LMPCYCLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_LMPCYCLENull()
            Me(Me.tablePAT_OBS.POBS_LMPCYCLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_LMP_IRREGULARNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_LMP_IRREGULARColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_LMP_IRREGULARNull()
            Me(Me.tablePAT_OBS.POBS_LMP_IRREGULARColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_TWINTRIPLETNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_TWINTRIPLETColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_TWINTRIPLETNull()
            Me(Me.tablePAT_OBS.POBS_TWINTRIPLETColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_GESTATIONNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_GESTATIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_GESTATIONNull()
            Me(Me.tablePAT_OBS.POBS_GESTATIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_FEEDINGNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_FEEDINGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_FEEDINGNull()
            Me(Me.tablePAT_OBS.POBS_FEEDINGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_EPISIOTOMYNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_EPISIOTOMYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_EPISIOTOMYNull()
            Me(Me.tablePAT_OBS.POBS_EPISIOTOMYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_DELPRESENTATIONNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_DELPRESENTATIONColumn)
        End Function
        
    End Class
    
End Class
