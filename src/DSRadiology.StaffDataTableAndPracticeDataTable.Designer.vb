Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class staffDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnSTAFF_ID = MyBase.Columns("STAFF_ID")
            Me.columnSTAFF_CODE = MyBase.Columns("STAFF_CODE")
            Me.columnSTAFF_PROVIDER_NO = MyBase.Columns("STAFF_PROVIDER_NO")
            Me.columnSTAFF_PRESCRIBER_NO = MyBase.Columns("STAFF_PRESCRIBER_NO")
            Me.columnSTAFF_TITLE = MyBase.Columns("STAFF_TITLE")
            Me.columnSTAFF_FNAME = MyBase.Columns("STAFF_FNAME")
            Me.columnSTAFF_LNAME = MyBase.Columns("STAFF_LNAME")
            Me.columnSTAFF_MI = MyBase.Columns("STAFF_MI")
            Me.columnSTAFF_PREF_NAME = MyBase.Columns("STAFF_PREF_NAME")
            Me.columnSTAFF_DOB = MyBase.Columns("STAFF_DOB")
            Me.columnSTAFF_SEX = MyBase.Columns("STAFF_SEX")
            Me.columnSTAFF_SPECIALITY = MyBase.Columns("STAFF_SPECIALITY")
            Me.columnSTAFF_R_ADDRESS1 = MyBase.Columns("STAFF_R_ADDRESS1")
            Me.columnSTAFF_R_ADDRESS2 = MyBase.Columns("STAFF_R_ADDRESS2")
            Me.columnSTAFF_R_SUBURB = MyBase.Columns("STAFF_R_SUBURB")
            Me.columnSTAFF_R_PCODE = MyBase.Columns("STAFF_R_PCODE")
            Me.columnSTAFF_R_STATE = MyBase.Columns("STAFF_R_STATE")
            Me.columnSTAFF_R_COUNTRY = MyBase.Columns("STAFF_R_COUNTRY")
            Me.columnSTAFF_P_ADDRESS1 = MyBase.Columns("STAFF_P_ADDRESS1")
            Me.columnSTAFF_P_ADDRESS2 = MyBase.Columns("STAFF_P_ADDRESS2")
            Me.columnSTAFF_P_SUBURB = MyBase.Columns("STAFF_P_SUBURB")
            Me.columnSTAFF_P_PCODE = MyBase.Columns("STAFF_P_PCODE")
            Me.columnSTAFF_P_STATE = MyBase.Columns("STAFF_P_STATE")
            Me.columnSTAFF_P_COUNTRY = MyBase.Columns("STAFF_P_COUNTRY")
            Me.columnSTAFF_H_PHONE = MyBase.Columns("STAFF_H_PHONE")
            Me.columnSTAFF_W_PHONE = MyBase.Columns("STAFF_W_PHONE")
            Me.columnSTAFF_MOBILE = MyBase.Columns("STAFF_MOBILE")
            Me.columnSTAFF_PAGER = MyBase.Columns("STAFF_PAGER")
            Me.columnSTAFF_EMAIL = MyBase.Columns("STAFF_EMAIL")
            Me.columnSTAFF_EMERGENCY_CONTACT = MyBase.Columns("STAFF_EMERGENCY_CONTACT")
            Me.columnSTAFF_JOIN_DATE = MyBase.Columns("STAFF_JOIN_DATE")
            Me.columnSTAFF_ABN = MyBase.Columns("STAFF_ABN")
            Me.columnSTAFF_BILLING_PREF = MyBase.Columns("STAFF_BILLING_PREF")
            Me.columnSTAFF_DELETED = MyBase.Columns("STAFF_DELETED")
            Me.columnSTAFF_ADDRESS_SAME = MyBase.Columns("STAFF_ADDRESS_SAME")
            Me.columnSTAFF_TFN = MyBase.Columns("STAFF_TFN")
            Me.columnSTAFF_IS_LOCUM = MyBase.Columns("STAFF_IS_LOCUM")
            Me.columnSTAFF_IS_LOCUM_FOR_ID = MyBase.Columns("STAFF_IS_LOCUM_FOR_ID")
            Me.columnSTAFF_BILLING_CODE = MyBase.Columns("STAFF_BILLING_CODE")
            Me.columnSTAFF_CURRENT_AWAY_FROM = MyBase.Columns("STAFF_CURRENT_AWAY_FROM")
            Me.columnSTAFF_CURRENT_AWAY_TO = MyBase.Columns("STAFF_CURRENT_AWAY_TO")
            Me.columnSTAFF_QUALIFICATION = MyBase.Columns("STAFF_QUALIFICATION")
            Me.columnSTAFF_DONT_SHOW_RESULTS = MyBase.Columns("STAFF_DONT_SHOW_RESULTS")
            Me.columnSTAFF_IS_SIGNED_MANDATORY = MyBase.Columns("STAFF_IS_SIGNED_MANDATORY")
            Me.columnSTAFF_IKEY = MyBase.Columns("STAFF_IKEY")
            Me.columnSTAFF_PROVIDER_TYPE = MyBase.Columns("STAFF_PROVIDER_TYPE")
            Me.columnSTAFF_IS_AGREEMENT_SIGNED = MyBase.Columns("STAFF_IS_AGREEMENT_SIGNED")
            Me.columnSTAFF_LOCUM_PROVNO = MyBase.Columns("STAFF_LOCUM_PROVNO")
            Me.columnSTAFF_PAYEE_PROV_ID = MyBase.Columns("STAFF_PAYEE_PROV_ID")
            Me.columnSTAFF_PAYEE_PROVNO = MyBase.Columns("STAFF_PAYEE_PROVNO")
            Me.columnSTAFF_IS_LMO = MyBase.Columns("STAFF_IS_LMO")
            Me.columnSTAFF_PREF_MODULE = MyBase.Columns("STAFF_PREF_MODULE")
            Me.columnSTAFF_PREF_TRANS_MODE = MyBase.Columns("STAFF_PREF_TRANS_MODE")
            Me.columnSTAFF_PREF_SERVICE_ID = MyBase.Columns("STAFF_PREF_SERVICE_ID")
            Me.columnSTAFF_PREF_SERVICE_ITEM = MyBase.Columns("STAFF_PREF_SERVICE_ITEM")
            Me.columnSTAFF_PREF_VACCINE_ID = MyBase.Columns("STAFF_PREF_VACCINE_ID")
            Me.columnSTAFF_PREF_VACCINE_NAME = MyBase.Columns("STAFF_PREF_VACCINE_NAME")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnSTAFF_ID = New Global.System.Data.DataColumn("STAFF_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_ID)
            Me.columnSTAFF_CODE = New Global.System.Data.DataColumn("STAFF_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_CODE)
            Me.columnSTAFF_PROVIDER_NO = New Global.System.Data.DataColumn("STAFF_PROVIDER_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PROVIDER_NO)
            Me.columnSTAFF_PRESCRIBER_NO = New Global.System.Data.DataColumn("STAFF_PRESCRIBER_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PRESCRIBER_NO)
            Me.columnSTAFF_TITLE = New Global.System.Data.DataColumn("STAFF_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_TITLE)
            Me.columnSTAFF_FNAME = New Global.System.Data.DataColumn("STAFF_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_FNAME)
            Me.columnSTAFF_LNAME = New Global.System.Data.DataColumn("STAFF_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_LNAME)
            Me.columnSTAFF_MI = New Global.System.Data.DataColumn("STAFF_MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_MI)
            Me.columnSTAFF_PREF_NAME = New Global.System.Data.DataColumn("STAFF_PREF_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PREF_NAME)
            Me.columnSTAFF_DOB = New Global.System.Data.DataColumn("STAFF_DOB", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_DOB)
            Me.columnSTAFF_SEX = New Global.System.Data.DataColumn("STAFF_SEX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_SEX)
            Me.columnSTAFF_SPECIALITY = New Global.System.Data.DataColumn("STAFF_SPECIALITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_SPECIALITY)
            Me.columnSTAFF_R_ADDRESS1 = New Global.System.Data.DataColumn("STAFF_R_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_R_ADDRESS1)
            Me.columnSTAFF_R_ADDRESS2 = New Global.System.Data.DataColumn("STAFF_R_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_R_ADDRESS2)
            Me.columnSTAFF_R_SUBURB = New Global.System.Data.DataColumn("STAFF_R_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_R_SUBURB)
            Me.columnSTAFF_R_PCODE = New Global.System.Data.DataColumn("STAFF_R_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_R_PCODE)
            Me.columnSTAFF_R_STATE = New Global.System.Data.DataColumn("STAFF_R_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_R_STATE)
            Me.columnSTAFF_R_COUNTRY = New Global.System.Data.DataColumn("STAFF_R_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_R_COUNTRY)
            Me.columnSTAFF_P_ADDRESS1 = New Global.System.Data.DataColumn("STAFF_P_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_P_ADDRESS1)
            Me.columnSTAFF_P_ADDRESS2 = New Global.System.Data.DataColumn("STAFF_P_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_P_ADDRESS2)
            Me.columnSTAFF_P_SUBURB = New Global.System.Data.DataColumn("STAFF_P_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_P_SUBURB)
            Me.columnSTAFF_P_PCODE = New Global.System.Data.DataColumn("STAFF_P_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_P_PCODE)
            Me.columnSTAFF_P_STATE = New Global.System.Data.DataColumn("STAFF_P_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_P_STATE)
            Me.columnSTAFF_P_COUNTRY = New Global.System.Data.DataColumn("STAFF_P_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_P_COUNTRY)
            Me.columnSTAFF_H_PHONE = New Global.System.Data.DataColumn("STAFF_H_PHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_H_PHONE)
            Me.columnSTAFF_W_PHONE = New Global.System.Data.DataColumn("STAFF_W_PHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_W_PHONE)
            Me.columnSTAFF_MOBILE = New Global.System.Data.DataColumn("STAFF_MOBILE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_MOBILE)
            Me.columnSTAFF_PAGER = New Global.System.Data.DataColumn("STAFF_PAGER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PAGER)
            Me.columnSTAFF_EMAIL = New Global.System.Data.DataColumn("STAFF_EMAIL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_EMAIL)
            Me.columnSTAFF_EMERGENCY_CONTACT = New Global.System.Data.DataColumn("STAFF_EMERGENCY_CONTACT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_EMERGENCY_CONTACT)
            Me.columnSTAFF_JOIN_DATE = New Global.System.Data.DataColumn("STAFF_JOIN_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_JOIN_DATE)
            Me.columnSTAFF_ABN = New Global.System.Data.DataColumn("STAFF_ABN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_ABN)
            Me.columnSTAFF_BILLING_PREF = New Global.System.Data.DataColumn("STAFF_BILLING_PREF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_BILLING_PREF)
            Me.columnSTAFF_DELETED = New Global.System.Data.DataColumn("STAFF_DELETED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_DELETED)
            Me.columnSTAFF_ADDRESS_SAME = New Global.System.Data.DataColumn("STAFF_ADDRESS_SAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_ADDRESS_SAME)
            Me.columnSTAFF_TFN = New Global.System.Data.DataColumn("STAFF_TFN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_TFN)
            Me.columnSTAFF_IS_LOCUM = New Global.System.Data.DataColumn("STAFF_IS_LOCUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_IS_LOCUM)
            Me.columnSTAFF_IS_LOCUM_FOR_ID = New Global.System.Data.DataColumn("STAFF_IS_LOCUM_FOR_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_IS_LOCUM_FOR_ID)
            Me.columnSTAFF_BILLING_CODE = New Global.System.Data.DataColumn("STAFF_BILLING_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_BILLING_CODE)
            Me.columnSTAFF_CURRENT_AWAY_FROM = New Global.System.Data.DataColumn("STAFF_CURRENT_AWAY_FROM", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_CURRENT_AWAY_FROM)
            Me.columnSTAFF_CURRENT_AWAY_TO = New Global.System.Data.DataColumn("STAFF_CURRENT_AWAY_TO", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_CURRENT_AWAY_TO)
            Me.columnSTAFF_QUALIFICATION = New Global.System.Data.DataColumn("STAFF_QUALIFICATION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_QUALIFICATION)
            Me.columnSTAFF_DONT_SHOW_RESULTS = New Global.System.Data.DataColumn("STAFF_DONT_SHOW_RESULTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_DONT_SHOW_RESULTS)
            Me.columnSTAFF_IS_SIGNED_MANDATORY = New Global.System.Data.DataColumn("STAFF_IS_SIGNED_MANDATORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_IS_SIGNED_MANDATORY)
            Me.columnSTAFF_IKEY = New Global.System.Data.DataColumn("STAFF_IKEY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_IKEY)
            Me.columnSTAFF_PROVIDER_TYPE = New Global.System.Data.DataColumn("STAFF_PROVIDER_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PROVIDER_TYPE)
            Me.columnSTAFF_IS_AGREEMENT_SIGNED = New Global.System.Data.DataColumn("STAFF_IS_AGREEMENT_SIGNED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_IS_AGREEMENT_SIGNED)
            Me.columnSTAFF_LOCUM_PROVNO = New Global.System.Data.DataColumn("STAFF_LOCUM_PROVNO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_LOCUM_PROVNO)
            Me.columnSTAFF_PAYEE_PROV_ID = New Global.System.Data.DataColumn("STAFF_PAYEE_PROV_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PAYEE_PROV_ID)
            Me.columnSTAFF_PAYEE_PROVNO = New Global.System.Data.DataColumn("STAFF_PAYEE_PROVNO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PAYEE_PROVNO)
            Me.columnSTAFF_IS_LMO = New Global.System.Data.DataColumn("STAFF_IS_LMO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_IS_LMO)
            Me.columnSTAFF_PREF_MODULE = New Global.System.Data.DataColumn("STAFF_PREF_MODULE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PREF_MODULE)
            Me.columnSTAFF_PREF_TRANS_MODE = New Global.System.Data.DataColumn("STAFF_PREF_TRANS_MODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PREF_TRANS_MODE)
            Me.columnSTAFF_PREF_SERVICE_ID = New Global.System.Data.DataColumn("STAFF_PREF_SERVICE_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PREF_SERVICE_ID)
            Me.columnSTAFF_PREF_SERVICE_ITEM = New Global.System.Data.DataColumn("STAFF_PREF_SERVICE_ITEM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PREF_SERVICE_ITEM)
            Me.columnSTAFF_PREF_VACCINE_ID = New Global.System.Data.DataColumn("STAFF_PREF_VACCINE_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PREF_VACCINE_ID)
            Me.columnSTAFF_PREF_VACCINE_NAME = New Global.System.Data.DataColumn("STAFF_PREF_VACCINE_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_PREF_VACCINE_NAME)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewstaffRow() As staffRow
            Return CType(Me.NewRow,staffRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New staffRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(staffRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent staffRowChanged(Me, New staffRowChangeEvent(CType(e.Row,staffRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent staffRowChanging(Me, New staffRowChangeEvent(CType(e.Row,staffRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent staffRowDeleted(Me, New staffRowChangeEvent(CType(e.Row,staffRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent staffRowDeleting(Me, New staffRowChangeEvent(CType(e.Row,staffRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovestaffRow(ByVal row As staffRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSRadiology = New DSRadiology()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "staffDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class practiceDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPRACTICE_ID As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ABN As Global.System.Data.DataColumn
        
        Private columnPRACTICE_NAME As Global.System.Data.DataColumn
        
        Private columnPRACTICE_MANAGER As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_SUBURB As Global.System.Data.DataColumn
        
        Private columnPRACTICE_STATE As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PCODE As Global.System.Data.DataColumn
        
        Private columnPRACTICE_COUNTRY As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PHONE1 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PHONE2 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_FAX As Global.System.Data.DataColumn
        
        Private columnPRACTICE_EMAIL As Global.System.Data.DataColumn
        
        Private columnPRACTICE_WEB As Global.System.Data.DataColumn
        
        Private columnPRACTICE_DEFAULT As Global.System.Data.DataColumn
        
        Private columnPRACTICE_IS_DELETED As Global.System.Data.DataColumn
        
        Private columnPRACTICE_CREATE_DATE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "practice"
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
        Public ReadOnly Property PRACTICE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_ABNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ABN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_MANAGERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_MANAGER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_PHONE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_PHONE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_PHONE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_PHONE2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_FAXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_FAX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_EMAILColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_EMAIL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_WEBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_WEB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_DEFAULTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_DEFAULT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_IS_DELETEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_IS_DELETED
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event practiceRowChanging As practiceRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event practiceRowChanged As practiceRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event practiceRowDeleting As practiceRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event practiceRowDeleted As practiceRowChangeEventHandler
        
    End Class
    
End Class
