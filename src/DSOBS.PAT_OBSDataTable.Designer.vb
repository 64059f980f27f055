Option Strict Off
Option Explicit On

Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PAT_OBSDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_PREGNANCY_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_PREGNANCY_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_LNMPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_LNMP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_EDCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_EDC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_EDCSCANColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_EDCSCAN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_USESCANColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_USESCAN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_IS_CERTAINColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_IS_CERTAIN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_LMPCYCLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_LMPCYCLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_LMP_IRREGULARColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_LMP_IRREGULAR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_TWINTRIPLETColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_TWINTRIPLET
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_GESTATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_GESTATION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_FEEDINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_FEEDING
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_EPISIOTOMYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_EPISIOTOMY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_DELPRESENTATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_DELPRESENTATION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_INDUCTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_INDUCTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_NOTESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_NOTES
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_DATE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_DATE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_HB1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_HB1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_AB1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_AB1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_URINE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_URINE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_RUBELLA1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_RUBELLA1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_SYPHILIS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_SYPHILIS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_HEPB1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_HEPB1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_HEPC1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_HEPC1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_HIV1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_HIV1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_CMV1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_CMV1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_PAPSMEAR1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_PAPSMEAR1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_ISCOMPLETEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_ISCOMPLETE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_OUTCOME_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_OUTCOME_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_OUTCOMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_OUTCOME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_FINISH_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_FINISH_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_SCAN_WEEKSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_SCAN_WEEKS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_CARDIOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_CARDIO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_CHESTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_CHEST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_BREASTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_BREASTS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_ABDOMENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_ABDOMEN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_PVColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_PV
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_LABOURColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_LABOUR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_PERINIUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_PERINIUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_PLACENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_PLACENTA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_COMPLICATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_COMPLICATION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_HOSPITALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_HOSPITAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_MSUColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_MSU
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_SCAN_DAYSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_SCAN_DAYS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_IS_HIGH_RISKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_IS_HIGH_RISK
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_RISK_REASONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_RISK_REASON
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As PAT_OBSRow
            Get
                Return CType(Me.Rows(index),PAT_OBSRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPAT_OBSRow(ByVal row As PAT_OBSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPAT_OBSRow( _
                    ByVal POBS_ID As Integer,  _
                    ByVal PATIENT_ID As Integer,  _
                    ByVal POBS_PREGNANCY_NO As Integer,  _
                    ByVal POBS_LNMP As Date,  _
                    ByVal POBS_EDC As Date,  _
                    ByVal POBS_EDCSCAN As Date,  _
                    ByVal POBS_USESCAN As String,  _
                    ByVal POBS_IS_CERTAIN As String,  _
                    ByVal POBS_LMPCYCLE As Integer,  _
                    ByVal POBS_LMP_IRREGULAR As String,  _
                    ByVal POBS_TWINTRIPLET As String,  _
                    ByVal POBS_GESTATION As Integer,  _
                    ByVal POBS_FEEDING As String,  _
                    ByVal POBS_EPISIOTOMY As String,  _
                    ByVal POBS_DELPRESENTATION As String,  _
                    ByVal POBS_INDUCTION As String,  _
                    ByVal POBS_NOTES As String,  _
                    ByVal POBS_DATE1 As Date,  _
                    ByVal POBS_HB1 As String,  _
                    ByVal POBS_AB1 As String,  _
                    ByVal POBS_URINE1 As String,  _
                    ByVal POBS_RUBELLA1 As String,  _
                    ByVal POBS_SYPHILIS1 As String,  _
                    ByVal POBS_HEPB1 As String,  _
                    ByVal POBS_HEPC1 As String,  _
                    ByVal POBS_HIV1 As String,  _
                    ByVal POBS_CMV1 As String,  _
                    ByVal POBS_PAPSMEAR1 As String,  _
                    ByVal POBS_ISCOMPLETE As String,  _
                    ByVal POBS_OUTCOME_TYPE As String,  _
                    ByVal POBS_OUTCOME As String,  _
                    ByVal POBS_FINISH_DATE As Date,  _
                    ByVal POBS_SCAN_WEEKS As Integer,  _
                    ByVal POBS_CARDIO As String,  _
                    ByVal POBS_CHEST As String,  _
                    ByVal POBS_BREASTS As String,  _
                    ByVal POBS_ABDOMEN As String,  _
                    ByVal POBS_PV As String,  _
                    ByVal POBS_LABOUR As String,  _
                    ByVal POBS_PERINIUM As String,  _
                    ByVal POBS_PLACENTA As String,  _
                    ByVal POBS_COMPLICATION As String,  _
                    ByVal POBS_HOSPITAL As String,  _
                    ByVal POBS_MSU As String,  _
                    ByVal POBS_SCAN_DAYS As Integer,  _
                    ByVal POBS_IS_HIGH_RISK As String,  _
                    ByVal POBS_RISK_REASON As String) As PAT_OBSRow
            Dim rowPAT_OBSRow As PAT_OBSRow = CType(Me.NewRow,PAT_OBSRow)
            Dim columnValuesArray() As Object = New Object() {POBS_ID, PATIENT_ID, POBS_PREGNANCY_NO, POBS_LNMP, POBS_EDC, POBS_EDCSCAN, POBS_USESCAN, POBS_IS_CERTAIN, POBS_LMPCYCLE, POBS_LMP_IRREGULAR, POBS_TWINTRIPLET, POBS_GESTATION, POBS_FEEDING, POBS_EPISIOTOMY, POBS_DELPRESENTATION, POBS_INDUCTION, POBS_NOTES, POBS_DATE1, POBS_HB1, POBS_AB1, POBS_URINE1, POBS_RUBELLA1, POBS_SYPHILIS1, POBS_HEPB1, POBS_HEPC1, POBS_HIV1, POBS_CMV1, POBS_PAPSMEAR1, POBS_ISCOMPLETE, POBS_OUTCOME_TYPE, POBS_OUTCOME, POBS_FINISH_DATE, POBS_SCAN_WEEKS, POBS_CARDIO, POBS_CHEST, POBS_BREASTS, POBS_ABDOMEN, POBS_PV, POBS_LABOUR, POBS_PERINIUM, POBS_PLACENTA, POBS_COMPLICATION, POBS_HOSPITAL, POBS_MSU, POBS_SCAN_DAYS, POBS_IS_HIGH_RISK, POBS_RISK_REASON}
            rowPAT_OBSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPAT_OBSRow)
            Return rowPAT_OBSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PAT_OBSDataTable = CType(MyBase.Clone,PAT_OBSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PAT_OBSDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnPOBS_ID = MyBase.Columns("POBS_ID")
            Me.columnPATIENT_ID = MyBase.Columns("PATIENT_ID")
            Me.columnPOBS_PREGNANCY_NO = MyBase.Columns("POBS_PREGNANCY_NO")
            Me.columnPOBS_LNMP = MyBase.Columns("POBS_LNMP")
            Me.columnPOBS_EDC = MyBase.Columns("POBS_EDC")
            Me.columnPOBS_EDCSCAN = MyBase.Columns("POBS_EDCSCAN")
            Me.columnPOBS_USESCAN = MyBase.Columns("POBS_USESCAN")
            Me.columnPOBS_IS_CERTAIN = MyBase.Columns("POBS_IS_CERTAIN")
            Me.columnPOBS_LMPCYCLE = MyBase.Columns("POBS_LMPCYCLE")
            Me.columnPOBS_LMP_IRREGULAR = MyBase.Columns("POBS_LMP_IRREGULAR")
            Me.columnPOBS_TWINTRIPLET = MyBase.Columns("POBS_TWINTRIPLET")
            Me.columnPOBS_GESTATION = MyBase.Columns("POBS_GESTATION")
            Me.columnPOBS_FEEDING = MyBase.Columns("POBS_FEEDING")
            Me.columnPOBS_EPISIOTOMY = MyBase.Columns("POBS_EPISIOTOMY")
            Me.columnPOBS_DELPRESENTATION = MyBase.Columns("POBS_DELPRESENTATION")
            Me.columnPOBS_INDUCTION = MyBase.Columns("POBS_INDUCTION")
            Me.columnPOBS_NOTES = MyBase.Columns("POBS_NOTES")
            Me.columnPOBS_DATE1 = MyBase.Columns("POBS_DATE1")
            Me.columnPOBS_HB1 = MyBase.Columns("POBS_HB1")
            Me.columnPOBS_AB1 = MyBase.Columns("POBS_AB1")
            Me.columnPOBS_URINE1 = MyBase.Columns("POBS_URINE1")
            Me.columnPOBS_RUBELLA1 = MyBase.Columns("POBS_RUBELLA1")
            Me.columnPOBS_SYPHILIS1 = MyBase.Columns("POBS_SYPHILIS1")
            Me.columnPOBS_HEPB1 = MyBase.Columns("POBS_HEPB1")
            Me.columnPOBS_HEPC1 = MyBase.Columns("POBS_HEPC1")
            Me.columnPOBS_HIV1 = MyBase.Columns("POBS_HIV1")
            Me.columnPOBS_CMV1 = MyBase.Columns("POBS_CMV1")
            Me.columnPOBS_PAPSMEAR1 = MyBase.Columns("POBS_PAPSMEAR1")
            Me.columnPOBS_ISCOMPLETE = MyBase.Columns("POBS_ISCOMPLETE")
            Me.columnPOBS_OUTCOME_TYPE = MyBase.Columns("POBS_OUTCOME_TYPE")
            Me.columnPOBS_OUTCOME = MyBase.Columns("POBS_OUTCOME")
            Me.columnPOBS_FINISH_DATE = MyBase.Columns("POBS_FINISH_DATE")
            Me.columnPOBS_SCAN_WEEKS = MyBase.Columns("POBS_SCAN_WEEKS")
            Me.columnPOBS_CARDIO = MyBase.Columns("POBS_CARDIO")
            Me.columnPOBS_CHEST = MyBase.Columns("POBS_CHEST")
            Me.columnPOBS_BREASTS = MyBase.Columns("POBS_BREASTS")
            Me.columnPOBS_ABDOMEN = MyBase.Columns("POBS_ABDOMEN")
            Me.columnPOBS_PV = MyBase.Columns("POBS_PV")
            Me.columnPOBS_LABOUR = MyBase.Columns("POBS_LABOUR")
            Me.columnPOBS_PERINIUM = MyBase.Columns("POBS_PERINIUM")
            Me.columnPOBS_PLACENTA = MyBase.Columns("POBS_PLACENTA")
            Me.columnPOBS_COMPLICATION = MyBase.Columns("POBS_COMPLICATION")
            Me.columnPOBS_HOSPITAL = MyBase.Columns("POBS_HOSPITAL")
            Me.columnPOBS_MSU = MyBase.Columns("POBS_MSU")
            Me.columnPOBS_SCAN_DAYS = MyBase.Columns("POBS_SCAN_DAYS")
            Me.columnPOBS_IS_HIGH_RISK = MyBase.Columns("POBS_IS_HIGH_RISK")
            Me.columnPOBS_RISK_REASON = MyBase.Columns("POBS_RISK_REASON")
        End Sub
        
    End Class
    
End Class
