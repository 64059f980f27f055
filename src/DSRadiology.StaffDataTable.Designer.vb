Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class staffDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnSTAFF_ID As Global.System.Data.DataColumn
        
        Private columnSTAFF_CODE As Global.System.Data.DataColumn
        
        Private columnSTAFF_PROVIDER_NO As Global.System.Data.DataColumn
        
        Private columnSTAFF_PRESCRIBER_NO As Global.System.Data.DataColumn
        
        Private columnSTAFF_TITLE As Global.System.Data.DataColumn
        
        Private columnSTAFF_FNAME As Global.System.Data.DataColumn
        
        Private columnSTAFF_LNAME As Global.System.Data.DataColumn
        
        Private columnSTAFF_MI As Global.System.Data.DataColumn
        
        Private columnSTAFF_PREF_NAME As Global.System.Data.DataColumn
        
        Private columnSTAFF_DOB As Global.System.Data.DataColumn
        
        Private columnSTAFF_SEX As Global.System.Data.DataColumn
        
        Private columnSTAFF_SPECIALITY As Global.System.Data.DataColumn
        
        Private columnSTAFF_R_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnSTAFF_R_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnSTAFF_R_SUBURB As Global.System.Data.DataColumn
        
        Private columnSTAFF_R_PCODE As Global.System.Data.DataColumn
        
        Private columnSTAFF_R_STATE As Global.System.Data.DataColumn
        
        Private columnSTAFF_R_COUNTRY As Global.System.Data.DataColumn
        
        Private columnSTAFF_P_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnSTAFF_P_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnSTAFF_P_SUBURB As Global.System.Data.DataColumn
        
        Private columnSTAFF_P_PCODE As Global.System.Data.DataColumn
        
        Private columnSTAFF_P_STATE As Global.System.Data.DataColumn
        
        Private columnSTAFF_P_COUNTRY As Global.System.Data.DataColumn
        
        Private columnSTAFF_H_PHONE As Global.System.Data.DataColumn
        
        Private columnSTAFF_W_PHONE As Global.System.Data.DataColumn
        
        Private columnSTAFF_MOBILE As Global.System.Data.DataColumn
        
        Private columnSTAFF_PAGER As Global.System.Data.DataColumn
        
        Private columnSTAFF_EMAIL As Global.System.Data.DataColumn
        
        Private columnSTAFF_EMERGENCY_CONTACT As Global.System.Data.DataColumn
        
        Private columnSTAFF_JOIN_DATE As Global.System.Data.DataColumn
        
        Private columnSTAFF_ABN As Global.System.Data.DataColumn
        
        Private columnSTAFF_BILLING_PREF As Global.System.Data.DataColumn
        
        Private columnSTAFF_DELETED As Global.System.Data.DataColumn
        
        Private columnSTAFF_ADDRESS_SAME As Global.System.Data.DataColumn
        
        Private columnSTAFF_TFN As Global.System.Data.DataColumn
        
        Private columnSTAFF_IS_LOCUM As Global.System.Data.DataColumn
        
        Private columnSTAFF_IS_LOCUM_FOR_ID As Global.System.Data.DataColumn
        
        Private columnSTAFF_BILLING_CODE As Global.System.Data.DataColumn
        
        Private columnSTAFF_CURRENT_AWAY_FROM As Global.System.Data.DataColumn
        
        Private columnSTAFF_CURRENT_AWAY_TO As Global.System.Data.DataColumn
        
        Private columnSTAFF_QUALIFICATION As Global.System.Data.DataColumn
        
        Private columnSTAFF_DONT_SHOW_RESULTS As Global.System.Data.DataColumn
        
        Private columnSTAFF_IS_SIGNED_MANDATORY As Global.System.Data.DataColumn
        
        Private columnSTAFF_IKEY As Global.System.Data.DataColumn
        
        Private columnSTAFF_PROVIDER_TYPE As Global.System.Data.DataColumn
        
        Private columnSTAFF_IS_AGREEMENT_SIGNED As Global.System.Data.DataColumn
        
        Private columnSTAFF_LOCUM_PROVNO As Global.System.Data.DataColumn
        
        Private columnSTAFF_PAYEE_PROV_ID As Global.System.Data.DataColumn
        
        Private columnSTAFF_PAYEE_PROVNO As Global.System.Data.DataColumn
        
        Private columnSTAFF_IS_LMO As Global.System.Data.DataColumn
        
        Private columnSTAFF_PREF_MODULE As Global.System.Data.DataColumn
        
        Private columnSTAFF_PREF_TRANS_MODE As Global.System.Data.DataColumn
        
        Private columnSTAFF_PREF_SERVICE_ID As Global.System.Data.DataColumn
        
        Private columnSTAFF_PREF_SERVICE_ITEM As Global.System.Data.DataColumn
        
        Private columnSTAFF_PREF_VACCINE_ID As Global.System.Data.DataColumn
        
        Private columnSTAFF_PREF_VACCINE_NAME As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "staff"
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
        Public ReadOnly Property STAFF_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PROVIDER_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PROVIDER_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PRESCRIBER_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PRESCRIBER_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_MI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PREF_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PREF_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_DOBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_DOB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_SEXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_SEX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_SPECIALITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_SPECIALITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_R_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_R_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_R_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_R_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_R_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_R_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_R_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_R_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_R_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_R_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_R_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_R_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_P_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_P_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_P_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_P_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_P_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_P_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_P_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_P_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_P_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_P_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_P_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_P_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_H_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_H_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_W_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_W_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_MOBILEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_MOBILE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PAGERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PAGER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_EMAILColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_EMAIL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_EMERGENCY_CONTACTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_EMERGENCY_CONTACT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_JOIN_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_JOIN_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_ABNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_ABN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_BILLING_PREFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_BILLING_PREF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_DELETEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_DELETED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_ADDRESS_SAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_ADDRESS_SAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_TFNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_TFN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_IS_LOCUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_IS_LOCUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_IS_LOCUM_FOR_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_IS_LOCUM_FOR_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_BILLING_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_BILLING_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_CURRENT_AWAY_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_CURRENT_AWAY_FROM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_CURRENT_AWAY_TOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_CURRENT_AWAY_TO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_QUALIFICATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_QUALIFICATION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_DONT_SHOW_RESULTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_DONT_SHOW_RESULTS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_IS_SIGNED_MANDATORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_IS_SIGNED_MANDATORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_IKEYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_IKEY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PROVIDER_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PROVIDER_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_IS_AGREEMENT_SIGNEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_IS_AGREEMENT_SIGNED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_LOCUM_PROVNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_LOCUM_PROVNO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PAYEE_PROV_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PAYEE_PROV_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PAYEE_PROVNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PAYEE_PROVNO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_IS_LMOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_IS_LMO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PREF_MODULEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PREF_MODULE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PREF_TRANS_MODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PREF_TRANS_MODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PREF_SERVICE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PREF_SERVICE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PREF_SERVICE_ITEMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PREF_SERVICE_ITEM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PREF_VACCINE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PREF_VACCINE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_PREF_VACCINE_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_PREF_VACCINE_NAME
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As staffRow
            Get
                Return CType(Me.Rows(index),staffRow)
            End Get
        End Property
        
        Public Event staffRowChanging As staffRowChangeEventHandler
        
        Public Event staffRowChanged As staffRowChangeEventHandler
        
        Public Event staffRowDeleting As staffRowChangeEventHandler
        
        Public Event staffRowDeleted As staffRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddstaffRow(ByVal row As staffRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddstaffRow( _
                    ByVal STAFF_ID As Integer,  _
                    ByVal STAFF_CODE As String,  _
                    ByVal STAFF_PROVIDER_NO As String,  _
                    ByVal STAFF_PRESCRIBER_NO As String,  _
                    ByVal STAFF_TITLE As String,  _
                    ByVal STAFF_FNAME As String,  _
                    ByVal STAFF_LNAME As String,  _
                    ByVal STAFF_MI As String,  _
                    ByVal STAFF_PREF_NAME As String,  _
                    ByVal STAFF_DOB As Date,  _
                    ByVal STAFF_SEX As String,  _
                    ByVal STAFF_SPECIALITY As String,  _
                    ByVal STAFF_R_ADDRESS1 As String,  _
                    ByVal STAFF_R_ADDRESS2 As String,  _
                    ByVal STAFF_R_SUBURB As String,  _
                    ByVal STAFF_R_PCODE As String,  _
                    ByVal STAFF_R_STATE As String,  _
                    ByVal STAFF_R_COUNTRY As String,  _
                    ByVal STAFF_P_ADDRESS1 As String,  _
                    ByVal STAFF_P_ADDRESS2 As String,  _
                    ByVal STAFF_P_SUBURB As String,  _
                    ByVal STAFF_P_PCODE As String,  _
                    ByVal STAFF_P_STATE As String,  _
                    ByVal STAFF_P_COUNTRY As String,  _
                    ByVal STAFF_H_PHONE As String,  _
                    ByVal STAFF_W_PHONE As String,  _
                    ByVal STAFF_MOBILE As String,  _
                    ByVal STAFF_PAGER As String,  _
                    ByVal STAFF_EMAIL As String,  _
                    ByVal STAFF_EMERGENCY_CONTACT As String,  _
                    ByVal STAFF_JOIN_DATE As Date,  _
                    ByVal STAFF_ABN As String,  _
                    ByVal STAFF_BILLING_PREF As String,  _
                    ByVal STAFF_DELETED As String,  _
                    ByVal STAFF_ADDRESS_SAME As String,  _
                    ByVal STAFF_TFN As String,  _
                    ByVal STAFF_IS_LOCUM As String,  _
                    ByVal STAFF_IS_LOCUM_FOR_ID As Integer,  _
                    ByVal STAFF_BILLING_CODE As String,  _
                    ByVal STAFF_CURRENT_AWAY_FROM As Date,  _
                    ByVal STAFF_CURRENT_AWAY_TO As Date,  _
                    ByVal STAFF_QUALIFICATION As String,  _
                    ByVal STAFF_DONT_SHOW_RESULTS As String,  _
                    ByVal STAFF_IS_SIGNED_MANDATORY As String,  _
                    ByVal STAFF_IKEY As String,  _
                    ByVal STAFF_PROVIDER_TYPE As String,  _
                    ByVal STAFF_IS_AGREEMENT_SIGNED As String,  _
                    ByVal STAFF_LOCUM_PROVNO As String,  _
                    ByVal STAFF_PAYEE_PROV_ID As Integer,  _
                    ByVal STAFF_PAYEE_PROVNO As String,  _
                    ByVal STAFF_IS_LMO As String,  _
                    ByVal STAFF_PREF_MODULE As String,  _
                    ByVal STAFF_PREF_TRANS_MODE As String,  _
                    ByVal STAFF_PREF_SERVICE_ID As Integer,  _
                    ByVal STAFF_PREF_SERVICE_ITEM As String,  _
                    ByVal STAFF_PREF_VACCINE_ID As Integer,  _
                    ByVal STAFF_PREF_VACCINE_NAME As String) As staffRow
            Dim rowstaffRow As staffRow = CType(Me.NewRow,staffRow)
            Dim columnValuesArray() As Object = New Object() {STAFF_ID, STAFF_CODE, STAFF_PROVIDER_NO, STAFF_PRESCRIBER_NO, STAFF_TITLE, STAFF_FNAME, STAFF_LNAME, STAFF_MI, STAFF_PREF_NAME, STAFF_DOB, STAFF_SEX, STAFF_SPECIALITY, STAFF_R_ADDRESS1, STAFF_R_ADDRESS2, STAFF_R_SUBURB, STAFF_R_PCODE, STAFF_R_STATE, STAFF_R_COUNTRY, STAFF_P_ADDRESS1, STAFF_P_ADDRESS2, STAFF_P_SUBURB, STAFF_P_PCODE, STAFF_P_STATE, STAFF_P_COUNTRY, STAFF_H_PHONE, STAFF_W_PHONE, STAFF_MOBILE, STAFF_PAGER, STAFF_EMAIL, STAFF_EMERGENCY_CONTACT, STAFF_JOIN_DATE, STAFF_ABN, STAFF_BILLING_PREF, STAFF_DELETED, STAFF_ADDRESS_SAME, STAFF_TFN, STAFF_IS_LOCUM, STAFF_IS_LOCUM_FOR_ID, STAFF_BILLING_CODE, STAFF_CURRENT_AWAY_FROM, STAFF_CURRENT_AWAY_TO, STAFF_QUALIFICATION, STAFF_DONT_SHOW_RESULTS, STAFF_IS_SIGNED_MANDATORY, STAFF_IKEY, STAFF_PROVIDER_TYPE, STAFF_IS_AGREEMENT_SIGNED, STAFF_LOCUM_PROVNO, STAFF_PAYEE_PROV_ID, STAFF_PAYEE_PROVNO, STAFF_IS_LMO, STAFF_PREF_MODULE, STAFF_PREF_TRANS_MODE, STAFF_PREF_SERVICE_ID, STAFF_PREF_SERVICE_ITEM, STAFF_PREF_VACCINE_ID, STAFF_PREF_VACCINE_NAME}
            rowstaffRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowstaffRow)
            Return rowstaffRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As staffDataTable = CType(MyBase.Clone,staffDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New staffDataTable
        End Function
        
    End Class
    
End Class
