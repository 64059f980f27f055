''' <summary>
''' Builds empty, typed DataSets and DataTables that give reports, printouts and search grids their
''' table names and column layouts, and fills a single practice-details row according to module-wide
''' visibility flags. Thirteen of the twenty-two DataSet builders share one shape: a subject table
''' at index 0 whose first column is made its primary key, then an unkeyed PRACTICE table at index
''' 1. The Show* properties are shared module state; callers set them before calling
''' PopulatePracDataset, which reads them together with pracProf and mv_staff to decide which
''' PRACTICE columns receive text. Each builder returns a new instance on every call and none of
''' them reads or changes the flags, so callers own and fill what they get back.
''' </summary>
Public Module ModDatasets
    ''' <summary>
    ''' Backing fields for the Show* properties. As module members they are shared by every caller
    ''' in the process and start as False, so PopulatePracDataset leaves each gated column empty
    ''' until some caller sets the matching flag.
    ''' </summary>
    Private _ShowABN As Boolean
    Private _ShowName As Boolean
    Private _ShowManager As Boolean
    Private _ShowProvider As Boolean
    Private _ShowPhone1 As Boolean
    Private _ShowPhone2 As Boolean
    Private _ShowFax As Boolean
    Private _ShowEmail As Boolean
    Private _ShowWeb As Boolean
    Private _ShowAddress As Boolean
    ''' <summary>
    ''' Country has its own flag, separate from the address flag, so the rest of the address can be
    ''' shown without the country or the country without it.
    ''' </summary>
    Private _ShowCountry As Boolean

    ''' <summary>
    ''' When True, PopulatePracDataset writes PRACTICE_ABN as the text "ABN: " followed by the
    ''' stored number. A blank ABN still leaves the column empty even with the flag on.
    ''' </summary>
    Public Property ShowABN() As Boolean
        Get
            Return _ShowABN
        End Get
        Set(ByVal value As Boolean)
            _ShowABN = value
        End Set
    End Property
    ''' <summary>
    ''' When True and the practice name is not blank, the name is copied into PRACTICE_NAME without
    ''' any prefix.
    ''' </summary>
    Public Property ShowName() As Boolean
        Get
            Return _ShowName
        End Get
        Set(ByVal value As Boolean)
            _ShowName = value
        End Set
    End Property
    ''' <summary>
    ''' When True and the manager value is not blank, it is copied into PRACTICE_MANAGER without any
    ''' prefix.
    ''' </summary>
    Public Property ShowManager() As Boolean
        Get
            Return _ShowManager
        End Get
        Set(ByVal value As Boolean)
            _ShowManager = value
        End Set
    End Property
    ''' <summary>
    ''' Gates the "Provider No: " text, which comes from mv_staff rather than pracProf. Of the table
    ''' layouts built in this module, only GetPracDatatable includes the PRACTICE_PROVIDER column
    ''' that this flag needs.
    ''' </summary>
    Public Property ShowProvider() As Boolean
        Get
            Return _ShowProvider
        End Get
        Set(ByVal value As Boolean)
            _ShowProvider = value
        End Set
    End Property
    ''' <summary>
    ''' When True, a non-blank first phone number goes into PRACTICE_PHONE1 with the prefix "Ph: ".
    ''' For example, "1234" becomes "Ph: 1234".
    ''' </summary>
    Public Property ShowPhone1() As Boolean
        Get
            Return _ShowPhone1
        End Get
        Set(ByVal value As Boolean)
            _ShowPhone1 = value
        End Set
    End Property
    ''' <summary>
    ''' When True, a non-blank second phone number goes into PRACTICE_PHONE2 with the same "Ph: "
    ''' prefix the first phone uses.
    ''' </summary>
    Public Property ShowPhone2() As Boolean
        Get
            Return _ShowPhone2
        End Get
        Set(ByVal value As Boolean)
            _ShowPhone2 = value
        End Set
    End Property
    ''' <summary>
    ''' When True, a non-blank fax number goes into PRACTICE_FAX with the prefix "Fax: ".
    ''' </summary>
    Public Property ShowFax() As Boolean
        Get
            Return _ShowFax
        End Get
        Set(ByVal value As Boolean)
            _ShowFax = value
        End Set
    End Property
    ''' <summary>
    ''' When True, a non-blank email value goes into PRACTICE_EMAIL with the prefix "Email: ".
    ''' </summary>
    Public Property ShowEmail() As Boolean
        Get
            Return _ShowEmail
        End Get
        Set(ByVal value As Boolean)
            _ShowEmail = value
        End Set
    End Property
    ''' <summary>
    ''' When True, a non-blank web value goes into PRACTICE_WEB with the prefix "Web: ".
    ''' </summary>
    Public Property ShowWeb() As Boolean
        Get
            Return _ShowWeb
        End Get
        Set(ByVal value As Boolean)
            _ShowWeb = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this to True allows all five address columns to be filled. Each part is still
    ''' checked for blankness on its own, so an empty second address line stays empty while the
    ''' other parts are written.
    ''' </summary>
    Public Property ShowAddress() As Boolean
        Get
            Return _ShowAddress
        End Get
        Set(ByVal value As Boolean)
            _ShowAddress = value
        End Set
    End Property
    ''' <summary>
    ''' When True, a non-blank country goes into PRACTICE_COUNTRY. This works independently of
    ''' ShowAddress.
    ''' </summary>
    Public Property ShowCountry() As Boolean
        Get
            Return _ShowCountry
        End Get
        Set(ByVal value As Boolean)
            _ShowCountry = value
        End Set
    End Property

#Region "Helper Functions"
    ''' <summary>
    ''' Maps True to "1" and False to "0", producing the string form used for PRACTICE_DEFAULT. Any
    ''' column that must hold a flag as text can take this output; there is no other result and no
    ''' null case, because the parameter is a value type.
    ''' </summary>
    Public Function ConvBoolToDS(ByVal [bool] As Boolean) As String
        If [bool] Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
#End Region

#Region "Get Dataset Functions"
    ''' <summary>
    ''' Returns a DataSet holding one MESSAGES table with seven string columns. It has no primary
    ''' key, so duplicate rows are accepted.
    ''' </summary>
    Public Function GetMessageDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        dt = New DataTable("MESSAGES")
        ' Date and time are held as separate strings, so whatever format the caller writes is what
        ' appears. Sorting or filtering on these columns compares text, not dates.
        dt.Columns.Add("MSGDATE", GetType(String))
        dt.Columns.Add("MSGTIME", GetType(String))
        dt.Columns.Add("SUBJECT", GetType(String))
        dt.Columns.Add("CONTENT", GetType(String))
        dt.Columns.Add("IMPORTANCE", GetType(String))
        dt.Columns.Add("FROM", GetType(String))
        dt.Columns.Add("STAFFCODE", GetType(String))

        ' The table must be added to the DataSet before the DataSet is returned. Consumers that
        ' look tables up by name, such as ds.Tables("MESSAGES"), find it only through this
        ' collection.
        ds.Tables.Add(dt)
        Return ds
    End Function
    ''' <summary>
    ''' Returns a DataSet with one AR table: a text DESCRIPTION column followed by six Double amount
    ''' columns, one for each age bucket plus a total.
    ''' </summary>
    Public Function GetARDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        dt = New DataTable("AR")
        dt.Columns.Add("DESCRIPTION", GetType(String))
        ' CURRENT, ONETHIRTY, THIRTYSIXTY, SIXTYNINETY and NINETYPLUS are plain Double columns. A
        ' value assigned as text is converted when it is stored, and a non-numeric string makes
        ' the assignment throw.
        dt.Columns.Add("CURRENT", GetType(Double))
        dt.Columns.Add("ONETHIRTY", GetType(Double))
        dt.Columns.Add("THIRTYSIXTY", GetType(Double))
        dt.Columns.Add("SIXTYNINETY", GetType(Double))
        dt.Columns.Add("NINETYPLUS", GetType(Double))
        ' TOTAL has no Expression, so it holds only what the caller assigns. Nothing here adds up
        ' the five buckets. For example, buckets of 10, 20, 0, 0 and 5 give a TOTAL of 35 only if
        ' the caller writes 35.
        dt.Columns.Add("TOTAL", GetType(Double))

        ds.Tables.Add(dt)
        Return ds
    End Function
    ''' <summary>
    ''' Builds the family-details dataset: a FAMILY table keyed on PATIENT_ID, followed by a
    ''' PRACTICE table that PopulatePracDataset(ds) can fill. The FAMILY table must stay the first
    ''' table added, because the key constraint below finds it through index 0.
    ''' </summary>
    Public Function GetFamilyDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create FAMILY datasource for family details relation
        dt = New DataTable("FAMILY")
        ' PATIENT_ID must stay the first column. The primary key is taken from Columns(0), so
        ' inserting a column above it would silently key the table on a different field.
        dt.Columns.Add("PATIENT_ID", GetType(Integer))
        dt.Columns.Add("FAMILY_ID", GetType(Integer))
        dt.Columns.Add("PATIENT_MEDICARE", GetType(String))
        dt.Columns.Add("PATIENT_TITLE", GetType(String))
        dt.Columns.Add("PATIENT_FNAME", GetType(String))
        dt.Columns.Add("PATIENT_LNAME", GetType(String))
        dt.Columns.Add("PATIENT_MI", GetType(String))
        dt.Columns.Add("PATIENT_PREF_NAME", GetType(String))
        ' PATIENT_DOB is typed Date while AGE is a string. Any age shown comes from whatever text
        ' the caller stores, not from this date.
        dt.Columns.Add("PATIENT_DOB", GetType(Date))
        dt.Columns.Add("PATIENT_FAMILY_HEAD", GetType(String))
        dt.Columns.Add("AGE", GetType(String))
        dt.Columns.Add("PATIENT_NUMBER", GetType(Integer))
        ' Each of the ten SHOW_PRAC_* columns is a per-row string field, separate from the
        ' module's Show* flags. Nothing in this module copies the flags into them. There is no
        ' SHOW_PRAC_PROVIDER column, even though a ShowProvider flag exists.
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        ' The four CURR_PATIENT_* name columns repeat on every row, so each row carries the same
        ' name parts of the patient the report is about.
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' The last argument of True turns this unique constraint into the table's primary key.
        ' PATIENT_ID then rejects nulls, adding a second row with the same PATIENT_ID throws
        ' ConstraintException, and Rows.Find can locate rows by ID.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This PRACTICE layout matches GetPracDatatable except that it has no PRACTICE_PROVIDER
        ' column. No key is set, so each call to PopulatePracDataset appends another row rather
        ' than replacing the existing one.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ' The PRACTICE table is second in the collection, so code that reaches it by position uses
        ' index 1. PopulatePracDataset(ds) looks it up by the name "PRACTICE" instead.
        ds.Tables.Add(dt)

        Return ds

    End Function
    ''' <summary>
    ''' Same two-table shape as GetFamilyDataset, with APPOINTMENT as the keyed subject table at
    ''' index 0 and PRACTICE at index 1.
    ''' </summary>
    Public Function GetAppDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create Appointment datasource for apppointment details relation
        dt = New DataTable("APPOINTMENT")
        ' APPOINTMENT_ID is first, so it becomes the primary key. Two rows with the same
        ' appointment ID cannot both be added.
        dt.Columns.Add("APPOINTMENT_ID", GetType(Integer))
        ' APPOINTMENT_FOR_DATE is a Date column, so time of day is kept along with the date if the
        ' caller supplies it.
        dt.Columns.Add("APPOINTMENT_FOR_DATE", GetType(Date))
        dt.Columns.Add("APPOINTMENT_DOCTOR_CODE", GetType(String))
        dt.Columns.Add("APPOINTMENT_DOCTOR_TITLE", GetType(String))
        dt.Columns.Add("APPOINTMENT_DOCTOR_LNAME", GetType(String))
        dt.Columns.Add("APPOINTMENT_DOCTOR_FNAME", GetType(String))
        dt.Columns.Add("APPOINTMENT_DOCTOR_MI", GetType(String))
        dt.Columns.Add("APPOINTMENT_PROCEDURE", GetType(String))
        ' APPOINTMENT_HAS_INVENTORY is stored as text rather than Boolean, so its meaning depends
        ' on the values the caller chooses to write.
        dt.Columns.Add("APPOINTMENT_HAS_INVENTORY", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This is identical to the key step in GetFamilyDataset. Index 0 refers to APPOINTMENT
        ' only because no other table was added before it.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' A fresh PRACTICE table is built for this DataSet. A DataTable can belong to only one
        ' DataSet, so the tables cannot be shared between builders.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)

        Return ds

    End Function

    ''' <summary>
    ''' Builds a keyed RECALL table followed by a PRACTICE table, giving the same two-table shape as
    ''' the other report builders.
    ''' </summary>
    Public Function GetRecallDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create Recall datasource for apppointment details relation
        dt = New DataTable("RECALL")
        ' RECALL_ID heads the column list and so becomes the primary key through Columns(0) below.
        dt.Columns.Add("RECALL_ID", GetType(Integer))
        ' Creation and due dates are both typed Date, so comparing them, for example due minus
        ' created, works on real dates rather than on text.
        dt.Columns.Add("RECALL_CREATE_DATE", GetType(Date))
        dt.Columns.Add("RECALL_DUE_DATE", GetType(Date))
        dt.Columns.Add("RECALL_NAME", GetType(String))
        dt.Columns.Add("RECALL_REASON", GetType(String))
        dt.Columns.Add("RECALL_VISIT_COMPLETE", GetType(String))
        dt.Columns.Add("RECALL_IS_ACTIVE", GetType(String))
        ' The doctor is held twice: as an Integer ID and as a string code. Nothing here keeps the
        ' two consistent.
        dt.Columns.Add("RECALL_DOCTORID", GetType(Integer))
        dt.Columns.Add("RECALL_DOCTORCODE", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This turns RECALL_ID into the primary key, so duplicates and nulls are rejected when
        ' rows are added.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' The PRACTICE column set is the same as in the other report builders and has no provider
        ' column. PopulatePracDataset therefore skips the provider number for this table.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)


        Return ds

    End Function

    ''' <summary>
    ''' Builds a keyed BILL table followed by a PRACTICE table. Amounts use Single, while the AR
    ''' dataset uses Double.
    ''' </summary>
    Public Function GetBillDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create Bill datasource for apppointment details relation
        dt = New DataTable("BILL")
        ' BILL_ID is the first column and therefore the key, so each bill appears at most once.
        dt.Columns.Add("BILL_ID", GetType(Integer))
        dt.Columns.Add("BILL_INVOICE_NO", GetType(String))
        dt.Columns.Add("BILL_DATE", GetType(Date))
        dt.Columns.Add("BILL_TO", GetType(String))
        dt.Columns.Add("BILL_DRAWN_BY_CODE", GetType(String))
        ' Paid and total amounts are Single. Single carries about seven significant digits, so a
        ' value such as 12345.678 is stored as roughly 12345.68.
        dt.Columns.Add("BILL_PAID_AMOUNT", GetType(Single))
        dt.Columns.Add("BILL_TOTAL", GetType(Single))
        ' BILL_PRINTED is stored as text, not Boolean, so it holds whatever marker string the
        ' caller writes.
        dt.Columns.Add("BILL_PRINTED", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes BILL_ID the primary key of BILL, so adding a duplicate bill ID throws
        ' ConstraintException.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout, with sixteen columns from PRACTICE_ID to
        ' PRACTICE_DEFAULT and no primary key.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)

        Return ds

    End Function

    ''' <summary>
    ''' Builds an ALLERGY table keyed on ALLERGY_ID, followed by the standard PRACTICE table.
    ''' </summary>
    Public Function GetAllergyDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        dt = New DataTable("ALLERGY")
        ' ALLERGY_ID must remain the first column, because it is picked up as the key by position.
        dt.Columns.Add("ALLERGY_ID", GetType(Integer))
        dt.Columns.Add("ALLERGY_NAME", GetType(String))
        ' Reaction and warnings are free-text string columns with no length or content limits set.
        dt.Columns.Add("ALLERGY_REACTION", GetType(String))
        dt.Columns.Add("ALLERGY_WARNINGS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes ALLERGY_ID the primary key, so one row per allergy record can be located with
        ' Rows.Find.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' A new PRACTICE table is created for this DataSet; it is not shared with any other
        ' dataset.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)


        Return ds

    End Function

    ''' <summary>
    ''' The subject table here is named PATIENT and is keyed on PATIENT_ID, so a single call can
    ''' hold at most one row per patient for the occupation and social details.
    ''' </summary>
    Public Function GetOccDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        dt = New DataTable("PATIENT")
        ' PATIENT_ID comes first and is the key. Two rows for the same patient cannot both be
        ' added.
        dt.Columns.Add("PATIENT_ID", GetType(Integer))
        dt.Columns.Add("PATIENT_OCCUPATION", GetType(String))
        dt.Columns.Add("PATIENT_OCCUPATION_NOTES", GetType(String))
        ' The social history, dwelling, employment, family, household, marital and skill-level
        ' details are all held as strings.
        dt.Columns.Add("PATIENT_SOCIAL_HISTORY", GetType(String))
        dt.Columns.Add("PATIENT_DWELLING", GetType(String))
        dt.Columns.Add("PATIENT_EMPLOYMENT", GetType(String))
        dt.Columns.Add("PATIENT_FAMILY", GetType(String))
        dt.Columns.Add("PATIENT_HOUSEHOLD", GetType(String))
        dt.Columns.Add("PATIENT_MARITAL", GetType(String))
        dt.Columns.Add("PATIENT_SKILLLEVEL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes PATIENT_ID the primary key of the PATIENT table, which is at index 0.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout and has no provider column.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)


        Return ds

    End Function

    ''' <summary>
    ''' Builds the smoking and alcohol table PATIENT_S_A_HABIT, keyed on its first column, followed
    ''' by the standard PRACTICE table.
    ''' </summary>
    Public Function GetTobaccoDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create Tobacco /alchol datasource for apppointment details relation
        dt = New DataTable("PATIENT_S_A_HABIT")
        ' PATIENT_S_A_HABIT_ID is the key. The table holds habit records, not patients, so a
        ' patient may appear in more than one row.
        dt.Columns.Add("PATIENT_S_A_HABIT_ID", GetType(Integer))
        dt.Columns.Add("PATIENT_SMOKING_HABIT", GetType(String))
        dt.Columns.Add("PATIENT_SMOKING_FREQUENCY", GetType(String))
        ' The daily count is an Integer. Assigning a fractional or non-numeric value makes the
        ' column conversion round or throw, rather than storing the raw text.
        dt.Columns.Add("PATIENT_SMOKING_NO_IN_DAY", GetType(Integer))
        ' The year commenced is a string, while the quit date and last quit attempt are typed Date
        ' columns.
        dt.Columns.Add("PATIENT_SMOKING_YR_COMMENCED", GetType(String))
        dt.Columns.Add("PATIENT_SMOKING_QUIT_DATE", GetType(Date))
        dt.Columns.Add("PATIENT_SMOKING_ASSESSMENT_STG", GetType(String))
        dt.Columns.Add("PATIENT_SMOKING_LASTQUIT_ATMPT", GetType(Date))
        ' Abstinence is a Single number with its unit held separately, so a value such as 3 with
        ' the unit "months" needs both columns to be read correctly.
        dt.Columns.Add("PATIENT_SMOKING_ABSTINENCE", GetType(Single))
        dt.Columns.Add("PATIENT_SMOKING_ABSTINENCE_UNIT", GetType(String))
        dt.Columns.Add("PATIENT_SMOKING_COMMENTS", GetType(String))
        dt.Columns.Add("PATIENT_ALCOHOL_ASSESSMENT_DT", GetType(Date))
        dt.Columns.Add("PATIENT_ALCOHOL_CONSUMPTION", GetType(String))
        dt.Columns.Add("PATIENT_ALCOHOL_SIXPLUS_CONS", GetType(String))
        ' The number of standard drinks is an Integer, while the neighbouring consumption and
        ' six-plus fields are strings.
        dt.Columns.Add("PATIENT_ALCOHOL_NO_STD_DRINKS", GetType(Integer))
        dt.Columns.Add("PATIENT_ALCOHOL_CONCERNED", GetType(String))
        dt.Columns.Add("PATIENT_ALCOHOL_COMMENTS", GetType(String))
        dt.Columns.Add("PATIENT_SUBSTANCE_ABUSE", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes PATIENT_S_A_HABIT_ID the primary key of the habit table.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout. PopulatePracDataset(ds) finds it by name, not by
        ' position.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)


        Return ds

    End Function

    ''' <summary>
    ''' Builds a MEDICAL_HISTORY table keyed on MEDICAL_HISTORY_ID, followed by the standard
    ''' PRACTICE table.
    ''' </summary>
    Public Function GetMEDDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create Med datasource for apppointment details relation
        dt = New DataTable("MEDICAL_HISTORY")
        ' MEDICAL_HISTORY_ID heads the table and becomes the key by position.
        dt.Columns.Add("MEDICAL_HISTORY_ID", GetType(Integer))
        ' The year is text, while the date recorded and date of problem are typed Date columns.
        ' The year is not derived from either date.
        dt.Columns.Add("MEDICAL_HISTORY_YEAR", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_DATE_RECORDED", GetType(Date))
        dt.Columns.Add("MEDICAL_HISTORY_DATE_OF_PROBLEM", GetType(Date))
        dt.Columns.Add("MEDICAL_HISTORY_PERIOD", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_AGE", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_SIDE", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_PROBLEMS", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_HEREDITARY", GetType(String))
        ' The confidential, surgical and active markers are text columns, so any filtering on them
        ' matches the exact strings the caller stores.
        dt.Columns.Add("MEDICAL_HISTORY_CONFIDENTIAL", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_IS_SURGICAL", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_IS_ACTIVE", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_NOTES", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_FAMILY_DETAILS", GetType(String))
        dt.Columns.Add("MEDICAL_HISTORY_MEDICAL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes MEDICAL_HISTORY_ID the primary key. Duplicate history IDs are rejected on
        ' insert.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout, the same sixteen columns as the other report
        ' builders.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)

        Return ds

    End Function
    ''' <summary>
    ''' Builds a FAMILY_HISTORY table that mirrors the MEDICAL_HISTORY layout under a
    ''' FAMILY_HISTORY_ prefix and adds paternal and maternal columns, followed by the standard
    ''' PRACTICE table.
    ''' </summary>
    Public Function GetFAMDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create Fam datasource for apppointment details relation
        dt = New DataTable("FAMILY_HISTORY")
        ' FAMILY_HISTORY_ID is first and so becomes the key.
        dt.Columns.Add("FAMILY_HISTORY_ID", GetType(Integer))
        dt.Columns.Add("FAMILY_HISTORY_YEAR", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_DATE_RECORDED", GetType(Date))
        dt.Columns.Add("FAMILY_HISTORY_DATE_OF_PROBLEM", GetType(Date))
        dt.Columns.Add("FAMILY_HISTORY_PERIOD", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_AGE", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_SIDE", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_PROBLEMS", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_HEREDITARY", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_CONFIDENTIAL", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_IS_SURGICAL", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_IS_ACTIVE", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_NOTES", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_FAMILY_DETAILS", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_MEDICAL", GetType(String))
        ' The paternal and maternal columns are the only two fields this table has beyond the
        ' medical-history layout. Both are strings.
        dt.Columns.Add("FAMILY_HISTORY_PATERNAL", GetType(String))
        dt.Columns.Add("FAMILY_HISTORY_MATERNAL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes FAMILY_HISTORY_ID the primary key of FAMILY_HISTORY.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout, with no primary key and no provider column.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)

        Return ds

    End Function
    ''' <summary>
    ''' Builds an IMMUNISATION table whose columns use the PVCP_ prefix and which is keyed on
    ''' PVCP_ID, followed by the standard PRACTICE table.
    ''' </summary>
    Public Function GetIMMDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        ' create Imm datasource 
        dt = New DataTable("IMMUNISATION")
        ' PVCP_ID is first and therefore the key. The table name IMMUNISATION differs from the
        ' column prefix, so lookups must use "IMMUNISATION".
        dt.Columns.Add("PVCP_ID", GetType(Integer))
        dt.Columns.Add("PVCP_VM_NAME", GetType(String))
        dt.Columns.Add("PVCP_VACCINATED_BY_CODE", GetType(String))
        ' The due, completed and expired dates are Date columns. The age in months is held as a
        ' string, and the sequence is an Integer.
        dt.Columns.Add("PVCP_DATE_DUE", GetType(Date))
        dt.Columns.Add("PVCP_DATE_COMPLETED", GetType(Date))
        dt.Columns.Add("PVCP_STATUS", GetType(String))
        dt.Columns.Add("PVCP_SITE", GetType(String))
        dt.Columns.Add("PVCP_SEQUENCE", GetType(Integer))
        dt.Columns.Add("PVCP_BATCH_NO", GetType(String))
        dt.Columns.Add("PVCP_COMMENT", GetType(String))
        dt.Columns.Add("PVCP_VM_AGE_IN_MONTHS", GetType(String))
        dt.Columns.Add("PVCP_DATE_EXPIRED", GetType(Date))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes PVCP_ID the primary key of IMMUNISATION.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for healthsummary main report

        dt = New DataTable("PRACTICE")
        ' This table has the same sixteen PRACTICE columns as the other report builders.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)


        Return ds

    End Function

    ''' <summary>
    ''' Builds an ADDRESSBOOK table keyed on AB_ID, followed by the standard PRACTICE table. It is
    ''' the widest subject table in this module.
    ''' </summary>
    Public Function GetAddDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        dt = New DataTable("ADDRESSBOOK")
        ' AB_ID must stay first, because it is the key. STAFF_ID and STAFF_CODE follow it and are
        ' not constrained.
        dt.Columns.Add("AB_ID", GetType(Integer))
        dt.Columns.Add("STAFF_ID", GetType(Integer))
        dt.Columns.Add("STAFF_CODE", GetType(String))
        dt.Columns.Add("AB_TITLE", GetType(String))
        dt.Columns.Add("AB_FNAME", GetType(String))
        dt.Columns.Add("AB_LNAME", GetType(String))
        dt.Columns.Add("AB_MI", GetType(String))
        dt.Columns.Add("AB_COMPANY", GetType(String))
        dt.Columns.Add("AB_PREF_NAME", GetType(String))
        dt.Columns.Add("AB_CATEGORY", GetType(String))
        dt.Columns.Add("AB_ADDRESS1", GetType(String))
        dt.Columns.Add("AB_ADDRESS2", GetType(String))
        dt.Columns.Add("AB_SUBURB", GetType(String))
        dt.Columns.Add("AB_PCODE", GetType(String))
        dt.Columns.Add("AB_STATE", GetType(String))
        dt.Columns.Add("AB_COUNTRY", GetType(String))
        dt.Columns.Add("AB_H_PHONE", GetType(String))
        dt.Columns.Add("AB_W_PHONE", GetType(String))
        dt.Columns.Add("AB_MOBILE", GetType(String))
        dt.Columns.Add("AB_PAGER", GetType(String))
        dt.Columns.Add("AB_EMAIL", GetType(String))
        dt.Columns.Add("AB_FAX", GetType(String))
        ' The deleted and private markers are strings, so any consumer must compare them against
        ' the exact values the caller writes.
        dt.Columns.Add("AB_DELETED", GetType(String))
        dt.Columns.Add("AB_PRIVATE", GetType(String))
        dt.Columns.Add("AB_PROV_NO", GetType(String))
        dt.Columns.Add("AB_AFTER_HOUR", GetType(String))
        dt.Columns.Add("AB_SECOND_ADDRESS1", GetType(String))
        dt.Columns.Add("AB_SECOND_ADDRESS2", GetType(String))
        dt.Columns.Add("AB_SECOND_SUBURB", GetType(String))
        dt.Columns.Add("AB_SECOND_PCODE", GetType(String))
        dt.Columns.Add("AB_SECOND_STATE", GetType(String))
        dt.Columns.Add("AB_SECOND_COUNTRY", GetType(String))
        dt.Columns.Add("AB_NOTES", GetType(String))
        dt.Columns.Add("AB_COMPANY_ABN", GetType(String))
        dt.Columns.Add("AB_WEBSITE", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes AB_ID the primary key of ADDRESSBOOK.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for healthsummary main report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout and has no provider column.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)


        Return ds

    End Function

    ''' <summary>
    ''' Builds a CORRESPOND table keyed on PATIENT_CORRESPONDENCE_ID, followed by the standard
    ''' PRACTICE table.
    ''' </summary>
    Public Function GetCorrDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        dt = New DataTable("CORRESPOND")
        ' The correspondence ID is first and is the key, so the patient ID that follows it may
        ' repeat across rows.
        dt.Columns.Add("PATIENT_CORRESPONDENCE_ID", GetType(Integer))
        dt.Columns.Add("PATIENT_ID", GetType(Integer))
        dt.Columns.Add("PATIENT_CORRESPONDENCE_TYPE", GetType(String))
        dt.Columns.Add("STAFF_ID", GetType(Integer))
        ' The correspondence date is a string here, while the other subject tables use Date. It
        ' therefore keeps the caller's text format, and ordering on it is by characters.
        dt.Columns.Add("PATIENT_CORRESPONDENCE_DATE", GetType(String))
        dt.Columns.Add("PATIENT_CORRESPOND_IS_LETTER", GetType(String))
        dt.Columns.Add("P_C_SAVED_BY_CODE", GetType(String))
        dt.Columns.Add("PATIENT_CORRESPONDENCE_SUBJECT", GetType(String))
        dt.Columns.Add("P_C_IS_ACTIVE", GetType(String))
        ' The file name and document type are plain text columns. No file is opened or checked
        ' here.
        dt.Columns.Add("P_C_FILE_NAME", GetType(String))
        dt.Columns.Add("P_C_DOCUMENT_TYPE", GetType(String))
        dt.Columns.Add("PATIENT_CORRESPONDENCE_NOTES", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes PATIENT_CORRESPONDENCE_ID the primary key of CORRESPOND.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout with its sixteen columns.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)


        Return ds

    End Function

    ''' <summary>
    ''' Builds an ENCOUNTER table keyed on PATIENT_E_ID, followed by the standard PRACTICE table.
    ''' </summary>
    Public Function GetEncDataset() As DataSet
        Dim dt As DataTable
        Dim ds As DataSet

        ds = New DataSet()

        dt = New DataTable("ENCOUNTER")
        ' PATIENT_E_ID is the key. PATIENT_ID may repeat, so one patient can have many encounter
        ' rows.
        dt.Columns.Add("PATIENT_E_ID", GetType(Integer))
        dt.Columns.Add("PATIENT_ID", GetType(Integer))
        ' The encounter date is typed Date, and the staff member is recorded by code only.
        dt.Columns.Add("PATIENT_E_DATE", GetType(Date))
        dt.Columns.Add("PATIENT_E_STAFF_CODE", GetType(String))
        dt.Columns.Add("PATIENT_E_NOTES", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ABN", GetType(String))
        dt.Columns.Add("SHOW_PRAC_NAME", GetType(String))
        dt.Columns.Add("SHOW_PRAC_MANAGER", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE1", GetType(String))
        dt.Columns.Add("SHOW_PRAC_PHONE2", GetType(String))
        dt.Columns.Add("SHOW_PRAC_FAX", GetType(String))
        dt.Columns.Add("SHOW_PRAC_EMAIL", GetType(String))
        dt.Columns.Add("SHOW_PRAC_WEB", GetType(String))
        dt.Columns.Add("SHOW_PRAC_ADDRESS", GetType(String))
        dt.Columns.Add("SHOW_PRAC_COUNTRY", GetType(String))
        dt.Columns.Add("CURR_PATIENT_TITLE", GetType(String))
        dt.Columns.Add("CURR_PATIENT_FNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_LNAME", GetType(String))
        dt.Columns.Add("CURR_PATIENT_MI", GetType(String))

        ds.Tables.Add(dt)
        ' This makes PATIENT_E_ID the primary key of ENCOUNTER.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        'create prac datasets for patientprofile sub report

        dt = New DataTable("PRACTICE")
        ' This is the standard PRACTICE layout and has no provider column.
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))

        ds.Tables.Add(dt)

        Return ds

    End Function

    ''' <summary>
    ''' Returns a standalone PRACTICE table with the sixteen standard columns plus
    ''' PRACTICE_PROVIDER. It is the only PRACTICE layout in this module that lets
    ''' PopulatePracDataset write the provider number.
    ''' </summary>
    Public Function GetPracDatatable() As DataTable
        Dim dt As DataTable

        dt = New DataTable("PRACTICE")
        dt.Columns.Add("PRACTICE_ID", GetType(Integer))
        dt.Columns.Add("PRACTICE_ABN", GetType(String))
        dt.Columns.Add("PRACTICE_NAME", GetType(String))
        dt.Columns.Add("PRACTICE_MANAGER", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS1", GetType(String))
        dt.Columns.Add("PRACTICE_ADDRESS2", GetType(String))
        dt.Columns.Add("PRACTICE_SUBURB", GetType(String))
        dt.Columns.Add("PRACTICE_STATE", GetType(String))
        dt.Columns.Add("PRACTICE_PCODE", GetType(String))
        dt.Columns.Add("PRACTICE_COUNTRY", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE1", GetType(String))
        dt.Columns.Add("PRACTICE_PHONE2", GetType(String))
        dt.Columns.Add("PRACTICE_FAX", GetType(String))
        dt.Columns.Add("PRACTICE_EMAIL", GetType(String))
        dt.Columns.Add("PRACTICE_WEB", GetType(String))
        dt.Columns.Add("PRACTICE_DEFAULT", GetType(String))
        ' This extra column is what the ShowProvider check in PopulatePracDataset looks for.
        ' Without it, the provider text is skipped rather than raising an error.
        dt.Columns.Add("PRACTICE_PROVIDER", GetType(String))

        ' The table is returned without being attached to any DataSet. A caller can add it to
        ' exactly one DataSet, and adding the same instance to a second DataSet throws.
        Return dt
    End Function
    ''' <summary>
    ''' Wraps a fresh provider-capable PRACTICE table in a new DataSet, so PopulatePracDataset(ds)
    ''' can find it by name and fill it.
    ''' </summary>
    Public Function GetPracDataset() As DataSet
        Dim ds As DataSet

        ds = New DataSet()

        ' Each call builds a new table through GetPracDatatable, so no two DataSets returned here
        ' share a table.
        ds.Tables.Add(GetPracDatatable)

        Return ds
    End Function

    ''' <summary>
    ''' Appends one practice row to dt and returns dt itself. dt must already contain every
    ''' PRACTICE_* column written below, apart from PRACTICE_PROVIDER, because setting a missing
    ''' column by name throws. For example, with only ShowName and ShowPhone1 on, a name of "Example
    ''' Clinic", a phone of "1234" and isDefault True, the row holds the ID, "Example Clinic", "Ph:
    ''' 1234" and "1", and every other column stays DBNull.
    ''' </summary>
    Public Function PopulatePracDataset(ByVal dt As DataTable) As DataTable
        Dim dr As DataRow

        ' NewRow gives a detached row whose columns all start as DBNull. It belongs to the table
        ' only after Rows.Add further down, so any column left unset reaches the report as null.
        dr = dt.NewRow

        'fill the empty datarow
        dr.Item("PRACTICE_ID") = pracProf.ID
        ' Every optional column needs both its flag on and a non-blank value. Either condition
        ' failing leaves that column DBNull rather than an empty string.
        If ShowABN Then
            ' The "ABN: " label is joined with + here, while the other labelled fields below use
            ' &. Both produce the same text for string operands.
            If Not isBlank(pracProf.ABN) Then dr.Item("PRACTICE_ABN") = "ABN: " + pracProf.ABN
        End If
        If ShowName Then
            If Not isBlank(pracProf.Name) Then dr.Item("PRACTICE_NAME") = pracProf.Name
        End If
        If ShowManager Then
            If Not isBlank(pracProf.Manager) Then dr.Item("PRACTICE_MANAGER") = pracProf.Manager
        End If
        If ShowAddress Then
            If Not NameFunctions.isBlank(pracProf.Address.addr1) Then dr.Item("PRACTICE_ADDRESS1") = pracProf.Address.addr1
        End If
        If ShowAddress Then
            If Not NameFunctions.isBlank(pracProf.Address.addr2) Then dr.Item("PRACTICE_ADDRESS2") = pracProf.Address.addr2
        End If
        If ShowAddress Then
            If Not NameFunctions.isBlank(pracProf.Address.suburb) Then dr.Item("PRACTICE_SUBURB") = pracProf.Address.suburb
        End If
        If ShowAddress Then
            If Not NameFunctions.isBlank(pracProf.Address.state) Then dr.Item("PRACTICE_STATE") = pracProf.Address.state
        End If
        If ShowAddress Then
            If Not NameFunctions.isBlank(pracProf.Address.pCode) Then dr.Item("PRACTICE_PCODE") = pracProf.Address.pCode
        End If
        ' Country is gated by ShowCountry alone, not by ShowAddress, so it can appear without the
        ' rest of the address.
        If ShowCountry Then
            If Not NameFunctions.isBlank(pracProf.Address.country) Then dr.Item("PRACTICE_COUNTRY") = pracProf.Address.country
        End If
        If ShowPhone1 Then
            ' The phone, fax, email and web fields each get a short label in front of the value.
            ' The stored text is the label plus the value, so a consumer should not add its own
            ' label again.
            If Not isBlank(pracProf.Phone1) Then dr.Item("PRACTICE_PHONE1") = "Ph: " & pracProf.Phone1
        End If
        If ShowPhone2 Then
            If Not isBlank(pracProf.Phone2) Then dr.Item("PRACTICE_PHONE2") = "Ph: " & pracProf.Phone2
        End If
        If ShowFax Then
            If Not isBlank(pracProf.Fax) Then dr.Item("PRACTICE_FAX") = "Fax: " & pracProf.Fax
        End If
        If ShowEmail Then
            If Not isBlank(pracProf.Email) Then dr.Item("PRACTICE_EMAIL") = "Email: " & pracProf.Email
        End If
        If ShowWeb Then
            If Not NameFunctions.isBlank(pracProf.Web) Then dr.Item("PRACTICE_WEB") = "Web: " & pracProf.Web
        End If
        ' The provider number is read from mv_staff, not pracProf. On a table without a
        ' PRACTICE_PROVIDER column, the provider number is skipped.
        If ShowProvider AndAlso dt.Columns.Contains("PRACTICE_PROVIDER") Then
            ' The provider number appears with the prefix "Provider No: ". Its source is mv_staff,
            ' which is separate from the practice data in pracProf.
            If Not NameFunctions.isBlank(mv_staff.ProvNo) Then dr.Item("PRACTICE_PROVIDER") = "Provider No: " & mv_staff.ProvNo
        End If
        ' PRACTICE_DEFAULT is always written, whatever the flags say, as "1" or "0" through
        ' ConvBoolToDS.
        dr.Item("PRACTICE_DEFAULT") = ConvBoolToDS(pracProf.isDefault)

        'add datarow to the datatable
        dt.Rows.Add(dr)
        ' AcceptChanges marks the new row Unchanged rather than Added. Anything that later looks
        ' only at added or modified rows, such as GetChanges or a data adapter update, will not
        ' pick it up.
        dr.AcceptChanges()

        ' The same table instance that was passed in is returned, now with one more row. Calling
        ' the method twice appends two rows, because nothing removes the earlier one.
        Return dt
    End Function

    ''' <summary>
    ''' Fills the PRACTICE table inside ds and returns the same DataSet. The table must be named
    ''' "PRACTICE", because the name is the only way it is located.
    ''' </summary>
    Public Function PopulatePracDataset(ByVal ds As DataSet) As DataSet
        Dim dt As DataTable

        ' The lookup by name returns Nothing when ds has no PRACTICE table, and the call on the
        ' next line would then fail on that missing reference.
        dt = ds.Tables("PRACTICE")
        ' The returned table is ignored, because the row has already been added to the very table
        ' that ds holds.
        PopulatePracDataset(dt)

        ' This commits pending changes in every table of ds, not just PRACTICE, so rows the caller
        ' added earlier to the subject table also become Unchanged.
        ds.AcceptChanges()

        Return ds
    End Function


#Region "Pathology Results"
    ''' <summary>
    ''' Returns a DataSet with one unkeyed PATHOLOGY table that holds patient, request and doctor
    ''' fields on a single row, plus a binary barcode column.
    ''' </summary>
    Public Function GetPathologyDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        dt = New DataTable("PATHOLOGY")
        dt.Columns.Add("MEDICARE", GetType(String))
        dt.Columns.Add("DVA", GetType(String))
        dt.Columns.Add("PATIENTLASTNAME", GetType(String))
        dt.Columns.Add("PATIENTFIRSTNAME", GetType(String))
        dt.Columns.Add("PATIENTMIDDLENAME", GetType(String))
        dt.Columns.Add("PATIENTSEX", GetType(String))
        dt.Columns.Add("PATIENTADDRESS1", GetType(String))
        dt.Columns.Add("PATIENTADDRESS2", GetType(String))
        dt.Columns.Add("PATIENTSUBURB", GetType(String))
        dt.Columns.Add("PATIENTPCODE", GetType(String))
        dt.Columns.Add("PATIENTSTATE", GetType(String))
        dt.Columns.Add("PATIENTCOUNTRY", GetType(String))
        dt.Columns.Add("PATIENTFILENO", GetType(String))
        ' The date of birth and CURRENTDATE are DateTime values, while phone numbers and postcodes
        ' are kept as strings so leading zeros survive.
        dt.Columns.Add("PATIENTDOB", GetType(DateTime))
        dt.Columns.Add("PATIENTHOMEPHONE", GetType(String))
        dt.Columns.Add("PATIENTBUSINESSPHONE", GetType(String))
        dt.Columns.Add("TESTS", GetType(String))
        dt.Columns.Add("OBSERVATIONS", GetType(String))
        dt.Columns.Add("NOTES", GetType(String))
        dt.Columns.Add("URGENT", GetType(String))
        dt.Columns.Add("CURRENTDATE", GetType(DateTime))
        dt.Columns.Add("COPYTO", GetType(String))
        dt.Columns.Add("DOCTORTITLE", GetType(String))
        dt.Columns.Add("DOCTORNAME", GetType(String))
        dt.Columns.Add("DOCTORPROVIDER", GetType(String))
        dt.Columns.Add("DOCTORADDRESS1", GetType(String))
        dt.Columns.Add("DOCTORADDRESS2", GetType(String))
        dt.Columns.Add("DOCTORSUBURB", GetType(String))
        dt.Columns.Add("DOCTORPCODE", GetType(String))
        dt.Columns.Add("DOCTORSTATE", GetType(String))
        dt.Columns.Add("DOCTORCOUNTRY", GetType(String))
        dt.Columns.Add("DOCTORPHONE", GetType(String))
        ' Barcode holds a raw byte array. Nothing here creates or checks its content; it carries
        ' whatever bytes the caller assigns.
        dt.Columns.Add("Barcode", GetType(Byte()))

        ds.Tables.Add(dt)
        Return ds
    End Function

    ''' <summary>
    ''' Builds a summary table of result headers, PATHOLOGYSUMMARIZED, keyed on RESULTID, and a
    ''' RESULTS table of individual observations that share the same RESULTID values.
    ''' </summary>
    Public Function GetPathologySummarisedDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        ' PATHOLOGYSUMMARIZED is the first table added, so Tables(0) in the key step refers to it.
        dt = New DataTable("PATHOLOGYSUMMARIZED")
        dt.Columns.Add("RESULTID", GetType(Integer))
        dt.Columns.Add("PATIENTNAME", GetType(String))
        dt.Columns.Add("DOB", GetType(DateTime))
        dt.Columns.Add("SEX", GetType(String))
        dt.Columns.Add("MEDICARE", GetType(String))
        dt.Columns.Add("MEDICAREEXT", GetType(String))
        dt.Columns.Add("REQUESTNAME", GetType(String))
        dt.Columns.Add("DOCTOR", GetType(String))
        dt.Columns.Add("PROVIDERNO", GetType(String))
        dt.Columns.Add("MESSAGECONTROLID", GetType(String))
        ' OBSDATE is text, while DOB is a DateTime.
        dt.Columns.Add("OBSDATE", GetType(String))
        dt.Columns.Add("CUSTOMSTATUS", GetType(String))
        dt.Columns.Add("PRIORITY", GetType(String))
        dt.Columns.Add("PITT", GetType(String))
        ' RESULTCOUNT has no expression and no relation behind it, so it does not count RESULTS
        ' rows by itself. It holds only the number the caller writes, for example 3 for a header
        ' with three observation rows.
        dt.Columns.Add("RESULTCOUNT", GetType(Integer))

        ds.Tables.Add(dt)
        ' This makes RESULTID unique in the summary table only. RESULTS keeps RESULTID without a
        ' key, so many observation rows can share one ID.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        ' No DataRelation is created between the two tables, so a RESULTS row whose RESULTID has
        ' no matching header is still accepted, and deleting a header does not remove its
        ' observations.
        dt = New DataTable("RESULTS")
        dt.Columns.Add("RESULTID", GetType(Integer))
        dt.Columns.Add("OBSERVATION", GetType(String))
        dt.Columns.Add("VALUE", GetType(String))
        dt.Columns.Add("UNITS", GetType(String))
        dt.Columns.Add("REFERENCESRANGE", GetType(String))
        dt.Columns.Add("STATUS", GetType(String))
        dt.Columns.Add("IDENTIFIER", GetType(String))
        dt.Columns.Add("ABNORMAL", GetType(String))
        ' VALUETYPE is kept as text beside VALUE, which is itself a string, so numeric and coded
        ' results share one column.
        dt.Columns.Add("VALUETYPE", GetType(String))
        ds.Tables.Add(dt)

        Return ds
    End Function

#End Region

#Region "Search screen dataset"
    ''' <summary>
    ''' Returns an unkeyed BILLS table for search listings. Duplicate BILLID values are accepted
    ''' because no constraint is set.
    ''' </summary>
    Public Function GetBillSearchDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        dt = New DataTable("BILLS")

        dt.Columns.Add("BILLID", GetType(Integer))
        dt.Columns.Add("BILLDATE", GetType(DateTime))
        ' The bill date and the date of service are separate DateTime columns, so a search on one
        ' does not cover the other.
        dt.Columns.Add("BILL_DATEOFSERVICE", GetType(DateTime))
        dt.Columns.Add("INVOICE", GetType(String))
        dt.Columns.Add("PATIENT", GetType(String))
        dt.Columns.Add("BILLTO", GetType(String))
        dt.Columns.Add("BILLBYCODE", GetType(String))
        ' The paid amount and total are Single. Any balance shown has to be worked out by the
        ' consumer, for example a total of 100 with 40 paid leaves 60.
        dt.Columns.Add("PAIDAMOUNT", GetType(Single))
        dt.Columns.Add("TOTAL", GetType(Single))
        ds.Tables.Add(dt)

        Return ds

    End Function
    ''' <summary>
    ''' Returns an unkeyed PAYMENTS table for search listings, with the payment date and received
    ''' date as separate DateTime columns.
    ''' </summary>
    Public Function GetPaymentSearchDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        dt = New DataTable("PAYMENTS")

        dt.Columns.Add("PAYMENTID", GetType(Integer))
        dt.Columns.Add("PAYDATE", GetType(DateTime))
        dt.Columns.Add("RCVD_DATE", GetType(DateTime))
        dt.Columns.Add("RECEIPTNO", GetType(String))
        dt.Columns.Add("PAIDBY", GetType(String))
        dt.Columns.Add("RECEIVEDBY", GetType(String))
        dt.Columns.Add("TOTAL", GetType(Single))
        ds.Tables.Add(dt)

        Return ds

    End Function

#End Region

#Region "Bills Printing Datasets"
    ''' <summary>
    ''' Builds a BILLS header table keyed on BILLID and an ITEMS table of lines that carry the same
    ''' BILLID, for printing bills.
    ''' </summary>
    Public Function GetBillPrintDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        dt = New DataTable("BILLS")

        dt.Columns.Add("BILLID", GetType(Integer))
        ' The practice details and ABN are single strings here, not the separate PRACTICE columns
        ' that PopulatePracDataset fills.
        dt.Columns.Add("PRACDETAILS", GetType(String))
        dt.Columns.Add("PRACABN", GetType(String))
        dt.Columns.Add("INVOICE", GetType(String))
        dt.Columns.Add("ORDERNO", GetType(String))
        dt.Columns.Add("BILLDATE", GetType(DateTime))
        dt.Columns.Add("BILL_DATEOFSERVICE", GetType(DateTime))
        dt.Columns.Add("DOCTOR", GetType(String))
        dt.Columns.Add("PROVIDER", GetType(String))
        dt.Columns.Add("PAYEEDOCTOR", GetType(String))
        dt.Columns.Add("PAYEEPROVIDER", GetType(String))
        dt.Columns.Add("BILLFOR", GetType(String))
        dt.Columns.Add("BILLTO", GetType(String))
        dt.Columns.Add("BILLDETAILS", GetType(String))
        ' AMOUNT, DISC, SUBTOTAL, GST, TOTAL, PAID and DUE are independent Single columns with no
        ' expressions. For example, a TOTAL of 110 with PAID of 50 gives a DUE of 60 only if the
        ' caller writes 60.
        dt.Columns.Add("AMOUNT", GetType(Single))
        dt.Columns.Add("DISC", GetType(Single))
        dt.Columns.Add("SUBTOTAL", GetType(Single))
        dt.Columns.Add("GST", GetType(Single))
        dt.Columns.Add("TOTAL", GetType(Single))
        dt.Columns.Add("PAID", GetType(Single))
        dt.Columns.Add("DUE", GetType(Single))
        ' ISPRINTED is an Integer here, while BILL_PRINTED in GetBillDataset is a string.
        dt.Columns.Add("ISPRINTED", GetType(Integer))
        dt.Columns.Add("STAFF_QUALIFICATION", GetType(String))
        dt.Columns.Add("BpayCode", GetType(String))
        dt.Columns.Add("BpayRef", GetType(String))
        ds.Tables.Add(dt)
        ' BILLID becomes the key of the header table only, so each bill has at most one header
        ' row.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)


        ' ITEMS has no key and no relation to BILLS, so any number of lines may share a BILLID,
        ' and lines are matched to their header only by equal values.
        dt = New DataTable("ITEMS")
        dt.Columns.Add("BILLID", GetType(Integer))
        dt.Columns.Add("CODE", GetType(String))
        dt.Columns.Add("DESC", GetType(String))
        dt.Columns.Add("PRICE", GetType(Single))
        dt.Columns.Add("QTY", GetType(Integer))
        ' DISC is a string in ITEMS but a Single in the BILLS header, so an item discount can hold
        ' text such as a percentage label.
        dt.Columns.Add("DISC", GetType(String))
        dt.Columns.Add("SUBTOTAL", GetType(Single))
        dt.Columns.Add("GST", GetType(Single))
        dt.Columns.Add("TOTAL", GetType(Single))

        ds.Tables.Add(dt)

        Return ds

    End Function

#End Region

#Region "Payment Printing Datasets"

    ''' <summary>
    ''' Builds a PAYMENT header table keyed on PAYMENTID and an ITEMS table of allocated lines that
    ''' carry the same PAYMENTID, for printing receipts.
    ''' </summary>
    Public Function GetPaymentPrintDataset() As DataSet
        Dim ds As DataSet
        Dim dt As DataTable

        ds = New DataSet
        dt = New DataTable("PAYMENT")


        dt.Columns.Add("PAYMENTID", GetType(Integer))
        dt.Columns.Add("PRACDETAILS", GetType(String))
        dt.Columns.Add("PRACABN", GetType(String))
        dt.Columns.Add("RECEIPT", GetType(String))
        dt.Columns.Add("RECEIPTDATE", GetType(DateTime))
        dt.Columns.Add("RCVD_DATE", GetType(DateTime))
        dt.Columns.Add("INVOICE", GetType(String))
        dt.Columns.Add("INVOICEDATE", GetType(DateTime))
        dt.Columns.Add("BILL_DATEOFSERVICE", GetType(DateTime))
        dt.Columns.Add("DOCTOR", GetType(String))
        dt.Columns.Add("PROVIDER", GetType(String))
        dt.Columns.Add("PAYEEDOCTOR", GetType(String))
        dt.Columns.Add("PAYEEPROVIDER", GetType(String))
        dt.Columns.Add("PATIENTNAME", GetType(String))
        dt.Columns.Add("PAIDBY", GetType(String))
        dt.Columns.Add("RECEIVEDBY", GetType(String))
        ' Each payment method has its own Single column, and each cheque slot pairs an amount with
        ' a number string. TOTAL is not computed from these, so the caller must write it, for
        ' example 20 cash plus 30 EFTPOS as a TOTAL of 50.
        dt.Columns.Add("CASH", GetType(Single))
        dt.Columns.Add("EFTPOS", GetType(Single))
        dt.Columns.Add("CC", GetType(Single))
        dt.Columns.Add("CCAUTH", GetType(String))
        dt.Columns.Add("CHEQUE1", GetType(Single))
        dt.Columns.Add("CHEQUE1NO", GetType(String))
        dt.Columns.Add("CHEQUE2", GetType(Single))
        dt.Columns.Add("CHEQUE2NO", GetType(String))
        dt.Columns.Add("CHEQUE3", GetType(Single))
        dt.Columns.Add("CHEQUE3NO", GetType(String))
        dt.Columns.Add("ONLINE", GetType(Single))
        dt.Columns.Add("OTHER", GetType(Single))
        dt.Columns.Add("WRITTENOFF", GetType(Single))
        dt.Columns.Add("TOTAL", GetType(Single))
        ' FAMILYBALANCE is a single Single value stored on the header row, not derived from the
        ' item lines.
        dt.Columns.Add("FAMILYBALANCE", GetType(Single))
        dt.Columns.Add("STAFF_QUALIFICATION", GetType(String))
        dt.Columns.Add("BILLDETAILS", GetType(String))

        ds.Tables.Add(dt)
        ' PAYMENTID becomes the key of the PAYMENT table, which is at index 0.
        ds.Tables(0).Constraints.Add("Primarykey", New DataColumn() {ds.Tables(0).Columns(0)}, True)

        ' This ITEMS table has a different column set from the bill version and adds AMTPAID for
        ' each line. It has no key and no relation back to PAYMENT.
        dt = New DataTable("ITEMS")
        dt.Columns.Add("PAYMENTID", GetType(Integer))
        dt.Columns.Add("CODE", GetType(String))
        dt.Columns.Add("DESC", GetType(String))
        dt.Columns.Add("SUBTOTAL", GetType(Single))
        dt.Columns.Add("GST", GetType(Single))
        dt.Columns.Add("TOTAL", GetType(Single))
        dt.Columns.Add("AMTPAID", GetType(Single))

        ds.Tables.Add(dt)

        Return ds
    End Function

#End Region


#End Region


End Module
