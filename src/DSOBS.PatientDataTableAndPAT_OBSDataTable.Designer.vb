Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PatientDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnPATIENT_ID = New Global.System.Data.DataColumn("PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ID)
            Me.columnFAMILY_ID = New Global.System.Data.DataColumn("FAMILY_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_ID)
            Me.columnPATIENT_MEDICARE = New Global.System.Data.DataColumn("PATIENT_MEDICARE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MEDICARE)
            Me.columnPATIENT_TITLE = New Global.System.Data.DataColumn("PATIENT_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_TITLE)
            Me.columnPATIENT_FNAME = New Global.System.Data.DataColumn("PATIENT_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_FNAME)
            Me.columnPATIENT_LNAME = New Global.System.Data.DataColumn("PATIENT_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_LNAME)
            Me.columnPATIENT_MI = New Global.System.Data.DataColumn("PATIENT_MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MI)
            Me.columnPATIENT_PREF_NAME = New Global.System.Data.DataColumn("PATIENT_PREF_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_PREF_NAME)
            Me.columnPATIENT_DOB = New Global.System.Data.DataColumn("PATIENT_DOB", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_DOB)
            Me.columnPATIENT_SEX = New Global.System.Data.DataColumn("PATIENT_SEX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SEX)
            Me.columnPATIENT_R_ADDRESS1 = New Global.System.Data.DataColumn("PATIENT_R_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_R_ADDRESS1)
            Me.columnPATIENT_R_ADDRESS2 = New Global.System.Data.DataColumn("PATIENT_R_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_R_ADDRESS2)
            Me.columnPATIENT_R_SUBURB = New Global.System.Data.DataColumn("PATIENT_R_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_R_SUBURB)
            Me.columnPATIENT_R_PCODE = New Global.System.Data.DataColumn("PATIENT_R_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_R_PCODE)
            Me.columnPATIENT_R_STATE = New Global.System.Data.DataColumn("PATIENT_R_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_R_STATE)
            Me.columnPATIENT_R_COUNTRY = New Global.System.Data.DataColumn("PATIENT_R_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_R_COUNTRY)
            Me.columnPATIENT_P_ADDRESS1 = New Global.System.Data.DataColumn("PATIENT_P_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_P_ADDRESS1)
            Me.columnPATIENT_P_ADDRESS2 = New Global.System.Data.DataColumn("PATIENT_P_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_P_ADDRESS2)
            Me.columnPATIENT_P_SUBURB = New Global.System.Data.DataColumn("PATIENT_P_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_P_SUBURB)
            Me.columnPATIENT_P_PCODE = New Global.System.Data.DataColumn("PATIENT_P_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_P_PCODE)
            Me.columnPATIENT_P_STATE = New Global.System.Data.DataColumn("PATIENT_P_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_P_STATE)
            Me.columnPATIENT_P_COUNTRY = New Global.System.Data.DataColumn("PATIENT_P_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_P_COUNTRY)
            Me.columnPATIENT_H_PHONE = New Global.System.Data.DataColumn("PATIENT_H_PHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_H_PHONE)
            Me.columnPATIENT_W_PHONE = New Global.System.Data.DataColumn("PATIENT_W_PHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_W_PHONE)
            Me.columnPATIENT_MOBILE = New Global.System.Data.DataColumn("PATIENT_MOBILE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MOBILE)
            Me.columnPATIENT_EMAIL = New Global.System.Data.DataColumn("PATIENT_EMAIL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_EMAIL)
            Me.columnPATIENT_EMERGENCY_CONTACT = New Global.System.Data.DataColumn("PATIENT_EMERGENCY_CONTACT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_EMERGENCY_CONTACT)
            Me.columnPATIENT_BLOOD_GROUP = New Global.System.Data.DataColumn("PATIENT_BLOOD_GROUP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_BLOOD_GROUP)
            Me.columnPATIENT_MARITAL_STATUS = New Global.System.Data.DataColumn("PATIENT_MARITAL_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MARITAL_STATUS)
            Me.columnPATIENT_OCCUPATION = New Global.System.Data.DataColumn("PATIENT_OCCUPATION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_OCCUPATION)
            Me.columnPATIENT_REG_DATE = New Global.System.Data.DataColumn("PATIENT_REG_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_REG_DATE)
            Me.columnPATIENT_FIRST_VISIT = New Global.System.Data.DataColumn("PATIENT_FIRST_VISIT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_FIRST_VISIT)
            Me.columnPATIENT_CR_LIMIT = New Global.System.Data.DataColumn("PATIENT_CR_LIMIT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_CR_LIMIT)
            Me.columnPATIENT_COMMENT = New Global.System.Data.DataColumn("PATIENT_COMMENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_COMMENT)
            Me.columnPATIENT_PREF_DOCTOR = New Global.System.Data.DataColumn("PATIENT_PREF_DOCTOR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_PREF_DOCTOR)
            Me.columnPATIENT_FAMILY_HEAD = New Global.System.Data.DataColumn("PATIENT_FAMILY_HEAD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_FAMILY_HEAD)
            Me.columnPATIENT_RELIGION = New Global.System.Data.DataColumn("PATIENT_RELIGION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_RELIGION)
            Me.columnPATIENT_ETHNICITY = New Global.System.Data.DataColumn("PATIENT_ETHNICITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ETHNICITY)
            Me.columnPATIENT_SMOKING = New Global.System.Data.DataColumn("PATIENT_SMOKING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING)
            Me.columnPATIENT_DRINKING = New Global.System.Data.DataColumn("PATIENT_DRINKING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_DRINKING)
            Me.columnPATIENT_PENSION_STATUS = New Global.System.Data.DataColumn("PATIENT_PENSION_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_PENSION_STATUS)
            Me.columnPATIENT_BILLING_STATUS = New Global.System.Data.DataColumn("PATIENT_BILLING_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_BILLING_STATUS)
            Me.columnPATIENT_DECEASED = New Global.System.Data.DataColumn("PATIENT_DECEASED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_DECEASED)
            Me.columnPATIENT_CREDIT_HISTORY = New Global.System.Data.DataColumn("PATIENT_CREDIT_HISTORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_CREDIT_HISTORY)
            Me.columnPATIENT_FILE_NUMBER = New Global.System.Data.DataColumn("PATIENT_FILE_NUMBER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_FILE_NUMBER)
            Me.columnPATIENT_ADDRESS_SAME = New Global.System.Data.DataColumn("PATIENT_ADDRESS_SAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ADDRESS_SAME)
            Me.columnPATIENT_ACTIVE = New Global.System.Data.DataColumn("PATIENT_ACTIVE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ACTIVE)
            Me.columnPATIENT_MEDICARE_VALIDTO = New Global.System.Data.DataColumn("PATIENT_MEDICARE_VALIDTO", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MEDICARE_VALIDTO)
            Me.columnPATIENT_PENSION_NUMBER = New Global.System.Data.DataColumn("PATIENT_PENSION_NUMBER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_PENSION_NUMBER)
            Me.columnPATIENT_DVA_NUMBER = New Global.System.Data.DataColumn("PATIENT_DVA_NUMBER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_DVA_NUMBER)
            Me.columnPATIENT_SAFETY_NET_NO = New Global.System.Data.DataColumn("PATIENT_SAFETY_NET_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SAFETY_NET_NO)
            Me.columnPATIENT_HOSPITAL_UR_NO = New Global.System.Data.DataColumn("PATIENT_HOSPITAL_UR_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_HOSPITAL_UR_NO)
            Me.columnPATIENT_WORK_COVER_NO = New Global.System.Data.DataColumn("PATIENT_WORK_COVER_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_WORK_COVER_NO)
            Me.columnPATIENT_AUST_CARD_NO = New Global.System.Data.DataColumn("PATIENT_AUST_CARD_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_AUST_CARD_NO)
            Me.columnPATIENT_MEDICARE_EXT = New Global.System.Data.DataColumn("PATIENT_MEDICARE_EXT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MEDICARE_EXT)
            Me.columnPATIENT_REG_BY_ID = New Global.System.Data.DataColumn("PATIENT_REG_BY_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_REG_BY_ID)
            Me.columnPATIENT_REG_BY_TITLE = New Global.System.Data.DataColumn("PATIENT_REG_BY_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_REG_BY_TITLE)
            Me.columnPATIENT_REG_BY_LNAME = New Global.System.Data.DataColumn("PATIENT_REG_BY_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_REG_BY_LNAME)
            Me.columnPATIENT_REG_BY_FNAME = New Global.System.Data.DataColumn("PATIENT_REG_BY_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_REG_BY_FNAME)
            Me.columnPATIENT_REG_BY_MI = New Global.System.Data.DataColumn("PATIENT_REG_BY_MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_REG_BY_MI)
            Me.columnPATIENT_AMOUNT_DUE = New Global.System.Data.DataColumn("PATIENT_AMOUNT_DUE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_AMOUNT_DUE)
            Me.columnPATIENT_OCCUPATION_NOTES = New Global.System.Data.DataColumn("PATIENT_OCCUPATION_NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_OCCUPATION_NOTES)
            Me.columnPATIENT_SOCIAL_HISTORY = New Global.System.Data.DataColumn("PATIENT_SOCIAL_HISTORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SOCIAL_HISTORY)
            Me.columnPATIENT_S_A_HABIT_ID = New Global.System.Data.DataColumn("PATIENT_S_A_HABIT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_S_A_HABIT_ID)
            Me.columnPATIENT_NO_KNOWN_ALLERGY = New Global.System.Data.DataColumn("PATIENT_NO_KNOWN_ALLERGY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_NO_KNOWN_ALLERGY)
            Me.columnPATIENT_SEXUALITY = New Global.System.Data.DataColumn("PATIENT_SEXUALITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SEXUALITY)
            Me.columnPATIENT_ELITE_SPORTSPERSON = New Global.System.Data.DataColumn("PATIENT_ELITE_SPORTSPERSON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ELITE_SPORTSPERSON)
            Me.columnPATIENT_NUMBER = New Global.System.Data.DataColumn("PATIENT_NUMBER", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_NUMBER)
            Me.columnPATIENT_IS_OBSTETRIC = New Global.System.Data.DataColumn("PATIENT_IS_OBSTETRIC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_IS_OBSTETRIC)
            Me.columnPATIENT_NO_KNOWN_MED_HISTORY = New Global.System.Data.DataColumn("PATIENT_NO_KNOWN_MED_HISTORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_NO_KNOWN_MED_HISTORY)
            Me.columnPATIENT_FAX_NO = New Global.System.Data.DataColumn("PATIENT_FAX_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_FAX_NO)
            Me.columnPATIENT_IS_ADOPTED = New Global.System.Data.DataColumn("PATIENT_IS_ADOPTED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_IS_ADOPTED)
            Me.columnPATIENT_PREG_CODE = New Global.System.Data.DataColumn("PATIENT_PREG_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_PREG_CODE)
            Me.columnPATIENT_DECEASED_DATE = New Global.System.Data.DataColumn("PATIENT_DECEASED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_DECEASED_DATE)
            Me.columnPATIENT_APP_DNA = New Global.System.Data.DataColumn("PATIENT_APP_DNA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_APP_DNA)
            Me.columnPATIENT_APP_COUNT = New Global.System.Data.DataColumn("PATIENT_APP_COUNT", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_APP_COUNT)
            Me.columnPATIENT_COMMUNITY_CODE = New Global.System.Data.DataColumn("PATIENT_COMMUNITY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_COMMUNITY_CODE)
            Me.columnPATIENT_PROV_CHILDID = New Global.System.Data.DataColumn("PATIENT_PROV_CHILDID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_PROV_CHILDID)
            Me.columnPATIENT_ATSI_IND = New Global.System.Data.DataColumn("PATIENT_ATSI_IND", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ATSI_IND)
            Me.columnPATIENT_HEPB_BIRTHDOSE_DT = New Global.System.Data.DataColumn("PATIENT_HEPB_BIRTHDOSE_DT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_HEPB_BIRTHDOSE_DT)
            Me.columnPATIENT_HEPB_BIRTHDOSE_IND = New Global.System.Data.DataColumn("PATIENT_HEPB_BIRTHDOSE_IND", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_HEPB_BIRTHDOSE_IND)
            Me.columnPATIENT_MEDICARE_UPDATE_DATE = New Global.System.Data.DataColumn("PATIENT_MEDICARE_UPDATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MEDICARE_UPDATE_DATE)
            Me.columnPATIENT_MEDICARESTATUS_DESC = New Global.System.Data.DataColumn("PATIENT_MEDICARESTATUS_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MEDICARESTATUS_DESC)
            Me.columnPATIENT_MEDICARE_IS_SUCC = New Global.System.Data.DataColumn("PATIENT_MEDICARE_IS_SUCC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_MEDICARE_IS_SUCC)
            Me.columnPATIENT_BILLTO_ID = New Global.System.Data.DataColumn("PATIENT_BILLTO_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_BILLTO_ID)
            Me.columnPATIENT_NO_KNOWN_FAM_HISTORY = New Global.System.Data.DataColumn("PATIENT_NO_KNOWN_FAM_HISTORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_NO_KNOWN_FAM_HISTORY)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPatientRow() As PatientRow
            Return CType(Me.NewRow,PatientRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PatientRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PatientRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PatientRowChangedEvent) Is Nothing) Then
                RaiseEvent PatientRowChanged(Me, New PatientRowChangeEvent(CType(e.Row,PatientRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PatientRowChangingEvent) Is Nothing) Then
                RaiseEvent PatientRowChanging(Me, New PatientRowChangeEvent(CType(e.Row,PatientRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PatientRowDeletedEvent) Is Nothing) Then
                RaiseEvent PatientRowDeleted(Me, New PatientRowChangeEvent(CType(e.Row,PatientRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PatientRowDeletingEvent) Is Nothing) Then
                RaiseEvent PatientRowDeleting(Me, New PatientRowChangeEvent(CType(e.Row,PatientRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePatientRow(ByVal row As PatientRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSOBS = New DSOBS()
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
            attribute2.FixedValue = "PatientDataTable"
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
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class PAT_OBSDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPOBS_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_ID As Global.System.Data.DataColumn
        
        Private columnPOBS_PREGNANCY_NO As Global.System.Data.DataColumn
        
        Private columnPOBS_LNMP As Global.System.Data.DataColumn
        
        Private columnPOBS_EDC As Global.System.Data.DataColumn
        
        Private columnPOBS_EDCSCAN As Global.System.Data.DataColumn
        
        Private columnPOBS_USESCAN As Global.System.Data.DataColumn
        
        Private columnPOBS_IS_CERTAIN As Global.System.Data.DataColumn
        
        Private columnPOBS_LMPCYCLE As Global.System.Data.DataColumn
        
        Private columnPOBS_LMP_IRREGULAR As Global.System.Data.DataColumn
        
        Private columnPOBS_TWINTRIPLET As Global.System.Data.DataColumn
        
        Private columnPOBS_GESTATION As Global.System.Data.DataColumn
        
        Private columnPOBS_FEEDING As Global.System.Data.DataColumn
        
        Private columnPOBS_EPISIOTOMY As Global.System.Data.DataColumn
        
        Private columnPOBS_DELPRESENTATION As Global.System.Data.DataColumn
        
        Private columnPOBS_INDUCTION As Global.System.Data.DataColumn
        
        Private columnPOBS_NOTES As Global.System.Data.DataColumn
        
        Private columnPOBS_DATE1 As Global.System.Data.DataColumn
        
        Private columnPOBS_HB1 As Global.System.Data.DataColumn
        
        Private columnPOBS_AB1 As Global.System.Data.DataColumn
        
        Private columnPOBS_URINE1 As Global.System.Data.DataColumn
        
        Private columnPOBS_RUBELLA1 As Global.System.Data.DataColumn
        
        Private columnPOBS_SYPHILIS1 As Global.System.Data.DataColumn
        
        Private columnPOBS_HEPB1 As Global.System.Data.DataColumn
        
        Private columnPOBS_HEPC1 As Global.System.Data.DataColumn
        
        Private columnPOBS_HIV1 As Global.System.Data.DataColumn
        
        Private columnPOBS_CMV1 As Global.System.Data.DataColumn
        
        Private columnPOBS_PAPSMEAR1 As Global.System.Data.DataColumn
        
        Private columnPOBS_ISCOMPLETE As Global.System.Data.DataColumn
        
        Private columnPOBS_OUTCOME_TYPE As Global.System.Data.DataColumn
        
        Private columnPOBS_OUTCOME As Global.System.Data.DataColumn
        
        Private columnPOBS_FINISH_DATE As Global.System.Data.DataColumn
        
        Private columnPOBS_SCAN_WEEKS As Global.System.Data.DataColumn
        
        Private columnPOBS_CARDIO As Global.System.Data.DataColumn
        
        Private columnPOBS_CHEST As Global.System.Data.DataColumn
        
        Private columnPOBS_BREASTS As Global.System.Data.DataColumn
        
        Private columnPOBS_ABDOMEN As Global.System.Data.DataColumn
        
        Private columnPOBS_PV As Global.System.Data.DataColumn
        
        Private columnPOBS_LABOUR As Global.System.Data.DataColumn
        
        Private columnPOBS_PERINIUM As Global.System.Data.DataColumn
        
        Private columnPOBS_PLACENTA As Global.System.Data.DataColumn
        
        Private columnPOBS_COMPLICATION As Global.System.Data.DataColumn
        
        Private columnPOBS_HOSPITAL As Global.System.Data.DataColumn
        
        Private columnPOBS_MSU As Global.System.Data.DataColumn
        
        Private columnPOBS_SCAN_DAYS As Global.System.Data.DataColumn
        
        Private columnPOBS_IS_HIGH_RISK As Global.System.Data.DataColumn
        
        Private columnPOBS_RISK_REASON As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "PAT_OBS"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public Event PAT_OBSRowChanging As PAT_OBSRowChangeEventHandler
        
        Public Event PAT_OBSRowChanged As PAT_OBSRowChangeEventHandler
        
        Public Event PAT_OBSRowDeleting As PAT_OBSRowChangeEventHandler
        
        Public Event PAT_OBSRowDeleted As PAT_OBSRowChangeEventHandler
        
    End Class
    
End Class
