Option Strict Off
Option Explicit On

Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PAT_OBSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_DELPRESENTATIONNull()
            Me(Me.tablePAT_OBS.POBS_DELPRESENTATIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_INDUCTIONNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_INDUCTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_INDUCTIONNull()
            Me(Me.tablePAT_OBS.POBS_INDUCTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_NOTESNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_NOTESColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_NOTESNull()
            Me(Me.tablePAT_OBS.POBS_NOTESColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_DATE1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_DATE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_DATE1Null()
            Me(Me.tablePAT_OBS.POBS_DATE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_HB1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_HB1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_HB1Null()
            Me(Me.tablePAT_OBS.POBS_HB1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_AB1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_AB1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_AB1Null()
            Me(Me.tablePAT_OBS.POBS_AB1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_URINE1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_URINE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_URINE1Null()
            Me(Me.tablePAT_OBS.POBS_URINE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_RUBELLA1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_RUBELLA1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_RUBELLA1Null()
            Me(Me.tablePAT_OBS.POBS_RUBELLA1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_SYPHILIS1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_SYPHILIS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_SYPHILIS1Null()
            Me(Me.tablePAT_OBS.POBS_SYPHILIS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_HEPB1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_HEPB1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_HEPB1Null()
            Me(Me.tablePAT_OBS.POBS_HEPB1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_HEPC1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_HEPC1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_HEPC1Null()
            Me(Me.tablePAT_OBS.POBS_HEPC1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_HIV1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_HIV1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_HIV1Null()
            Me(Me.tablePAT_OBS.POBS_HIV1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_CMV1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_CMV1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_CMV1Null()
            Me(Me.tablePAT_OBS.POBS_CMV1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_PAPSMEAR1Null() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_PAPSMEAR1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_PAPSMEAR1Null()
            Me(Me.tablePAT_OBS.POBS_PAPSMEAR1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_ISCOMPLETENull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_ISCOMPLETEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_ISCOMPLETENull()
            Me(Me.tablePAT_OBS.POBS_ISCOMPLETEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_OUTCOME_TYPENull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_OUTCOME_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_OUTCOME_TYPENull()
            Me(Me.tablePAT_OBS.POBS_OUTCOME_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_OUTCOMENull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_OUTCOMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_OUTCOMENull()
            Me(Me.tablePAT_OBS.POBS_OUTCOMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_FINISH_DATENull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_FINISH_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_FINISH_DATENull()
            Me(Me.tablePAT_OBS.POBS_FINISH_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_SCAN_WEEKSNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_SCAN_WEEKSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_SCAN_WEEKSNull()
            Me(Me.tablePAT_OBS.POBS_SCAN_WEEKSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_CARDIONull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_CARDIOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_CARDIONull()
            Me(Me.tablePAT_OBS.POBS_CARDIOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_CHESTNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_CHESTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_CHESTNull()
            Me(Me.tablePAT_OBS.POBS_CHESTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_BREASTSNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_BREASTSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_BREASTSNull()
            Me(Me.tablePAT_OBS.POBS_BREASTSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_ABDOMENNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_ABDOMENColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_ABDOMENNull()
            Me(Me.tablePAT_OBS.POBS_ABDOMENColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_PVNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_PVColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_PVNull()
            Me(Me.tablePAT_OBS.POBS_PVColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_LABOURNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_LABOURColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_LABOURNull()
            Me(Me.tablePAT_OBS.POBS_LABOURColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_PERINIUMNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_PERINIUMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_PERINIUMNull()
            Me(Me.tablePAT_OBS.POBS_PERINIUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_PLACENTANull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_PLACENTAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_PLACENTANull()
            Me(Me.tablePAT_OBS.POBS_PLACENTAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_COMPLICATIONNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_COMPLICATIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_COMPLICATIONNull()
            Me(Me.tablePAT_OBS.POBS_COMPLICATIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_HOSPITALNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_HOSPITALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_HOSPITALNull()
            Me(Me.tablePAT_OBS.POBS_HOSPITALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_MSUNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_MSUColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_MSUNull()
            Me(Me.tablePAT_OBS.POBS_MSUColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_SCAN_DAYSNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_SCAN_DAYSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_SCAN_DAYSNull()
            Me(Me.tablePAT_OBS.POBS_SCAN_DAYSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_IS_HIGH_RISKNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_IS_HIGH_RISKColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_IS_HIGH_RISKNull()
            Me(Me.tablePAT_OBS.POBS_IS_HIGH_RISKColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_RISK_REASONNull() As Boolean
            Return Me.IsNull(Me.tablePAT_OBS.POBS_RISK_REASONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_RISK_REASONNull()
            Me(Me.tablePAT_OBS.POBS_RISK_REASONColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class OBS_BabyRow
        Inherits Global.System.Data.DataRow
        
        Private tableOBS_Baby As OBS_BabyDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOBS_Baby = CType(Me.Table,OBS_BabyDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_ID' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.POBS_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_ID' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.POBS_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_BABY_LASTNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_BABY_LASTNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_BABY_LASTNAME' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_BABY_LASTNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_BABY_FIRSTNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_BABY_FIRSTNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_BABY_FIRSTNAME' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_BABY_FIRSTNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_BABY_MIDDLENAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_BABY_MIDDLENAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_BABY_MIDDLENAME' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_BABY_MIDDLENAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_BABY_SEX() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_BABY_SEXColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_BABY_SEX' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_BABY_SEXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_BABY_WEIGHT() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_BABY_WEIGHTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_BABY_WEIGHT' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_BABY_WEIGHTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_BABY_APGAR1() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_BABY_APGAR1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_BABY_APGAR1' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_BABY_APGAR1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OB_BABY_APGAR5() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Baby.OB_BABY_APGAR5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OB_BABY_APGAR5' in table 'OBS_Baby' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Baby.OB_BABY_APGAR5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_IDNull()
            Me(Me.tableOBS_Baby.OB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.POBS_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_IDNull()
            Me(Me.tableOBS_Baby.POBS_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_BABY_LASTNAMENull() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_BABY_LASTNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_BABY_LASTNAMENull()
            Me(Me.tableOBS_Baby.OB_BABY_LASTNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_BABY_FIRSTNAMENull() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_BABY_FIRSTNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_BABY_FIRSTNAMENull()
            Me(Me.tableOBS_Baby.OB_BABY_FIRSTNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_BABY_MIDDLENAMENull() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_BABY_MIDDLENAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_BABY_MIDDLENAMENull()
            Me(Me.tableOBS_Baby.OB_BABY_MIDDLENAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_BABY_SEXNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_BABY_SEXColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_BABY_SEXNull()
            Me(Me.tableOBS_Baby.OB_BABY_SEXColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_BABY_WEIGHTNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_BABY_WEIGHTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_BABY_WEIGHTNull()
            Me(Me.tableOBS_Baby.OB_BABY_WEIGHTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_BABY_APGAR1Null() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_BABY_APGAR1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_BABY_APGAR1Null()
            Me(Me.tableOBS_Baby.OB_BABY_APGAR1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOB_BABY_APGAR5Null() As Boolean
            Return Me.IsNull(Me.tableOBS_Baby.OB_BABY_APGAR5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOB_BABY_APGAR5Null()
            Me(Me.tableOBS_Baby.OB_BABY_APGAR5Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PracticeRow
        Inherits Global.System.Data.DataRow
        
        Private tablePractice As PracticeDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePractice = CType(Me.Table,PracticeDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ID' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_IDColumn) = value
            End Set
        End Property
        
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
        
    End Class
    
End Class
