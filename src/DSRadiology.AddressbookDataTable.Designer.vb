Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AddressbookDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_MI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_COMPANYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_COMPANY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_PREF_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_PREF_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_CATEGORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_CATEGORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_H_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_H_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_W_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_W_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_MOBILEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_MOBILE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_PAGERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_PAGER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_EMAILColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_EMAIL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_FAXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_FAX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_DELETEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_DELETED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_PRIVATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_PRIVATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_PROV_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_PROV_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_AFTER_HOURColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_AFTER_HOUR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_SECOND_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_SECOND_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_SECOND_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_SECOND_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_SECOND_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_SECOND_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_SECOND_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_SECOND_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_SECOND_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_SECOND_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_SECOND_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_SECOND_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_NOTESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_NOTES
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_COMPANY_ABNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_COMPANY_ABN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_WEBSITEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_WEBSITE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As AddressbookRow
            Get
                Return CType(Me.Rows(index),AddressbookRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddAddressbookRow(ByVal row As AddressbookRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddAddressbookRow( _
                    ByVal AB_ID As Integer,  _
                    ByVal STAFF_ID As Integer,  _
                    ByVal STAFF_CODE As String,  _
                    ByVal AB_TITLE As String,  _
                    ByVal AB_FNAME As String,  _
                    ByVal AB_LNAME As String,  _
                    ByVal AB_MI As String,  _
                    ByVal AB_COMPANY As String,  _
                    ByVal AB_PREF_NAME As String,  _
                    ByVal AB_CATEGORY As String,  _
                    ByVal AB_ADDRESS1 As String,  _
                    ByVal AB_ADDRESS2 As String,  _
                    ByVal AB_SUBURB As String,  _
                    ByVal AB_PCODE As String,  _
                    ByVal AB_STATE As String,  _
                    ByVal AB_COUNTRY As String,  _
                    ByVal AB_H_PHONE As String,  _
                    ByVal AB_W_PHONE As String,  _
                    ByVal AB_MOBILE As String,  _
                    ByVal AB_PAGER As String,  _
                    ByVal AB_EMAIL As String,  _
                    ByVal AB_FAX As String,  _
                    ByVal AB_DELETED As String,  _
                    ByVal AB_PRIVATE As String,  _
                    ByVal AB_PROV_NO As String,  _
                    ByVal AB_AFTER_HOUR As String,  _
                    ByVal AB_SECOND_ADDRESS1 As String,  _
                    ByVal AB_SECOND_ADDRESS2 As String,  _
                    ByVal AB_SECOND_SUBURB As String,  _
                    ByVal AB_SECOND_PCODE As String,  _
                    ByVal AB_SECOND_STATE As String,  _
                    ByVal AB_SECOND_COUNTRY As String,  _
                    ByVal AB_NOTES As String,  _
                    ByVal AB_COMPANY_ABN As String,  _
                    ByVal AB_WEBSITE As String) As AddressbookRow
            Dim rowAddressbookRow As AddressbookRow = CType(Me.NewRow,AddressbookRow)
            Dim columnValuesArray() As Object = New Object() {AB_ID, STAFF_ID, STAFF_CODE, AB_TITLE, AB_FNAME, AB_LNAME, AB_MI, AB_COMPANY, AB_PREF_NAME, AB_CATEGORY, AB_ADDRESS1, AB_ADDRESS2, AB_SUBURB, AB_PCODE, AB_STATE, AB_COUNTRY, AB_H_PHONE, AB_W_PHONE, AB_MOBILE, AB_PAGER, AB_EMAIL, AB_FAX, AB_DELETED, AB_PRIVATE, AB_PROV_NO, AB_AFTER_HOUR, AB_SECOND_ADDRESS1, AB_SECOND_ADDRESS2, AB_SECOND_SUBURB, AB_SECOND_PCODE, AB_SECOND_STATE, AB_SECOND_COUNTRY, AB_NOTES, AB_COMPANY_ABN, AB_WEBSITE}
            rowAddressbookRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAddressbookRow)
            Return rowAddressbookRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AddressbookDataTable = CType(MyBase.Clone,AddressbookDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AddressbookDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnAB_ID = Me.Columns("AB_ID")
            Me.columnSTAFF_ID = Me.Columns("STAFF_ID")
            Me.columnSTAFF_CODE = Me.Columns("STAFF_CODE")
            Me.columnAB_TITLE = Me.Columns("AB_TITLE")
            Me.columnAB_FNAME = Me.Columns("AB_FNAME")
            Me.columnAB_LNAME = Me.Columns("AB_LNAME")
            Me.columnAB_MI = Me.Columns("AB_MI")
            Me.columnAB_COMPANY = Me.Columns("AB_COMPANY")
            Me.columnAB_PREF_NAME = Me.Columns("AB_PREF_NAME")
            Me.columnAB_CATEGORY = Me.Columns("AB_CATEGORY")
            Me.columnAB_ADDRESS1 = Me.Columns("AB_ADDRESS1")
            Me.columnAB_ADDRESS2 = Me.Columns("AB_ADDRESS2")
            Me.columnAB_SUBURB = Me.Columns("AB_SUBURB")
            Me.columnAB_PCODE = Me.Columns("AB_PCODE")
            Me.columnAB_STATE = Me.Columns("AB_STATE")
            Me.columnAB_COUNTRY = Me.Columns("AB_COUNTRY")
            Me.columnAB_H_PHONE = Me.Columns("AB_H_PHONE")
            Me.columnAB_W_PHONE = Me.Columns("AB_W_PHONE")
            Me.columnAB_MOBILE = Me.Columns("AB_MOBILE")
            Me.columnAB_PAGER = Me.Columns("AB_PAGER")
            Me.columnAB_EMAIL = Me.Columns("AB_EMAIL")
            Me.columnAB_FAX = Me.Columns("AB_FAX")
            Me.columnAB_DELETED = Me.Columns("AB_DELETED")
            Me.columnAB_PRIVATE = Me.Columns("AB_PRIVATE")
            Me.columnAB_PROV_NO = Me.Columns("AB_PROV_NO")
            Me.columnAB_AFTER_HOUR = Me.Columns("AB_AFTER_HOUR")
            Me.columnAB_SECOND_ADDRESS1 = Me.Columns("AB_SECOND_ADDRESS1")
            Me.columnAB_SECOND_ADDRESS2 = Me.Columns("AB_SECOND_ADDRESS2")
            Me.columnAB_SECOND_SUBURB = Me.Columns("AB_SECOND_SUBURB")
            Me.columnAB_SECOND_PCODE = Me.Columns("AB_SECOND_PCODE")
            Me.columnAB_SECOND_STATE = Me.Columns("AB_SECOND_STATE")
            Me.columnAB_SECOND_COUNTRY = Me.Columns("AB_SECOND_COUNTRY")
            Me.columnAB_NOTES = Me.Columns("AB_NOTES")
            Me.columnAB_COMPANY_ABN = Me.Columns("AB_COMPANY_ABN")
            Me.columnAB_WEBSITE = Me.Columns("AB_WEBSITE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnAB_ID = New Global.System.Data.DataColumn("AB_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_ID)
            Me.columnSTAFF_ID = New Global.System.Data.DataColumn("STAFF_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSTAFF_ID)
            Me.columnSTAFF_CODE = New Global.System.Data.DataColumn("STAFF_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSTAFF_CODE)
            Me.columnAB_TITLE = New Global.System.Data.DataColumn("AB_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_TITLE)
            Me.columnAB_FNAME = New Global.System.Data.DataColumn("AB_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_FNAME)
            Me.columnAB_LNAME = New Global.System.Data.DataColumn("AB_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_LNAME)
            Me.columnAB_MI = New Global.System.Data.DataColumn("AB_MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_MI)
            Me.columnAB_COMPANY = New Global.System.Data.DataColumn("AB_COMPANY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_COMPANY)
            Me.columnAB_PREF_NAME = New Global.System.Data.DataColumn("AB_PREF_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_PREF_NAME)
            Me.columnAB_CATEGORY = New Global.System.Data.DataColumn("AB_CATEGORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_CATEGORY)
            Me.columnAB_ADDRESS1 = New Global.System.Data.DataColumn("AB_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_ADDRESS1)
            Me.columnAB_ADDRESS2 = New Global.System.Data.DataColumn("AB_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_ADDRESS2)
            Me.columnAB_SUBURB = New Global.System.Data.DataColumn("AB_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_SUBURB)
            Me.columnAB_PCODE = New Global.System.Data.DataColumn("AB_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_PCODE)
            Me.columnAB_STATE = New Global.System.Data.DataColumn("AB_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_STATE)
            Me.columnAB_COUNTRY = New Global.System.Data.DataColumn("AB_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_COUNTRY)
            Me.columnAB_H_PHONE = New Global.System.Data.DataColumn("AB_H_PHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_H_PHONE)
            Me.columnAB_W_PHONE = New Global.System.Data.DataColumn("AB_W_PHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_W_PHONE)
            Me.columnAB_MOBILE = New Global.System.Data.DataColumn("AB_MOBILE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_MOBILE)
            Me.columnAB_PAGER = New Global.System.Data.DataColumn("AB_PAGER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_PAGER)
            Me.columnAB_EMAIL = New Global.System.Data.DataColumn("AB_EMAIL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_EMAIL)
            Me.columnAB_FAX = New Global.System.Data.DataColumn("AB_FAX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_FAX)
            Me.columnAB_DELETED = New Global.System.Data.DataColumn("AB_DELETED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_DELETED)
            Me.columnAB_PRIVATE = New Global.System.Data.DataColumn("AB_PRIVATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_PRIVATE)
            Me.columnAB_PROV_NO = New Global.System.Data.DataColumn("AB_PROV_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_PROV_NO)
            Me.columnAB_AFTER_HOUR = New Global.System.Data.DataColumn("AB_AFTER_HOUR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_AFTER_HOUR)
            Me.columnAB_SECOND_ADDRESS1 = New Global.System.Data.DataColumn("AB_SECOND_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_SECOND_ADDRESS1)
            Me.columnAB_SECOND_ADDRESS2 = New Global.System.Data.DataColumn("AB_SECOND_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_SECOND_ADDRESS2)
            Me.columnAB_SECOND_SUBURB = New Global.System.Data.DataColumn("AB_SECOND_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_SECOND_SUBURB)
            Me.columnAB_SECOND_PCODE = New Global.System.Data.DataColumn("AB_SECOND_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_SECOND_PCODE)
            Me.columnAB_SECOND_STATE = New Global.System.Data.DataColumn("AB_SECOND_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_SECOND_STATE)
            Me.columnAB_SECOND_COUNTRY = New Global.System.Data.DataColumn("AB_SECOND_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_SECOND_COUNTRY)
            Me.columnAB_NOTES = New Global.System.Data.DataColumn("AB_NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_NOTES)
            Me.columnAB_COMPANY_ABN = New Global.System.Data.DataColumn("AB_COMPANY_ABN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_COMPANY_ABN)
            Me.columnAB_WEBSITE = New Global.System.Data.DataColumn("AB_WEBSITE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAB_WEBSITE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewAddressbookRow() As AddressbookRow
            Return CType(Me.NewRow,AddressbookRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AddressbookRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AddressbookRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AddressbookRowChangedEvent) Is Nothing) Then
                RaiseEvent AddressbookRowChanged(Me, New AddressbookRowChangeEvent(CType(e.Row,AddressbookRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AddressbookRowChangingEvent) Is Nothing) Then
                RaiseEvent AddressbookRowChanging(Me, New AddressbookRowChangeEvent(CType(e.Row,AddressbookRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AddressbookRowDeletedEvent) Is Nothing) Then
                RaiseEvent AddressbookRowDeleted(Me, New AddressbookRowChangeEvent(CType(e.Row,AddressbookRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AddressbookRowDeletingEvent) Is Nothing) Then
                RaiseEvent AddressbookRowDeleting(Me, New AddressbookRowChangeEvent(CType(e.Row,AddressbookRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveAddressbookRow(ByVal row As AddressbookRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSRadiology = New DSRadiology
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "AddressbookDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
End Class
