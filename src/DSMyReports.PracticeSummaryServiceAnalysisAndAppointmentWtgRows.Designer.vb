Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PracticeSummaryRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppFemale() As Integer
            Get
                If Me.IsAppFemaleNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppFemaleColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppFemaleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppATSI() As Integer
            Get
                If Me.IsAppATSINull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppATSIColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppATSIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Duration() As Decimal
            Get
                If Me.IsDurationNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.DurationColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.DurationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppRecall() As Integer
            Get
                If Me.IsAppRecallNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppRecallColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppRecallColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppNewRecall() As Integer
            Get
                If Me.IsAppNewRecallNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppNewRecallColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppNewRecallColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppChildren() As Integer
            Get
                If Me.IsAppChildrenNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppChildrenColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppChildrenColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PathologyTests() As Integer
            Get
                If Me.IsPathologyTestsNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.PathologyTestsColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.PathologyTestsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RadiologyTest() As Integer
            Get
                If Me.IsRadiologyTestNull Then
                    Return 0
                Else
                    Return CType(Me(Me.tablePracticeSummary.RadiologyTestColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.RadiologyTestColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCodeNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.CodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCodeNull()
            Me(Me.tablePracticeSummary.CodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIDNull()
            Me(Me.tablePracticeSummary.IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppSeenNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppSeenColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppSeenNull()
            Me(Me.tablePracticeSummary.AppSeenColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppCancelledNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppCancelledColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppCancelledNull()
            Me(Me.tablePracticeSummary.AppCancelledColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppDNANull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppDNAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppDNANull()
            Me(Me.tablePracticeSummary.AppDNAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppNextDayNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppNextDayColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppNextDayNull()
            Me(Me.tablePracticeSummary.AppNextDayColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppMaleNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppMaleColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppMaleNull()
            Me(Me.tablePracticeSummary.AppMaleColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppFemaleNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppFemaleColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppFemaleNull()
            Me(Me.tablePracticeSummary.AppFemaleColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppATSINull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppATSIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppATSINull()
            Me(Me.tablePracticeSummary.AppATSIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDurationNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.DurationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDurationNull()
            Me(Me.tablePracticeSummary.DurationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppRecallNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppRecallColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppRecallNull()
            Me(Me.tablePracticeSummary.AppRecallColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppNewRecallNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppNewRecallColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppNewRecallNull()
            Me(Me.tablePracticeSummary.AppNewRecallColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAppChildrenNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.AppChildrenColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAppChildrenNull()
            Me(Me.tablePracticeSummary.AppChildrenColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPathologyTestsNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.PathologyTestsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPathologyTestsNull()
            Me(Me.tablePracticeSummary.PathologyTestsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRadiologyTestNull() As Boolean
            Return Me.IsNull(Me.tablePracticeSummary.RadiologyTestColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRadiologyTestNull()
            Me(Me.tablePracticeSummary.RadiologyTestColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ServiceAnalysisRow
        Inherits Global.System.Data.DataRow
        
        Private tableServiceAnalysis As ServiceAnalysisDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableServiceAnalysis = CType(Me.Table,ServiceAnalysisDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableServiceAnalysis.STAFF_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_CODE' in table 'ServiceAnalysis' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableServiceAnalysis.STAFF_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_SERVICE_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableServiceAnalysis.BILL_ITEM_SERVICE_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_SERVICE_CODE' in table 'ServiceAnalysis' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableServiceAnalysis.BILL_ITEM_SERVICE_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SERVICE_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableServiceAnalysis.SERVICE_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_DESCRIPTION' in table 'ServiceAnalysis' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableServiceAnalysis.SERVICE_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableServiceAnalysis.BILL_ITEM_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_TOTAL' in table 'ServiceAnalysis' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableServiceAnalysis.BILL_ITEM_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_ITEM_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableServiceAnalysis.BILL_ITEM_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_ITEM_GST' in table 'ServiceAnalysis' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableServiceAnalysis.BILL_ITEM_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property countno() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableServiceAnalysis.countnoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTNO' in table 'ServiceAnalysis' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableServiceAnalysis.countnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CODENull() As Boolean
            Return Me.IsNull(Me.tableServiceAnalysis.STAFF_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CODENull()
            Me(Me.tableServiceAnalysis.STAFF_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_SERVICE_CODENull() As Boolean
            Return Me.IsNull(Me.tableServiceAnalysis.BILL_ITEM_SERVICE_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_SERVICE_CODENull()
            Me(Me.tableServiceAnalysis.BILL_ITEM_SERVICE_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSERVICE_DESCRIPTIONNull() As Boolean
            Return Me.IsNull(Me.tableServiceAnalysis.SERVICE_DESCRIPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSERVICE_DESCRIPTIONNull()
            Me(Me.tableServiceAnalysis.SERVICE_DESCRIPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableServiceAnalysis.BILL_ITEM_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_TOTALNull()
            Me(Me.tableServiceAnalysis.BILL_ITEM_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_ITEM_GSTNull() As Boolean
            Return Me.IsNull(Me.tableServiceAnalysis.BILL_ITEM_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_ITEM_GSTNull()
            Me(Me.tableServiceAnalysis.BILL_ITEM_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IscountnoNull() As Boolean
            Return Me.IsNull(Me.tableServiceAnalysis.countnoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetcountnoNull()
            Me(Me.tableServiceAnalysis.countnoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AppointmentWtgRow
        Inherits Global.System.Data.DataRow
        
        Private tableAppointmentWtg As AppointmentWtgDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAppointmentWtg = CType(Me.Table,AppointmentWtgDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_FILE_NUMBER() As String
            Get
                Try 
                    Return CType(Me(Me.tableAppointmentWtg.PATIENT_FILE_NUMBERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FILE_NUMBER' in table 'AppointmentWtg' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointmentWtg.PATIENT_FILE_NUMBERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableAppointmentWtg.PATNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATNAME' in table 'AppointmentWtg' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointmentWtg.PATNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property APPOINTMENT_FOR_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAppointmentWtg.APPOINTMENT_FOR_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'APPOINTMENT_FOR_DATE' in table 'AppointmentWtg' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointmentWtg.APPOINTMENT_FOR_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property APPOINTMENT_FOR_TIME_FROM() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAppointmentWtg.APPOINTMENT_FOR_TIME_FROMColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'APPOINTMENT_FOR_TIME_FROM' in table 'AppointmentWtg' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointmentWtg.APPOINTMENT_FOR_TIME_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property APPOINTMENT_ARRIVAL_TIME() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAppointmentWtg.APPOINTMENT_ARRIVAL_TIMEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'APPOINTMENT_ARRIVAL_TIME' in table 'AppointmentWtg' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointmentWtg.APPOINTMENT_ARRIVAL_TIMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property APPOINTMENT_SEENTIME() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAppointmentWtg.APPOINTMENT_SEENTIMEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'APPOINTMENT_SEENTIME' in table 'AppointmentWtg' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointmentWtg.APPOINTMENT_SEENTIMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property APPOINTMENT_DOCTOR_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAppointmentWtg.APPOINTMENT_DOCTOR_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'APPOINTMENT_DOCTOR_CODE' in table 'AppointmentWtg' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAppointmentWtg.APPOINTMENT_DOCTOR_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATIENT_FILE_NUMBERNull() As Boolean
            Return Me.IsNull(Me.tableAppointmentWtg.PATIENT_FILE_NUMBERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATIENT_FILE_NUMBERNull()
            Me(Me.tableAppointmentWtg.PATIENT_FILE_NUMBERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPATNAMENull() As Boolean
            Return Me.IsNull(Me.tableAppointmentWtg.PATNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPATNAMENull()
            Me(Me.tableAppointmentWtg.PATNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAPPOINTMENT_FOR_DATENull() As Boolean
            Return Me.IsNull(Me.tableAppointmentWtg.APPOINTMENT_FOR_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAPPOINTMENT_FOR_DATENull()
            Me(Me.tableAppointmentWtg.APPOINTMENT_FOR_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAPPOINTMENT_FOR_TIME_FROMNull() As Boolean
            Return Me.IsNull(Me.tableAppointmentWtg.APPOINTMENT_FOR_TIME_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAPPOINTMENT_FOR_TIME_FROMNull()
            Me(Me.tableAppointmentWtg.APPOINTMENT_FOR_TIME_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAPPOINTMENT_ARRIVAL_TIMENull() As Boolean
            Return Me.IsNull(Me.tableAppointmentWtg.APPOINTMENT_ARRIVAL_TIMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAPPOINTMENT_ARRIVAL_TIMENull()
            Me(Me.tableAppointmentWtg.APPOINTMENT_ARRIVAL_TIMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAPPOINTMENT_SEENTIMENull() As Boolean
            Return Me.IsNull(Me.tableAppointmentWtg.APPOINTMENT_SEENTIMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAPPOINTMENT_SEENTIMENull()
            Me(Me.tableAppointmentWtg.APPOINTMENT_SEENTIMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAPPOINTMENT_DOCTOR_CODENull() As Boolean
            Return Me.IsNull(Me.tableAppointmentWtg.APPOINTMENT_DOCTOR_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAPPOINTMENT_DOCTOR_CODENull()
            Me(Me.tableAppointmentWtg.APPOINTMENT_DOCTOR_CODEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class Banking_ChequeListRow
        Inherits Global.System.Data.DataRow
        
        Private tableBanking_ChequeList As Banking_ChequeListDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBanking_ChequeList = CType(Me.Table,Banking_ChequeListDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DocName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.DocNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DocName' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.DocNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_PAYTYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKD_PAYTYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_PAYTYPE' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKD_PAYTYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKD_PAYMENT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBanking_ChequeList.BKD_PAYMENTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKD_PAYMENT' in table 'Banking_ChequeList' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_ChequeList.BKD_PAYMENTColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
