Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class RD_REQUESTRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_ID() As System.Int32
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_ID' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_CODE' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_NAME' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_ADDRESS1' in table 'RD_REQUEST' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_ADDRESS2' in table 'RD_REQUEST' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_SUBURB' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_STATE' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_PCODE' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_COUNTRY' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_RADIOLOGY_PHONE1() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PHONE1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_RADIOLOGY_PHONE1' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PHONE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_IS_URGENT() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_IS_URGENTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_IS_URGENT' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_IS_URGENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_DOCTOR_ID() As System.Int32
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_DOCTOR_ID' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_TEXT_REQUEST() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_TEXT_REQUESTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_TEXT_REQUEST' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_TEXT_REQUESTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_IDNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_DATENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_DATENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_TIMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_TIMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_TIMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_TIMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.PATIENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_IDNull()
            Me(Me.tableRD_REQUEST.PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_PATIENT_TITLENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_PATIENT_TITLENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_PATIENT_LNAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_PATIENT_LNAMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_PATIENT_FNAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_PATIENT_FNAMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_PATIENT_MNAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_PATIENT_MNAMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_PATIENT_MEDICARENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICAREColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_PATIENT_MEDICARENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICAREColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_PATIENT_MEDICARE_EXTNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICARE_EXTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_PATIENT_MEDICARE_EXTNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICARE_EXTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_NOTESNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_NOTESColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_NOTESNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_NOTESColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_DOCTOR_CODENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_DOCTOR_CODENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_DOCTOR_TITLENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_DOCTOR_TITLENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_DOCTOR_LNAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_DOCTOR_LNAMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_DOCTOR_FNAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_DOCTOR_FNAMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_DOCTOR_MNAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_MNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_DOCTOR_MNAMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_MNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_IDNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_CODENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_CODENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_NAMENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_NAMENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_ADDRESS1Null()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_ADDRESS2Null()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_SUBURBNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_STATENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_STATENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_PCODENull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_PCODENull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_COUNTRYNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_RADIOLOGY_PHONE1Null() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PHONE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_RADIOLOGY_PHONE1Null()
            Me(Me.tableRD_REQUEST.RD_REQUEST_RADIOLOGY_PHONE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_IS_URGENTNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_IS_URGENTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_IS_URGENTNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_IS_URGENTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_DOCTOR_IDNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_DOCTOR_IDNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRD_REQUEST_TEXT_REQUESTNull() As Boolean
            Return Me.IsNull(Me.tableRD_REQUEST.RD_REQUEST_TEXT_REQUESTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRD_REQUEST_TEXT_REQUESTNull()
            Me(Me.tableRD_REQUEST.RD_REQUEST_TEXT_REQUESTColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class RD_REQUEST_ISSUEDRow
        Inherits Global.System.Data.DataRow
        
        Private tableRD_REQUEST_ISSUED As RD_REQUEST_ISSUEDDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRD_REQUEST_ISSUED = CType(Me.Table,RD_REQUEST_ISSUEDDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_ID' in table 'RD_REQUEST_ISSUED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_MASTER_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_MASTER_ID' in table 'RD_REQUEST_ISSUED' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_MASTER_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_MASTER_NAME' in table 'RD_REQUEST_ISSUED' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST_ISSUED.RD_REQUEST_MASTER_NAMEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
