Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class MIMS_CURRENT_MEDICATIONDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "MIMS_CURRENT_MEDICATION"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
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
        Public ReadOnly Property MIMS_CUR_MED_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_PATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_PRODUCT_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_PRODUCT_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_FORMULATION_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_FORMULATION_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_PS_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_PS_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_DATE_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_DATE_FROM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_DATE_TOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_DATE_TO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_PRODUCT_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_PRODUCT_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_BRAND_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_BRAND_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_FORMULATION_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_FORMULATION_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_STRENGTHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_STRENGTH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_DOSAGEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_DOSAGE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_FREQUENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_FREQUENCY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_INSTRUCTIONSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_INSTRUCTIONS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_REPEATSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_REPEATS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_PBS_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_PBS_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_REG_24Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_REG_24
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_AUTHORITY_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_AUTHORITY_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_APPROVAL_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_APPROVAL_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_AUTHORITY_INDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_AUTHORITY_IND
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_IS_DELETEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_IS_DELETED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_PBS_CATColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_PBS_CAT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_IS_GENERICColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_IS_GENERIC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_REFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_REF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIMS_CUR_MED_OWN_RX_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMIMS_CUR_MED_OWN_RX_ID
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As MIMS_CURRENT_MEDICATIONRow
            Get
                Return CType(Me.Rows(index),MIMS_CURRENT_MEDICATIONRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddMIMS_CURRENT_MEDICATIONRow(ByVal row As MIMS_CURRENT_MEDICATIONRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddMIMS_CURRENT_MEDICATIONRow( _
                    ByVal MIMS_CUR_MED_ID As Integer,  _
                    ByVal MIMS_PATIENT_ID As Integer,  _
                    ByVal MIMS_PRODUCT_CODE As Integer,  _
                    ByVal MIMS_FORMULATION_CODE As Integer,  _
                    ByVal MIMS_PS_CODE As Integer,  _
                    ByVal MIMS_CUR_MED_DATE_FROM As Date,  _
                    ByVal MIMS_CUR_MED_DATE_TO As Date,  _
                    ByVal MIMS_CUR_MED_PRODUCT_NAME As String,  _
                    ByVal MIMS_CUR_MED_BRAND_NAME As String,  _
                    ByVal MIMS_CUR_MED_FORMULATION_TYPE As String,  _
                    ByVal MIMS_CUR_MED_STRENGTH As String,  _
                    ByVal MIMS_CUR_MED_QTY As String,  _
                    ByVal MIMS_CUR_MED_DOSAGE As String,  _
                    ByVal MIMS_CUR_MED_FREQUENCY As String,  _
                    ByVal MIMS_CUR_MED_INSTRUCTIONS As String,  _
                    ByVal MIMS_CUR_MED_REPEATS As Integer,  _
                    ByVal MIMS_CUR_MED_PBS_TYPE As String,  _
                    ByVal MIMS_CUR_MED_REG_24 As String,  _
                    ByVal MIMS_CUR_MED_AUTHORITY_NO As String,  _
                    ByVal MIMS_CUR_MED_APPROVAL_NO As String,  _
                    ByVal MIMS_CUR_MED_AUTHORITY_IND As String,  _
                    ByVal MIMS_CUR_MED_IS_DELETED As String,  _
                    ByVal MIMS_CUR_MED_PBS_CAT As String,  _
                    ByVal MIMS_CUR_MED_IS_GENERIC As String,  _
                    ByVal MIMS_CUR_MED_REF As String,  _
                    ByVal MIMS_CUR_MED_OWN_RX_ID As Integer) As MIMS_CURRENT_MEDICATIONRow
            Dim rowMIMS_CURRENT_MEDICATIONRow As MIMS_CURRENT_MEDICATIONRow = CType(Me.NewRow,MIMS_CURRENT_MEDICATIONRow)
            Dim columnValuesArray() As Object = New Object() {MIMS_CUR_MED_ID, MIMS_PATIENT_ID, MIMS_PRODUCT_CODE, MIMS_FORMULATION_CODE, MIMS_PS_CODE, MIMS_CUR_MED_DATE_FROM, MIMS_CUR_MED_DATE_TO, MIMS_CUR_MED_PRODUCT_NAME, MIMS_CUR_MED_BRAND_NAME, MIMS_CUR_MED_FORMULATION_TYPE, MIMS_CUR_MED_STRENGTH, MIMS_CUR_MED_QTY, MIMS_CUR_MED_DOSAGE, MIMS_CUR_MED_FREQUENCY, MIMS_CUR_MED_INSTRUCTIONS, MIMS_CUR_MED_REPEATS, MIMS_CUR_MED_PBS_TYPE, MIMS_CUR_MED_REG_24, MIMS_CUR_MED_AUTHORITY_NO, MIMS_CUR_MED_APPROVAL_NO, MIMS_CUR_MED_AUTHORITY_IND, MIMS_CUR_MED_IS_DELETED, MIMS_CUR_MED_PBS_CAT, MIMS_CUR_MED_IS_GENERIC, MIMS_CUR_MED_REF, MIMS_CUR_MED_OWN_RX_ID}
            rowMIMS_CURRENT_MEDICATIONRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowMIMS_CURRENT_MEDICATIONRow)
            Return rowMIMS_CURRENT_MEDICATIONRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Overloads Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As MIMS_CURRENT_MEDICATIONDataTable = CType(MyBase.Clone,MIMS_CURRENT_MEDICATIONDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New MIMS_CURRENT_MEDICATIONDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnMIMS_CUR_MED_ID = MyBase.Columns("MIMS_CUR_MED_ID")
            Me.columnMIMS_PATIENT_ID = MyBase.Columns("MIMS_PATIENT_ID")
            Me.columnMIMS_PRODUCT_CODE = MyBase.Columns("MIMS_PRODUCT_CODE")
            Me.columnMIMS_FORMULATION_CODE = MyBase.Columns("MIMS_FORMULATION_CODE")
            Me.columnMIMS_PS_CODE = MyBase.Columns("MIMS_PS_CODE")
            Me.columnMIMS_CUR_MED_DATE_FROM = MyBase.Columns("MIMS_CUR_MED_DATE_FROM")
            Me.columnMIMS_CUR_MED_DATE_TO = MyBase.Columns("MIMS_CUR_MED_DATE_TO")
            Me.columnMIMS_CUR_MED_PRODUCT_NAME = MyBase.Columns("MIMS_CUR_MED_PRODUCT_NAME")
            Me.columnMIMS_CUR_MED_BRAND_NAME = MyBase.Columns("MIMS_CUR_MED_BRAND_NAME")
            Me.columnMIMS_CUR_MED_FORMULATION_TYPE = MyBase.Columns("MIMS_CUR_MED_FORMULATION_TYPE")
            Me.columnMIMS_CUR_MED_STRENGTH = MyBase.Columns("MIMS_CUR_MED_STRENGTH")
            Me.columnMIMS_CUR_MED_QTY = MyBase.Columns("MIMS_CUR_MED_QTY")
            Me.columnMIMS_CUR_MED_DOSAGE = MyBase.Columns("MIMS_CUR_MED_DOSAGE")
            Me.columnMIMS_CUR_MED_FREQUENCY = MyBase.Columns("MIMS_CUR_MED_FREQUENCY")
            Me.columnMIMS_CUR_MED_INSTRUCTIONS = MyBase.Columns("MIMS_CUR_MED_INSTRUCTIONS")
            Me.columnMIMS_CUR_MED_REPEATS = MyBase.Columns("MIMS_CUR_MED_REPEATS")
            Me.columnMIMS_CUR_MED_PBS_TYPE = MyBase.Columns("MIMS_CUR_MED_PBS_TYPE")
            Me.columnMIMS_CUR_MED_REG_24 = MyBase.Columns("MIMS_CUR_MED_REG_24")
            Me.columnMIMS_CUR_MED_AUTHORITY_NO = MyBase.Columns("MIMS_CUR_MED_AUTHORITY_NO")
            Me.columnMIMS_CUR_MED_APPROVAL_NO = MyBase.Columns("MIMS_CUR_MED_APPROVAL_NO")
            Me.columnMIMS_CUR_MED_AUTHORITY_IND = MyBase.Columns("MIMS_CUR_MED_AUTHORITY_IND")
            Me.columnMIMS_CUR_MED_IS_DELETED = MyBase.Columns("MIMS_CUR_MED_IS_DELETED")
            Me.columnMIMS_CUR_MED_PBS_CAT = MyBase.Columns("MIMS_CUR_MED_PBS_CAT")
            Me.columnMIMS_CUR_MED_IS_GENERIC = MyBase.Columns("MIMS_CUR_MED_IS_GENERIC")
            Me.columnMIMS_CUR_MED_REF = MyBase.Columns("MIMS_CUR_MED_REF")
            Me.columnMIMS_CUR_MED_OWN_RX_ID = MyBase.Columns("MIMS_CUR_MED_OWN_RX_ID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnMIMS_CUR_MED_ID = New Global.System.Data.DataColumn("MIMS_CUR_MED_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_ID)
            Me.columnMIMS_PATIENT_ID = New Global.System.Data.DataColumn("MIMS_PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_PATIENT_ID)
            Me.columnMIMS_PRODUCT_CODE = New Global.System.Data.DataColumn("MIMS_PRODUCT_CODE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_PRODUCT_CODE)
            Me.columnMIMS_FORMULATION_CODE = New Global.System.Data.DataColumn("MIMS_FORMULATION_CODE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_FORMULATION_CODE)
            Me.columnMIMS_PS_CODE = New Global.System.Data.DataColumn("MIMS_PS_CODE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_PS_CODE)
            Me.columnMIMS_CUR_MED_DATE_FROM = New Global.System.Data.DataColumn("MIMS_CUR_MED_DATE_FROM", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_DATE_FROM)
            Me.columnMIMS_CUR_MED_DATE_TO = New Global.System.Data.DataColumn("MIMS_CUR_MED_DATE_TO", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_DATE_TO)
            Me.columnMIMS_CUR_MED_PRODUCT_NAME = New Global.System.Data.DataColumn("MIMS_CUR_MED_PRODUCT_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_PRODUCT_NAME)
            Me.columnMIMS_CUR_MED_BRAND_NAME = New Global.System.Data.DataColumn("MIMS_CUR_MED_BRAND_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_BRAND_NAME)
            Me.columnMIMS_CUR_MED_FORMULATION_TYPE = New Global.System.Data.DataColumn("MIMS_CUR_MED_FORMULATION_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_FORMULATION_TYPE)
            Me.columnMIMS_CUR_MED_STRENGTH = New Global.System.Data.DataColumn("MIMS_CUR_MED_STRENGTH", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_STRENGTH)
            Me.columnMIMS_CUR_MED_QTY = New Global.System.Data.DataColumn("MIMS_CUR_MED_QTY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_QTY)
            Me.columnMIMS_CUR_MED_DOSAGE = New Global.System.Data.DataColumn("MIMS_CUR_MED_DOSAGE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_DOSAGE)
            Me.columnMIMS_CUR_MED_FREQUENCY = New Global.System.Data.DataColumn("MIMS_CUR_MED_FREQUENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_FREQUENCY)
            Me.columnMIMS_CUR_MED_INSTRUCTIONS = New Global.System.Data.DataColumn("MIMS_CUR_MED_INSTRUCTIONS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_INSTRUCTIONS)
            Me.columnMIMS_CUR_MED_REPEATS = New Global.System.Data.DataColumn("MIMS_CUR_MED_REPEATS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_REPEATS)
            Me.columnMIMS_CUR_MED_PBS_TYPE = New Global.System.Data.DataColumn("MIMS_CUR_MED_PBS_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_PBS_TYPE)
            Me.columnMIMS_CUR_MED_REG_24 = New Global.System.Data.DataColumn("MIMS_CUR_MED_REG_24", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_REG_24)
            Me.columnMIMS_CUR_MED_AUTHORITY_NO = New Global.System.Data.DataColumn("MIMS_CUR_MED_AUTHORITY_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_AUTHORITY_NO)
            Me.columnMIMS_CUR_MED_APPROVAL_NO = New Global.System.Data.DataColumn("MIMS_CUR_MED_APPROVAL_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_APPROVAL_NO)
            Me.columnMIMS_CUR_MED_AUTHORITY_IND = New Global.System.Data.DataColumn("MIMS_CUR_MED_AUTHORITY_IND", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_AUTHORITY_IND)
            Me.columnMIMS_CUR_MED_IS_DELETED = New Global.System.Data.DataColumn("MIMS_CUR_MED_IS_DELETED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_IS_DELETED)
            Me.columnMIMS_CUR_MED_PBS_CAT = New Global.System.Data.DataColumn("MIMS_CUR_MED_PBS_CAT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_PBS_CAT)
            Me.columnMIMS_CUR_MED_IS_GENERIC = New Global.System.Data.DataColumn("MIMS_CUR_MED_IS_GENERIC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_IS_GENERIC)
            Me.columnMIMS_CUR_MED_REF = New Global.System.Data.DataColumn("MIMS_CUR_MED_REF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_REF)
            Me.columnMIMS_CUR_MED_OWN_RX_ID = New Global.System.Data.DataColumn("MIMS_CUR_MED_OWN_RX_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMIMS_CUR_MED_OWN_RX_ID)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewMIMS_CURRENT_MEDICATIONRow() As MIMS_CURRENT_MEDICATIONRow
            Return CType(Me.NewRow,MIMS_CURRENT_MEDICATIONRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MIMS_CURRENT_MEDICATIONRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MIMS_CURRENT_MEDICATIONRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.MIMS_CURRENT_MEDICATIONRowChangedEvent) Is Nothing) Then
                RaiseEvent MIMS_CURRENT_MEDICATIONRowChanged(Me, New MIMS_CURRENT_MEDICATIONRowChangeEvent(CType(e.Row,MIMS_CURRENT_MEDICATIONRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.MIMS_CURRENT_MEDICATIONRowChangingEvent) Is Nothing) Then
                RaiseEvent MIMS_CURRENT_MEDICATIONRowChanging(Me, New MIMS_CURRENT_MEDICATIONRowChangeEvent(CType(e.Row,MIMS_CURRENT_MEDICATIONRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.MIMS_CURRENT_MEDICATIONRowDeletedEvent) Is Nothing) Then
                RaiseEvent MIMS_CURRENT_MEDICATIONRowDeleted(Me, New MIMS_CURRENT_MEDICATIONRowChangeEvent(CType(e.Row,MIMS_CURRENT_MEDICATIONRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.MIMS_CURRENT_MEDICATIONRowDeletingEvent) Is Nothing) Then
                RaiseEvent MIMS_CURRENT_MEDICATIONRowDeleting(Me, New MIMS_CURRENT_MEDICATIONRowChangeEvent(CType(e.Row,MIMS_CURRENT_MEDICATIONRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveMIMS_CURRENT_MEDICATIONRow(ByVal row As MIMS_CURRENT_MEDICATIONRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
