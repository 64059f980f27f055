Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class PatientDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPATIENT_ID As Global.System.Data.DataColumn
        
        Private columnFAMILY_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE As Global.System.Data.DataColumn
        
        Private columnPATIENT_TITLE As Global.System.Data.DataColumn
        
        Private columnPATIENT_FNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_LNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_MI As Global.System.Data.DataColumn
        
        Private columnPATIENT_PREF_NAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_DOB As Global.System.Data.DataColumn
        
        Private columnPATIENT_SEX As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_SUBURB As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_PCODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_STATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_COUNTRY As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_SUBURB As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_PCODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_STATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_COUNTRY As Global.System.Data.DataColumn
        
        Private columnPATIENT_H_PHONE As Global.System.Data.DataColumn
        
        Private columnPATIENT_W_PHONE As Global.System.Data.DataColumn
        
        Private columnPATIENT_MOBILE As Global.System.Data.DataColumn
        
        Private columnPATIENT_EMAIL As Global.System.Data.DataColumn
        
        Private columnPATIENT_EMERGENCY_CONTACT As Global.System.Data.DataColumn
        
        Private columnPATIENT_BLOOD_GROUP As Global.System.Data.DataColumn
        
        Private columnPATIENT_MARITAL_STATUS As Global.System.Data.DataColumn
        
        Private columnPATIENT_OCCUPATION As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_DATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_FIRST_VISIT As Global.System.Data.DataColumn
        
        Private columnPATIENT_CR_LIMIT As Global.System.Data.DataColumn
        
        Private columnPATIENT_COMMENT As Global.System.Data.DataColumn
        
        Private columnPATIENT_PREF_DOCTOR As Global.System.Data.DataColumn
        
        Private columnPATIENT_FAMILY_HEAD As Global.System.Data.DataColumn
        
        Private columnPATIENT_RELIGION As Global.System.Data.DataColumn
        
        Private columnPATIENT_ETHNICITY As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING As Global.System.Data.DataColumn
        
        Private columnPATIENT_DRINKING As Global.System.Data.DataColumn
        
        Private columnPATIENT_PENSION_STATUS As Global.System.Data.DataColumn
        
        Private columnPATIENT_BILLING_STATUS As Global.System.Data.DataColumn
        
        Private columnPATIENT_DECEASED As Global.System.Data.DataColumn
        
        Private columnPATIENT_CREDIT_HISTORY As Global.System.Data.DataColumn
        
        Private columnPATIENT_FILE_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_ADDRESS_SAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_ACTIVE As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_VALIDTO As Global.System.Data.DataColumn
        
        Private columnPATIENT_PENSION_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_DVA_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_SAFETY_NET_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_HOSPITAL_UR_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_WORK_COVER_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_AUST_CARD_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_EXT As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_TITLE As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_LNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_FNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_MI As Global.System.Data.DataColumn
        
        Private columnPATIENT_AMOUNT_DUE As Global.System.Data.DataColumn
        
        Private columnPATIENT_OCCUPATION_NOTES As Global.System.Data.DataColumn
        
        Private columnPATIENT_SOCIAL_HISTORY As Global.System.Data.DataColumn
        
        Private columnPATIENT_S_A_HABIT_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_NO_KNOWN_ALLERGY As Global.System.Data.DataColumn
        
        Private columnPATIENT_SEXUALITY As Global.System.Data.DataColumn
        
        Private columnPATIENT_ELITE_SPORTSPERSON As Global.System.Data.DataColumn
        
        Private columnPATIENT_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_IS_OBSTETRIC As Global.System.Data.DataColumn
        
        Private columnPATIENT_NO_KNOWN_MED_HISTORY As Global.System.Data.DataColumn
        
        Private columnPATIENT_FAX_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_IS_ADOPTED As Global.System.Data.DataColumn
        
        Private columnPATIENT_PREG_CODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_DECEASED_DATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_APP_DNA As Global.System.Data.DataColumn
        
        Private columnPATIENT_APP_COUNT As Global.System.Data.DataColumn
        
        Private columnPATIENT_COMMUNITY_CODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_PROV_CHILDID As Global.System.Data.DataColumn
        
        Private columnPATIENT_ATSI_IND As Global.System.Data.DataColumn
        
        Private columnPATIENT_HEPB_BIRTHDOSE_DT As Global.System.Data.DataColumn
        
        Private columnPATIENT_HEPB_BIRTHDOSE_IND As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_UPDATE_DATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARESTATUS_DESC As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_IS_SUCC As Global.System.Data.DataColumn
        
        Private columnPATIENT_BILLTO_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_NO_KNOWN_FAM_HISTORY As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Patient"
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
        Public ReadOnly Property PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MEDICAREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PREF_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PREF_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DOBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DOB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SEXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SEX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_H_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_H_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_W_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_W_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MOBILEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MOBILE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_EMAILColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_EMAIL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_EMERGENCY_CONTACTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_EMERGENCY_CONTACT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_BLOOD_GROUPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_BLOOD_GROUP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MARITAL_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MARITAL_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_OCCUPATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_OCCUPATION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_REG_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FIRST_VISITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FIRST_VISIT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_CR_LIMITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_CR_LIMIT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_COMMENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_COMMENT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PREF_DOCTORColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PREF_DOCTOR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FAMILY_HEADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FAMILY_HEAD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_RELIGIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_RELIGION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ETHNICITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ETHNICITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DRINKINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DRINKING
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PENSION_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PENSION_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_BILLING_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_BILLING_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DECEASEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DECEASED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_CREDIT_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_CREDIT_HISTORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FILE_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FILE_NUMBER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ADDRESS_SAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ADDRESS_SAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ACTIVEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ACTIVE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MEDICARE_VALIDTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_VALIDTO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PENSION_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PENSION_NUMBER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DVA_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DVA_NUMBER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SAFETY_NET_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SAFETY_NET_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_HOSPITAL_UR_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_HOSPITAL_UR_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_WORK_COVER_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_WORK_COVER_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_AUST_CARD_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_AUST_CARD_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MEDICARE_EXTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_EXT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_REG_BY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_REG_BY_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_REG_BY_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_REG_BY_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_REG_BY_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_BY_MI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_AMOUNT_DUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_AMOUNT_DUE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_OCCUPATION_NOTESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_OCCUPATION_NOTES
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SOCIAL_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SOCIAL_HISTORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_S_A_HABIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_S_A_HABIT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_NO_KNOWN_ALLERGYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NO_KNOWN_ALLERGY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SEXUALITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SEXUALITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ELITE_SPORTSPERSONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ELITE_SPORTSPERSON
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NUMBER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_IS_OBSTETRICColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_IS_OBSTETRIC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_NO_KNOWN_MED_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NO_KNOWN_MED_HISTORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FAX_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FAX_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_IS_ADOPTEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_IS_ADOPTED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PREG_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PREG_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DECEASED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DECEASED_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_APP_DNAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_APP_DNA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_APP_COUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_APP_COUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_COMMUNITY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_COMMUNITY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PROV_CHILDIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PROV_CHILDID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ATSI_INDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ATSI_IND
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_HEPB_BIRTHDOSE_DTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_HEPB_BIRTHDOSE_DT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_HEPB_BIRTHDOSE_INDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_HEPB_BIRTHDOSE_IND
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MEDICARE_UPDATE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_UPDATE_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MEDICARESTATUS_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARESTATUS_DESC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MEDICARE_IS_SUCCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE_IS_SUCC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_BILLTO_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_BILLTO_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_NO_KNOWN_FAM_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NO_KNOWN_FAM_HISTORY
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As PatientRow
            Get
                Return CType(Me.Rows(index),PatientRow)
            End Get
        End Property
        
        Public Event PatientRowChanging As PatientRowChangeEventHandler
        
        Public Event PatientRowChanged As PatientRowChangeEventHandler
        
        Public Event PatientRowDeleting As PatientRowChangeEventHandler
        
        Public Event PatientRowDeleted As PatientRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPatientRow(ByVal row As PatientRow)
            Me.Rows.Add(row)
        End Sub
        
    End Class
    
End Class
