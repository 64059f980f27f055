Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class OBS_USRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OUS_COMMENTS() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_US.OUS_COMMENTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OUS_COMMENTS' in table 'OBS_US' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_US.OUS_COMMENTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOUS_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_US.OUS_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOUS_IDNull()
            Me(Me.tableOBS_US.OUS_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_US.POBS_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_IDNull()
            Me(Me.tableOBS_US.POBS_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOUS_DATENull() As Boolean
            Return Me.IsNull(Me.tableOBS_US.OUS_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOUS_DATENull()
            Me(Me.tableOBS_US.OUS_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOUS_WEEKSNull() As Boolean
            Return Me.IsNull(Me.tableOBS_US.OUS_WEEKSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOUS_WEEKSNull()
            Me(Me.tableOBS_US.OUS_WEEKSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOUS_COMMENTSNull() As Boolean
            Return Me.IsNull(Me.tableOBS_US.OUS_COMMENTSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOUS_COMMENTSNull()
            Me(Me.tableOBS_US.OUS_COMMENTSColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class OBS_PathRow
        Inherits Global.System.Data.DataRow
        
        Private tableOBS_Path As OBS_PathDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOBS_Path = CType(Me.Table,OBS_PathDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_ID' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.POBS_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_ID' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.POBS_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_HB() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_HBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_HB' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_HBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_GLUCOSE() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_GLUCOSEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_GLUCOSE' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_GLUCOSEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_AB() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_ABColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_AB' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_ABColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_GBS() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_GBSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_GBS' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_GBSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_DATE' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_GDM() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_GDMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_GDM' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_GDMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OP_CTG() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Path.OP_CTGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_CTG' in table 'OBS_Path' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Path.OP_CTGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_IDNull()
            Me(Me.tableOBS_Path.OP_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.POBS_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_IDNull()
            Me(Me.tableOBS_Path.POBS_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_HBNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_HBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_HBNull()
            Me(Me.tableOBS_Path.OP_HBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_GLUCOSENull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_GLUCOSEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_GLUCOSENull()
            Me(Me.tableOBS_Path.OP_GLUCOSEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_ABNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_ABColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_ABNull()
            Me(Me.tableOBS_Path.OP_ABColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_GBSNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_GBSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_GBSNull()
            Me(Me.tableOBS_Path.OP_GBSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_DATENull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_DATENull()
            Me(Me.tableOBS_Path.OP_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_GDMNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_GDMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_GDMNull()
            Me(Me.tableOBS_Path.OP_GDMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOP_CTGNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Path.OP_CTGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOP_CTGNull()
            Me(Me.tableOBS_Path.OP_CTGColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class OBS_RecRow
        Inherits Global.System.Data.DataRow
        
        Private tableOBS_Rec As OBS_RecDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOBS_Rec = CType(Me.Table,OBS_RecDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_ID' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property POBS_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.POBS_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POBS_ID' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.POBS_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_RECDATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_RECDATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_RECDATE' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_RECDATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_WEIGHT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_WEIGHTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_WEIGHT' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_WEIGHTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_BPSYS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_BPSYSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_BPSYS' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_BPSYSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_BPDIA() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_BPDIAColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_BPDIA' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_BPDIAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_OEDEMA() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_OEDEMAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_OEDEMA' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_OEDEMAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_SIZE() As Short
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_SIZEColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_SIZE' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_SIZEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_FH() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_FHColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_FH' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_FHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_FHH() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_FHHColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_FHH' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_FHHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_PRESENTATION() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_PRESENTATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_PRESENTATION' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_PRESENTATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_URINE1() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_URINE1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_URINE1' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_URINE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_CLIN() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_CLINColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_CLIN' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_CLINColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_COMMENT() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_COMMENTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_COMMENT' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_COMMENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_FETAL_MOVE() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_FETAL_MOVEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_FETAL_MOVE' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_FETAL_MOVEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_HEAD_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_HEAD_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_HEAD_DESC' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_HEAD_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_PEL_EXAM() As String
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_PEL_EXAMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_PEL_EXAM' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_PEL_EXAMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OBSREC_SIZE_DAYS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOBS_Rec.OBSREC_SIZE_DAYSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSREC_SIZE_DAYS' in table 'OBS_Rec' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOBS_Rec.OBSREC_SIZE_DAYSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOBSREC_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.OBSREC_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOBSREC_IDNull()
            Me(Me.tableOBS_Rec.OBSREC_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPOBS_IDNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.POBS_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPOBS_IDNull()
            Me(Me.tableOBS_Rec.POBS_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOBSREC_RECDATENull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.OBSREC_RECDATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOBSREC_RECDATENull()
            Me(Me.tableOBS_Rec.OBSREC_RECDATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOBSREC_WEIGHTNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.OBSREC_WEIGHTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOBSREC_WEIGHTNull()
            Me(Me.tableOBS_Rec.OBSREC_WEIGHTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOBSREC_BPSYSNull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.OBSREC_BPSYSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOBSREC_BPSYSNull()
            Me(Me.tableOBS_Rec.OBSREC_BPSYSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOBSREC_BPDIANull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.OBSREC_BPDIAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOBSREC_BPDIANull()
            Me(Me.tableOBS_Rec.OBSREC_BPDIAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOBSREC_OEDEMANull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.OBSREC_OEDEMAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOBSREC_OEDEMANull()
            Me(Me.tableOBS_Rec.OBSREC_OEDEMAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOBSREC_SIZENull() As Boolean
            Return Me.IsNull(Me.tableOBS_Rec.OBSREC_SIZEColumn)
        End Function
        
    End Class
    
End Class
