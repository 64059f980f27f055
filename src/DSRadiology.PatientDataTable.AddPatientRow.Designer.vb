Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PatientDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPatientRow(ByVal PATIENT_ID As Integer, ByVal FAMILY_ID As Integer, ByVal PATIENT_MEDICARE As String, ByVal PATIENT_TITLE As String, ByVal PATIENT_FNAME As String, ByVal PATIENT_LNAME As String, ByVal PATIENT_MI As String, ByVal PATIENT_PREF_NAME As String, ByVal PATIENT_DOB As Date, ByVal PATIENT_SEX As String, ByVal PATIENT_R_ADDRESS1 As String, ByVal PATIENT_R_ADDRESS2 As String, ByVal PATIENT_R_SUBURB As String, ByVal PATIENT_R_PCODE As String, ByVal PATIENT_R_STATE As String, ByVal PATIENT_R_COUNTRY As String, ByVal PATIENT_P_ADDRESS1 As String, ByVal PATIENT_P_ADDRESS2 As String, ByVal PATIENT_P_SUBURB As String, ByVal PATIENT_P_PCODE As String, ByVal PATIENT_P_STATE As String, ByVal PATIENT_P_COUNTRY As String, ByVal PATIENT_H_PHONE As String, ByVal PATIENT_W_PHONE As String, ByVal PATIENT_MOBILE As String, ByVal PATIENT_EMAIL As String, ByVal PATIENT_EMERGENCY_CONTACT As String, ByVal PATIENT_BLOOD_GROUP As String, ByVal PATIENT_MARITAL_STATUS As String, ByVal PATIENT_OCCUPATION As String, ByVal PATIENT_REG_DATE As Date, ByVal PATIENT_FIRST_VISIT As Date, ByVal PATIENT_CR_LIMIT As Decimal, ByVal PATIENT_COMMENT As String, ByVal PATIENT_PREF_DOCTOR As String, ByVal PATIENT_FAMILY_HEAD As String, ByVal PATIENT_RELIGION As String, ByVal PATIENT_ETHNICITY As String, ByVal PATIENT_SMOKING As String, ByVal PATIENT_DRINKING As String, ByVal PATIENT_PENSION_STATUS As String, ByVal PATIENT_BILLING_STATUS As String, ByVal PATIENT_DECEASED As String, ByVal PATIENT_CREDIT_HISTORY As String, ByVal PATIENT_FILE_NUMBER As String, ByVal PATIENT_ADDRESS_SAME As String, ByVal PATIENT_ACTIVE As String, ByVal PATIENT_MEDICARE_VALIDTO As Date, ByVal PATIENT_PENSION_NUMBER As String, ByVal PATIENT_DVA_NUMBER As String, ByVal PATIENT_SAFETY_NET_NO As String, ByVal PATIENT_HOSPITAL_UR_NO As String, ByVal PATIENT_WORK_COVER_NO As String, ByVal PATIENT_AUST_CARD_NO As String, ByVal PATIENT_MEDICARE_EXT As String, ByVal PATIENT_REG_BY_ID As Integer, ByVal PATIENT_REG_BY_TITLE As String, ByVal PATIENT_REG_BY_LNAME As String, ByVal PATIENT_REG_BY_FNAME As String, ByVal PATIENT_REG_BY_MI As String, ByVal PATIENT_AMOUNT_DUE As Decimal, ByVal PATIENT_OCCUPATION_NOTES As String, ByVal PATIENT_SOCIAL_HISTORY As String, ByVal PATIENT_S_A_HABIT_ID As Integer, ByVal PATIENT_NO_KNOWN_ALLERGY As String, ByVal PATIENT_SEXUALITY As String, ByVal PATIENT_ELITE_SPORTSPERSON As String, ByVal PATIENT_NUMBER As Integer, ByVal PATIENT_IS_OBSTETRIC As String, ByVal PATIENT_NO_KNOWN_MED_HISTORY As String, ByVal PATIENT_FAX_NO As String, ByVal PATIENT_IS_ADOPTED As String, ByVal PATIENT_PREG_CODE As String, ByVal PATIENT_DECEASED_DATE As Date, ByVal PATIENT_APP_DNA As Integer, ByVal PATIENT_APP_COUNT As Integer, ByVal PATIENT_COMMUNITY_CODE As String, ByVal PATIENT_PROV_CHILDID As String, ByVal PATIENT_ATSI_IND As String, ByVal PATIENT_HEPB_BIRTHDOSE_DT As Date, ByVal PATIENT_HEPB_BIRTHDOSE_IND As String, ByVal PATIENT_MEDICARE_UPDATE_DATE As Date, ByVal PATIENT_MEDICARESTATUS_DESC As String, ByVal PATIENT_MEDICARE_IS_SUCC As String, ByVal PATIENT_BILLTO_ID As Integer, ByVal PATIENT_NO_KNOWN_FAM_HISTORY As String) As PatientRow
            Dim rowPatientRow As PatientRow = CType(Me.NewRow,PatientRow)
            Dim columnValuesArray() As Object = New Object() {PATIENT_ID, FAMILY_ID, PATIENT_MEDICARE, PATIENT_TITLE, PATIENT_FNAME, PATIENT_LNAME, PATIENT_MI, PATIENT_PREF_NAME, PATIENT_DOB, PATIENT_SEX, PATIENT_R_ADDRESS1, PATIENT_R_ADDRESS2, PATIENT_R_SUBURB, PATIENT_R_PCODE, PATIENT_R_STATE, PATIENT_R_COUNTRY, PATIENT_P_ADDRESS1, PATIENT_P_ADDRESS2, PATIENT_P_SUBURB, PATIENT_P_PCODE, PATIENT_P_STATE, PATIENT_P_COUNTRY, PATIENT_H_PHONE, PATIENT_W_PHONE, PATIENT_MOBILE, PATIENT_EMAIL, PATIENT_EMERGENCY_CONTACT, PATIENT_BLOOD_GROUP, PATIENT_MARITAL_STATUS, PATIENT_OCCUPATION, PATIENT_REG_DATE, PATIENT_FIRST_VISIT, PATIENT_CR_LIMIT, PATIENT_COMMENT, PATIENT_PREF_DOCTOR, PATIENT_FAMILY_HEAD, PATIENT_RELIGION, PATIENT_ETHNICITY, PATIENT_SMOKING, PATIENT_DRINKING, PATIENT_PENSION_STATUS, PATIENT_BILLING_STATUS, PATIENT_DECEASED, PATIENT_CREDIT_HISTORY, PATIENT_FILE_NUMBER, PATIENT_ADDRESS_SAME, PATIENT_ACTIVE, PATIENT_MEDICARE_VALIDTO, PATIENT_PENSION_NUMBER, PATIENT_DVA_NUMBER, PATIENT_SAFETY_NET_NO, PATIENT_HOSPITAL_UR_NO, PATIENT_WORK_COVER_NO, PATIENT_AUST_CARD_NO, PATIENT_MEDICARE_EXT, PATIENT_REG_BY_ID, PATIENT_REG_BY_TITLE, PATIENT_REG_BY_LNAME, PATIENT_REG_BY_FNAME, PATIENT_REG_BY_MI, PATIENT_AMOUNT_DUE, PATIENT_OCCUPATION_NOTES, PATIENT_SOCIAL_HISTORY, PATIENT_S_A_HABIT_ID, PATIENT_NO_KNOWN_ALLERGY, PATIENT_SEXUALITY, PATIENT_ELITE_SPORTSPERSON, PATIENT_NUMBER, PATIENT_IS_OBSTETRIC, PATIENT_NO_KNOWN_MED_HISTORY, PATIENT_FAX_NO, PATIENT_IS_ADOPTED, PATIENT_PREG_CODE, PATIENT_DECEASED_DATE, PATIENT_APP_DNA, PATIENT_APP_COUNT, PATIENT_COMMUNITY_CODE, PATIENT_PROV_CHILDID, PATIENT_ATSI_IND, PATIENT_HEPB_BIRTHDOSE_DT, PATIENT_HEPB_BIRTHDOSE_IND, PATIENT_MEDICARE_UPDATE_DATE, PATIENT_MEDICARESTATUS_DESC, PATIENT_MEDICARE_IS_SUCC, PATIENT_BILLTO_ID, PATIENT_NO_KNOWN_FAM_HISTORY}
            rowPatientRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPatientRow)
            Return rowPatientRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PatientDataTable = CType(MyBase.Clone,PatientDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PatientDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnPATIENT_ID = MyBase.Columns("PATIENT_ID")
            Me.columnFAMILY_ID = MyBase.Columns("FAMILY_ID")
            Me.columnPATIENT_MEDICARE = MyBase.Columns("PATIENT_MEDICARE")
            Me.columnPATIENT_TITLE = MyBase.Columns("PATIENT_TITLE")
            Me.columnPATIENT_FNAME = MyBase.Columns("PATIENT_FNAME")
            Me.columnPATIENT_LNAME = MyBase.Columns("PATIENT_LNAME")
            Me.columnPATIENT_MI = MyBase.Columns("PATIENT_MI")
            Me.columnPATIENT_PREF_NAME = MyBase.Columns("PATIENT_PREF_NAME")
            Me.columnPATIENT_DOB = MyBase.Columns("PATIENT_DOB")
            Me.columnPATIENT_SEX = MyBase.Columns("PATIENT_SEX")
            Me.columnPATIENT_R_ADDRESS1 = MyBase.Columns("PATIENT_R_ADDRESS1")
            Me.columnPATIENT_R_ADDRESS2 = MyBase.Columns("PATIENT_R_ADDRESS2")
            Me.columnPATIENT_R_SUBURB = MyBase.Columns("PATIENT_R_SUBURB")
            Me.columnPATIENT_R_PCODE = MyBase.Columns("PATIENT_R_PCODE")
            Me.columnPATIENT_R_STATE = MyBase.Columns("PATIENT_R_STATE")
            Me.columnPATIENT_R_COUNTRY = MyBase.Columns("PATIENT_R_COUNTRY")
            Me.columnPATIENT_P_ADDRESS1 = MyBase.Columns("PATIENT_P_ADDRESS1")
            Me.columnPATIENT_P_ADDRESS2 = MyBase.Columns("PATIENT_P_ADDRESS2")
            Me.columnPATIENT_P_SUBURB = MyBase.Columns("PATIENT_P_SUBURB")
            Me.columnPATIENT_P_PCODE = MyBase.Columns("PATIENT_P_PCODE")
            Me.columnPATIENT_P_STATE = MyBase.Columns("PATIENT_P_STATE")
            Me.columnPATIENT_P_COUNTRY = MyBase.Columns("PATIENT_P_COUNTRY")
            Me.columnPATIENT_H_PHONE = MyBase.Columns("PATIENT_H_PHONE")
            Me.columnPATIENT_W_PHONE = MyBase.Columns("PATIENT_W_PHONE")
            Me.columnPATIENT_MOBILE = MyBase.Columns("PATIENT_MOBILE")
            Me.columnPATIENT_EMAIL = MyBase.Columns("PATIENT_EMAIL")
            Me.columnPATIENT_EMERGENCY_CONTACT = MyBase.Columns("PATIENT_EMERGENCY_CONTACT")
            Me.columnPATIENT_BLOOD_GROUP = MyBase.Columns("PATIENT_BLOOD_GROUP")
            Me.columnPATIENT_MARITAL_STATUS = MyBase.Columns("PATIENT_MARITAL_STATUS")
            Me.columnPATIENT_OCCUPATION = MyBase.Columns("PATIENT_OCCUPATION")
            Me.columnPATIENT_REG_DATE = MyBase.Columns("PATIENT_REG_DATE")
            Me.columnPATIENT_FIRST_VISIT = MyBase.Columns("PATIENT_FIRST_VISIT")
            Me.columnPATIENT_CR_LIMIT = MyBase.Columns("PATIENT_CR_LIMIT")
            Me.columnPATIENT_COMMENT = MyBase.Columns("PATIENT_COMMENT")
            Me.columnPATIENT_PREF_DOCTOR = MyBase.Columns("PATIENT_PREF_DOCTOR")
            Me.columnPATIENT_FAMILY_HEAD = MyBase.Columns("PATIENT_FAMILY_HEAD")
            Me.columnPATIENT_RELIGION = MyBase.Columns("PATIENT_RELIGION")
            Me.columnPATIENT_ETHNICITY = MyBase.Columns("PATIENT_ETHNICITY")
            Me.columnPATIENT_SMOKING = MyBase.Columns("PATIENT_SMOKING")
            Me.columnPATIENT_DRINKING = MyBase.Columns("PATIENT_DRINKING")
            Me.columnPATIENT_PENSION_STATUS = MyBase.Columns("PATIENT_PENSION_STATUS")
            Me.columnPATIENT_BILLING_STATUS = MyBase.Columns("PATIENT_BILLING_STATUS")
            Me.columnPATIENT_DECEASED = MyBase.Columns("PATIENT_DECEASED")
            Me.columnPATIENT_CREDIT_HISTORY = MyBase.Columns("PATIENT_CREDIT_HISTORY")
            Me.columnPATIENT_FILE_NUMBER = MyBase.Columns("PATIENT_FILE_NUMBER")
            Me.columnPATIENT_ADDRESS_SAME = MyBase.Columns("PATIENT_ADDRESS_SAME")
            Me.columnPATIENT_ACTIVE = MyBase.Columns("PATIENT_ACTIVE")
            Me.columnPATIENT_MEDICARE_VALIDTO = MyBase.Columns("PATIENT_MEDICARE_VALIDTO")
            Me.columnPATIENT_PENSION_NUMBER = MyBase.Columns("PATIENT_PENSION_NUMBER")
            Me.columnPATIENT_DVA_NUMBER = MyBase.Columns("PATIENT_DVA_NUMBER")
            Me.columnPATIENT_SAFETY_NET_NO = MyBase.Columns("PATIENT_SAFETY_NET_NO")
            Me.columnPATIENT_HOSPITAL_UR_NO = MyBase.Columns("PATIENT_HOSPITAL_UR_NO")
            Me.columnPATIENT_WORK_COVER_NO = MyBase.Columns("PATIENT_WORK_COVER_NO")
            Me.columnPATIENT_AUST_CARD_NO = MyBase.Columns("PATIENT_AUST_CARD_NO")
            Me.columnPATIENT_MEDICARE_EXT = MyBase.Columns("PATIENT_MEDICARE_EXT")
            Me.columnPATIENT_REG_BY_ID = MyBase.Columns("PATIENT_REG_BY_ID")
            Me.columnPATIENT_REG_BY_TITLE = MyBase.Columns("PATIENT_REG_BY_TITLE")
            Me.columnPATIENT_REG_BY_LNAME = MyBase.Columns("PATIENT_REG_BY_LNAME")
            Me.columnPATIENT_REG_BY_FNAME = MyBase.Columns("PATIENT_REG_BY_FNAME")
            Me.columnPATIENT_REG_BY_MI = MyBase.Columns("PATIENT_REG_BY_MI")
            Me.columnPATIENT_AMOUNT_DUE = MyBase.Columns("PATIENT_AMOUNT_DUE")
            Me.columnPATIENT_OCCUPATION_NOTES = MyBase.Columns("PATIENT_OCCUPATION_NOTES")
            Me.columnPATIENT_SOCIAL_HISTORY = MyBase.Columns("PATIENT_SOCIAL_HISTORY")
            Me.columnPATIENT_S_A_HABIT_ID = MyBase.Columns("PATIENT_S_A_HABIT_ID")
            Me.columnPATIENT_NO_KNOWN_ALLERGY = MyBase.Columns("PATIENT_NO_KNOWN_ALLERGY")
            Me.columnPATIENT_SEXUALITY = MyBase.Columns("PATIENT_SEXUALITY")
            Me.columnPATIENT_ELITE_SPORTSPERSON = MyBase.Columns("PATIENT_ELITE_SPORTSPERSON")
            Me.columnPATIENT_NUMBER = MyBase.Columns("PATIENT_NUMBER")
            Me.columnPATIENT_IS_OBSTETRIC = MyBase.Columns("PATIENT_IS_OBSTETRIC")
            Me.columnPATIENT_NO_KNOWN_MED_HISTORY = MyBase.Columns("PATIENT_NO_KNOWN_MED_HISTORY")
            Me.columnPATIENT_FAX_NO = MyBase.Columns("PATIENT_FAX_NO")
            Me.columnPATIENT_IS_ADOPTED = MyBase.Columns("PATIENT_IS_ADOPTED")
            Me.columnPATIENT_PREG_CODE = MyBase.Columns("PATIENT_PREG_CODE")
            Me.columnPATIENT_DECEASED_DATE = MyBase.Columns("PATIENT_DECEASED_DATE")
            Me.columnPATIENT_APP_DNA = MyBase.Columns("PATIENT_APP_DNA")
            Me.columnPATIENT_APP_COUNT = MyBase.Columns("PATIENT_APP_COUNT")
            Me.columnPATIENT_COMMUNITY_CODE = MyBase.Columns("PATIENT_COMMUNITY_CODE")
            Me.columnPATIENT_PROV_CHILDID = MyBase.Columns("PATIENT_PROV_CHILDID")
            Me.columnPATIENT_ATSI_IND = MyBase.Columns("PATIENT_ATSI_IND")
            Me.columnPATIENT_HEPB_BIRTHDOSE_DT = MyBase.Columns("PATIENT_HEPB_BIRTHDOSE_DT")
            Me.columnPATIENT_HEPB_BIRTHDOSE_IND = MyBase.Columns("PATIENT_HEPB_BIRTHDOSE_IND")
            Me.columnPATIENT_MEDICARE_UPDATE_DATE = MyBase.Columns("PATIENT_MEDICARE_UPDATE_DATE")
            Me.columnPATIENT_MEDICARESTATUS_DESC = MyBase.Columns("PATIENT_MEDICARESTATUS_DESC")
            Me.columnPATIENT_MEDICARE_IS_SUCC = MyBase.Columns("PATIENT_MEDICARE_IS_SUCC")
            Me.columnPATIENT_BILLTO_ID = MyBase.Columns("PATIENT_BILLTO_ID")
            Me.columnPATIENT_NO_KNOWN_FAM_HISTORY = MyBase.Columns("PATIENT_NO_KNOWN_FAM_HISTORY")
        End Sub
        
    End Class
    
End Class
