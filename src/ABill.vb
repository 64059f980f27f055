' Models a single bill. It holds the bill's header data and the details of the bill-to party, the
' bill-for person, the treating doctor, the payee doctor and the bill-by person. It also holds a
' list of VoucherService items from which every money figure is summed on demand and rounded to
' two places. Setting PayAmount clamps the requested amount and hands it to a PaymentManager while
' UpdatePayFlag is off; recalcPay then re-sums the items and raises BalanceChanged and
' BillChanged. Changes to the item list are relayed outward as ListChanged and
' BillFinancialsChanged and also trigger recalcPay. setAgencyItem moves that subscription to a
' replacement list.
Option Explicit On
Imports GPC.Application.Common
Imports System.ComponentModel
Imports SearchObject
Public Class ABill
    Implements IDataErrorInfo
    Implements ISearchableObjectProvider

    ''' <summary>
    ''' Raised from AgencyListChanged on every change of the item list, after ListChanged; the
    ''' argument passed is the list's ListChangedEventArgs, handed on as EventArgs.
    ''' </summary>
    Public Event BillFinancialsChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Relays the item list's ListChanged with this bill, not the list, as sender, so subscribers
    ''' never need a reference to the inner list.
    ''' </summary>
    Public Event ListChanged(ByVal sender As Object, ByVal e As ComponentModel.ListChangedEventArgs)
    ''' <summary>
    ''' The ID fields start at -1 rather than 0; HasClaim and payeedoctorID test for values greater
    ''' than zero, so -1 reads as "not set".
    ''' </summary>
    Private mvarBillID As Integer = -1 'local copy
    Private mvarInvoiceNo As String 'local copy
    Private mvarAppointmentID As Integer 'local copy
    Private _billAgencyName As String 'local copy
    Private mvarBillDate As Date 'local copy
    Private mvarDateofServiceDate As Date 'local copy
    Private mvarDetails As String 'local copy
    Private mvarStatus As String 'local copy
    Private mvarBillABNPref As String
    Private mvarBillABN As String
    Private _billPaid As String 'local copy
    Private _billPaidAmount As Decimal 'local copy
    ''' <summary>
    ''' Defaults to modDeclare.PATIENT; BillTo compares it against modDeclare.AGENCY and IsHIC
    ''' compares it against "H" to choose how the payer is shown.
    ''' </summary>
    Private mvarBillTo As String = modDeclare.PATIENT 'local copy
    Private bill_to_ID As Integer = -1
    Private bill_to_agcode As String
    Private bill_to_ag_orderno As String
    Private bill_to_title As String
    Private bill_to_lname As String
    Private bill_to_fname As String
    Private bill_to_mi As String
    Private bill_to_addr1 As String
    Private bill_to_addr2 As String
    Private bill_to_suburb As String
    Private bill_to_pcode As String
    Private bill_to_state As String
    Private bill_to_country As String
    Private mvarPatientID As Integer = -1 'local copy
    Private mvarFamilyID As Integer 'local copy
    Private bill_for_title As String
    Private bill_for_lname As String
    Private bill_for_fname As String
    Private bill_for_mi As String
    Private bill_for_addr1 As String
    Private bill_for_addr2 As String
    Private bill_for_suburb As String
    Private bill_for_pcode As String
    Private bill_for_state As String
    Private bill_for_country As String
    Private mvarDoctorID As Integer = -1 'local copy
    Private doctor_providerNo As String
    Private doctor_Title As String
    Private doctor_fname As String
    Private doctor_lname As String
    Private doctor_MI As String
    Private mvarpayeeDoctorID As Integer = -1 'local copy
    Private payeedoctor_providerNo As String
    Private payeedoctor_Title As String
    Private payeedoctor_fname As String
    Private payeedoctor_lname As String
    Private payeedoctor_MI As String
    Private bill_by_id As Integer = -1
    Private bill_by_code As String
    Private bill_by_title As String
    Private bill_by_fname As String
    Private bill_by_lname As String
    Private bill_by_mi As String
    ''' <summary>
    ''' Source of every summed figure (BillTotal, BillGST, Due, Balance, PayAmount, OldPayAmount);
    ''' replaced only through setAgencyItem so the change handler follows the list.
    ''' </summary>
    Private mvarAgencyItems As HList(Of VoucherService)
    'Value of invoice retrieved from bill table
    Private bill_DB_total As Decimal
    Private _readOnlyPrac As Boolean
    Private _readOnlyGen As Boolean
    Private _isNew As Boolean = True
    ''' <summary>
    ''' True except while the PayAmount setter runs PaymentManager.Pay; while it is false, recalcPay
    ''' skips re-summing, so any list change raised during that call leaves mvarPayAmount at the
    ''' value the setter just stored.
    ''' </summary>
    Private UpdatePayFlag As Boolean = True
    ''' <summary>
    ''' One PaymentManager is created per bill and reused for every PayAmount assignment.
    ''' </summary>
    Private mPaymentManager As PaymentManager = New PaymentManager
    ''' <summary>
    ''' Last pay total recorded, written by the PayAmount setter and by recalcPay; the PayAmount
    ''' getter sums the items instead of reading this field.
    ''' </summary>
    Private mvarPayAmount As Decimal
    Private mvarOldPayAmount As Decimal = Nothing
    Private mvarDue As Decimal
    Private mLastBillDate As Date
    Private mPrinted As Boolean = False
    ''' <summary>
    ''' HasClaim is true only when this is greater than zero, so the default -1 means no claim.
    ''' </summary>
    Private mvarBillVoucherID As Integer = -1

    Private mvarFeetype As String
    Private mvarorgbillid As Integer
    Private mvarcancelbillid As Integer
    Private mvarnewbillid As Integer
    Private _billdueforprint As Decimal

    ''' <summary>
    ''' Creates an empty item list and subscribes to it at once, so items added later already raise
    ''' the bill's events and trigger recalcPay.
    ''' </summary>
    Public Sub New()
        mvarAgencyItems = New HList(Of VoucherService)
        addHandlers()
    End Sub

    Public Property NewBillID() As Integer
        Get
            Return mvarnewbillid
        End Get
        Set(ByVal Value As Integer)
            mvarnewbillid = Value
        End Set
    End Property

    Public Property OrgBillID() As Integer
        Get
            Return mvarorgbillid
        End Get
        Set(ByVal Value As Integer)
            mvarorgbillid = Value
        End Set
    End Property

    Public Property CancelBillID() As Integer
        Get
            Return mvarcancelbillid
        End Get
        Set(ByVal Value As Integer)
            mvarcancelbillid = Value
        End Set
    End Property


    Public Property Doctor_Provider_No() As String
        Get
            Return Me.doctor_providerNo
        End Get
        Set(ByVal value As String)
            ' StrComp with CompareMethod.Text ignores letter case, so assigning "abc123" over
            ' "ABC123" keeps the stored "ABC123"; the same test guards most text setters below.
            If StrComp(Me.doctor_providerNo, value, CompareMethod.Text) <> 0 Then
                Me.doctor_providerNo = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Stored unrounded and rounded only on read with Decimal.Round, which rounds halves to even:
    ''' 10.005 is read back as 10.00, and 10.015 as 10.02.
    ''' </summary>
    Public Property BillDBTotal() As Decimal
        Set(ByVal Value As Decimal)
            If bill_DB_total <> Value Then
                bill_DB_total = Value
            End If
        End Set
        Get
            Return Decimal.Round(bill_DB_total, 2)
        End Get

    End Property

    ''' <summary>
    ''' Starts True; nothing in this class sets it to False, so callers that load a saved bill must
    ''' clear it themselves.
    ''' </summary>
    Public Property isNew() As Boolean
        Get
            isNew = _isNew
        End Get
        Set(ByVal Value As Boolean)
            _isNew = Value
        End Set
    End Property

    Public Property BillID() As Integer
        Get
            BillID = mvarBillID
        End Get
        Set(ByVal Value As Integer)
            If mvarBillID <> Value Then
                mvarBillID = Value
            End If
        End Set
    End Property


    Public Property InvoiceNo() As String
        Get
            InvoiceNo = mvarInvoiceNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarInvoiceNo, Value, CompareMethod.Text) <> 0 Then
                mvarInvoiceNo = Value
            End If
        End Set
    End Property


    Public Property AppointmentID() As Integer
        Get
            AppointmentID = mvarAppointmentID
        End Get
        Set(ByVal Value As Integer)
            If mvarAppointmentID <> Value Then
                mvarAppointmentID = Value
            End If
        End Set
    End Property


    Public Property BillAgencyName() As String
        Get
            BillAgencyName = _billAgencyName
        End Get
        Set(ByVal Value As String)
            If StrComp(_billAgencyName, Value, CompareMethod.Text) <> 0 Then
                _billAgencyName = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Assigned without a change test, unlike most setters here; no event is raised either way.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            BillDate = mvarBillDate
        End Get
        Set(ByVal Value As Date)
            mvarBillDate = Value
        End Set
    End Property


    Public Property DateofService() As Date
        Get
            DateofService = mvarDateofServiceDate
        End Get
        Set(ByVal Value As Date)
            mvarDateofServiceDate = Value
        End Set
    End Property


    Public Property Details() As String
        Get
            Details = mvarDetails
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDetails, Value, CompareMethod.Text) <> 0 Then
                mvarDetails = Value
                ' Details is the only text property whose setter raises events: DetailsChanged,
                ' then BillChanged. A change in letter case alone does not reach this line.
                OnDetailsChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Status() As String
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarStatus, Value, CompareMethod.Text) <> 0 Then
                mvarStatus = Value
            End If
        End Set
    End Property


    Public Property BillABNPref() As String
        Get
            BillABNPref = mvarBillABNPref
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBillABNPref, Value, CompareMethod.Text) <> 0 Then
                mvarBillABNPref = Value
            End If
        End Set
    End Property


    Public Property BillABN() As String
        Get
            BillABN = mvarBillABN
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBillABN, Value, CompareMethod.Text) <> 0 Then
                mvarBillABN = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free-text flag; IsBillOS treats "F" or "H" here as not outstanding whatever the balance.
    ''' </summary>
    Public Property BillPaid() As String
        Get
            BillPaid = _billPaid
        End Get
        Set(ByVal Value As String)
            If StrComp(_billPaid, Value, CompareMethod.Text) <> 0 Then
                _billPaid = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read rounded to two places; Pay sets it from the sum of the items' paid amounts, and
    ''' ReadOnlyGen becomes true once it is above zero.
    ''' </summary>
    Public Property BillPaidAmount() As Decimal
        Get
            BillPaidAmount = Decimal.Round(_billPaidAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            If _billPaidAmount <> Value Then
                _billPaidAmount = Value
            End If
        End Set
    End Property

    Public Property BillTo_InvFamAg() As String
        Get
            BillTo_InvFamAg = mvarBillTo
        End Get
        Set(ByVal Value As String)
            ' Compared with <> rather than StrComp, so unlike the other text setters a change in
            ' letter case is stored, which matters because BillTo and IsHIC match this value
            ' exactly.
            If mvarBillTo <> Value Then
                mvarBillTo = Value
            End If
        End Set
    End Property

    Public Property BillToID() As Integer
        Get
            BillToID = bill_to_ID
        End Get
        Set(ByVal Value As Integer)
            If bill_to_ID <> Value Then
                bill_to_ID = Value
            End If
        End Set
    End Property

    Public Property BillToAgCode() As String
        Get
            BillToAgCode = bill_to_agcode
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_agcode, Value, CompareMethod.Text) <> 0 Then
                bill_to_agcode = Value
            End If
        End Set
    End Property

    Public Property BillTo_AgOrderNo() As String
        Get
            BillTo_AgOrderNo = bill_to_ag_orderno
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_ag_orderno, Value, CompareMethod.Text) <> 0 Then
                bill_to_ag_orderno = Value
            End If
        End Set
    End Property

    Public Property BillToTitle() As String
        Get
            BillToTitle = bill_to_title
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_title, Value, CompareMethod.Text) <> 0 Then
                bill_to_title = Value
            End If
        End Set
    End Property

    Public Property BillToLName() As String
        Get
            BillToLName = bill_to_lname
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_lname, Value, CompareMethod.Text) <> 0 Then
                bill_to_lname = Value
            End If
        End Set
    End Property

    Public Property BillToFName() As String
        Get
            BillToFName = bill_to_fname
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_fname, Value, CompareMethod.Text) <> 0 Then
                bill_to_fname = Value
            End If
        End Set
    End Property

    Public Property BillToMI() As String
        Get
            BillToMI = bill_to_mi
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_mi, Value, CompareMethod.Text) <> 0 Then
                bill_to_mi = Value
            End If
        End Set
    End Property

    Public Property BillToAddr1() As String
        Get
            BillToAddr1 = bill_to_addr1
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_addr1, Value, CompareMethod.Text) <> 0 Then
                bill_to_addr1 = Value
            End If
        End Set
    End Property

    Public Property BillToAddr2() As String
        Get
            BillToAddr2 = bill_to_addr2
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_addr2, Value, CompareMethod.Text) <> 0 Then
                bill_to_addr2 = Value
            End If
        End Set
    End Property

    Public Property BillToSuburb() As String
        Get
            BillToSuburb = bill_to_suburb
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_suburb, Value, CompareMethod.Text) <> 0 Then
                bill_to_suburb = Value
            End If
        End Set
    End Property

    Public Property BillToPCode() As String
        Get
            BillToPCode = bill_to_pcode
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_pcode, Value, CompareMethod.Text) <> 0 Then
                bill_to_pcode = Value
            End If
        End Set
    End Property

    Public Property BillToState() As String
        Get
            BillToState = bill_to_state
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_state, Value, CompareMethod.Text) <> 0 Then
                bill_to_state = Value
            End If
        End Set
    End Property

    Public Property BillToCountry() As String
        Get
            BillToCountry = bill_to_country
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_to_country, Value, CompareMethod.Text) <> 0 Then
                bill_to_country = Value
            End If
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientID <> Value Then
                mvarPatientID = Value
            End If
        End Set
    End Property

    Public Property FamilyID() As Integer
        Get
            FamilyID = mvarFamilyID
        End Get
        Set(ByVal Value As Integer)
            If mvarFamilyID <> Value Then
                mvarFamilyID = Value
            End If
        End Set
    End Property

    Public Property BillForTitle() As String
        Get
            BillForTitle = bill_for_title
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_title, Value, CompareMethod.Text) <> 0 Then
                bill_for_title = Value
            End If
        End Set
    End Property

    Public Property BillForLName() As String
        Get
            BillForLName = bill_for_lname
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_lname, Value, CompareMethod.Text) <> 0 Then
                bill_for_lname = Value
            End If
        End Set
    End Property

    Public Property BillForFName() As String
        Get
            BillForFName = bill_for_fname
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_fname, Value, CompareMethod.Text) <> 0 Then
                bill_for_fname = Value
            End If
        End Set
    End Property

    Public Property BillForMI() As String
        Get
            BillForMI = bill_for_mi
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_mi, Value, CompareMethod.Text) <> 0 Then
                bill_for_mi = Value
            End If
        End Set
    End Property

    Public Property BillForAddr1() As String
        Get
            BillForAddr1 = bill_for_addr1
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_addr1, Value, CompareMethod.Text) <> 0 Then
                bill_for_addr1 = Value
            End If
        End Set
    End Property

    Public Property BillForAddr2() As String
        Get
            BillForAddr2 = bill_for_addr2
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_addr2, Value, CompareMethod.Text) <> 0 Then
                bill_for_addr2 = Value
            End If
        End Set
    End Property

    Public Property BillForSuburb() As String
        Get
            BillForSuburb = bill_for_suburb
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_suburb, Value, CompareMethod.Text) <> 0 Then
                bill_for_suburb = Value
            End If
        End Set
    End Property

    Public Property BillForPCode() As String
        Get
            BillForPCode = bill_for_pcode
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_pcode, Value, CompareMethod.Text) <> 0 Then
                bill_for_pcode = Value
            End If
        End Set
    End Property

    Public Property BillForState() As String
        Get
            BillForState = bill_for_state
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_state, Value, CompareMethod.Text) <> 0 Then
                bill_for_state = Value
            End If
        End Set
    End Property

    Public Property BillForCountry() As String
        Get
            BillForCountry = bill_for_country
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_for_country, Value, CompareMethod.Text) <> 0 Then
                bill_for_country = Value
            End If
        End Set
    End Property

    Public Property DoctorID() As Integer
        Get
            DoctorID = mvarDoctorID
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorID <> Value Then
                mvarDoctorID = Value
            End If
        End Set
    End Property

    Public Property DoctorTitle() As String
        Get
            DoctorTitle = doctor_Title
        End Get
        Set(ByVal Value As String)
            If StrComp(doctor_Title, Value, CompareMethod.Text) <> 0 Then
                doctor_Title = Value
            End If
        End Set
    End Property

    Public Property DoctorFName() As String
        Get
            DoctorFName = doctor_fname
        End Get
        Set(ByVal Value As String)
            If StrComp(doctor_fname, Value, CompareMethod.Text) <> 0 Then
                doctor_fname = Value
            End If
        End Set
    End Property

    Public Property DoctorLName() As String
        Get
            DoctorLName = doctor_lname
        End Get
        Set(ByVal Value As String)
            If StrComp(doctor_lname, Value, CompareMethod.Text) <> 0 Then
                doctor_lname = Value
            End If
        End Set
    End Property

    Public Property DoctorMI() As String
        Get
            DoctorMI = doctor_MI
        End Get
        Set(ByVal Value As String)
            If StrComp(doctor_MI, Value, CompareMethod.Text) <> 0 Then
                doctor_MI = Value
            End If
        End Set
    End Property

    Public Property payeedoctor_Provider_No() As String
        Get
            ' When the payee ID equals the doctor ID, the doctor's provider number is returned and
            ' the stored payee number is ignored; since payeedoctorID falls back to DoctorID, a
            ' bill with no payee set reports the treating doctor's number.
            If payeedoctorID = DoctorID Then
                Return Me.Doctor_Provider_No
            Else
                Return Me.payeedoctor_providerNo
            End If
        End Get
        Set(ByVal value As String)
            If StrComp(Me.payeedoctor_providerNo, value, CompareMethod.Text) <> 0 Then
                Me.payeedoctor_providerNo = value
            End If
        End Set
    End Property

    Public Property payeedoctorID() As Integer
        Get
            ' Reading has a side effect: an unset payee (zero or less) is overwritten with the
            ' current DoctorID. For example, payee -1 and DoctorID 7 gives 7 and stores 7; if
            ' DoctorID is later set to 9, the payee stays 7, and the payee getters then return the
            ' stored payee fields rather than the doctor's.
            If mvarpayeeDoctorID <= 0 Then mvarpayeeDoctorID = DoctorID
            payeedoctorID = mvarpayeeDoctorID
        End Get
        Set(ByVal Value As Integer)
            If mvarpayeeDoctorID <> Value Then
                mvarpayeeDoctorID = Value
            End If
        End Set
    End Property

    Public Property payeedoctorTitle() As String
        Get
            ' Same pattern as the other payee getters: while the payee is the treating doctor the
            ' doctor's field is returned, and the setter still writes the payee field, which only
            ' shows once the IDs differ.
            If payeedoctorID = DoctorID Then
                Return DoctorTitle
            Else
                payeedoctorTitle = payeedoctor_Title
            End If
        End Get
        Set(ByVal Value As String)
            If StrComp(payeedoctor_Title, Value, CompareMethod.Text) <> 0 Then
                payeedoctor_Title = Value
            End If
        End Set
    End Property

    Public Property payeedoctorFName() As String
        Get
            If payeedoctorID = DoctorID Then
                Return DoctorFName
            Else
                payeedoctorFName = payeedoctor_fname
            End If
        End Get
        Set(ByVal Value As String)
            If StrComp(payeedoctor_fname, Value, CompareMethod.Text) <> 0 Then
                payeedoctor_fname = Value
            End If
        End Set
    End Property

    Public Property payeedoctorLName() As String
        Get
            If payeedoctorID = DoctorID Then
                Return DoctorLName
            Else
                payeedoctorLName = payeedoctor_lname
            End If
        End Get
        Set(ByVal Value As String)
            If StrComp(payeedoctor_lname, Value, CompareMethod.Text) <> 0 Then
                payeedoctor_lname = Value
            End If
        End Set
    End Property

    Public Property payeedoctorMI() As String
        Get
            If payeedoctorID = DoctorID Then
                Return DoctorMI
            Else
                payeedoctorMI = payeedoctor_MI
            End If
        End Get
        Set(ByVal Value As String)
            If StrComp(payeedoctor_MI, Value, CompareMethod.Text) <> 0 Then
                payeedoctor_MI = Value
            End If
        End Set
    End Property


    Public Property BillByID() As Integer
        Get
            BillByID = bill_by_id
        End Get
        Set(ByVal Value As Integer)
            If bill_by_id <> Value Then
                bill_by_id = Value
            End If
        End Set
    End Property

    Public Property BillByCode() As String
        Get
            BillByCode = bill_by_code
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_by_code, Value, CompareMethod.Text) <> 0 Then
                bill_by_code = Value
            End If
        End Set
    End Property

    Public Property BillByTitle() As String
        Get
            BillByTitle = bill_by_title
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_by_title, Value, CompareMethod.Text) <> 0 Then
                bill_by_title = Value
            End If
        End Set
    End Property

    Public Property BillByLName() As String
        Get
            BillByLName = bill_by_lname
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_by_lname, Value, CompareMethod.Text) <> 0 Then
                bill_by_lname = Value
            End If
        End Set
    End Property

    Public Property BillByFName() As String
        Get
            BillByFName = bill_by_fname
        End Get
        Set(ByVal Value As String)
            ' Compares through the property getter rather than the field; the getter only returns
            ' the field, so the effect is the same as in the other setters.
            If StrComp(Me.BillByFName, Value, CompareMethod.Text) <> 0 Then
                bill_by_fname = Value
            End If
        End Set
    End Property

    Public Property BillByMI() As String
        Get
            BillByMI = bill_by_mi
        End Get
        Set(ByVal Value As String)
            If StrComp(bill_by_mi, Value, CompareMethod.Text) <> 0 Then
                bill_by_mi = Value
            End If
        End Set
    End Property

    Public Property BillPrinted() As Boolean
        Get
            BillPrinted = Me.mPrinted
        End Get
        Set(ByVal Value As Boolean)
            Me.mPrinted = Value
        End Set
    End Property

    ''' <summary>
    ''' No change test; the assigned value decides HasClaim directly.
    ''' </summary>
    Public Property BillVoucherID() As Integer
        Get
            Return Me.mvarBillVoucherID
        End Get
        Set(ByVal Value As Integer)
            mvarBillVoucherID = Value
        End Set
    End Property

    Public Property FeeType() As String
        Get
            Return Me.mvarFeetype
        End Get
        Set(ByVal Value As String)
            If mvarFeetype <> Value Then
                Me.mvarFeetype = Value
            End If
        End Set
    End Property

    Public ReadOnly Property HasOldBill() As Boolean
        Get
            ' OrgBillID defaults to 0, so this is false until a positive original bill ID is
            ' assigned; HasCancelled follows the same rule for CancelBillID.
            HasOldBill = (Me.OrgBillID > 0)
        End Get
    End Property

    Public ReadOnly Property HasCancelled() As Boolean
        Get
            HasCancelled = (Me.CancelBillID > 0)
        End Get

    End Property

    Public ReadOnly Property HasClaim() As Boolean
        Get
            HasClaim = Me.BillVoucherID > 0
        End Get
    End Property

    Public ReadOnly Property IsBillOS() As Boolean
        Get
            ' Outstanding only when all four tests fail. Example: Due 100 with pending item pay
            ' amounts of 100 gives Balance 0, so the bill is not outstanding even though nothing
            ' has been paid yet.
            If Me.BillPaid = "F" OrElse Me.BillPaid = "H" OrElse Me.Balance <= 0 OrElse Me.HasCancelled Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property IsBillUnChanged() As Boolean
        Get
            ' A cancelled bill or a negative stored total counts as changed; any other bill, new
            ' or loaded, counts as unchanged.
            If Me.HasCancelled OrElse Me.BillDBTotal < 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property AgencyItems() As HList(Of VoucherService)
        Get
            Return mvarAgencyItems
        End Get
    End Property

    Public ReadOnly Property BillAmount() As Decimal
        Get
            Dim agencyItem As VoucherService
            Dim total As Decimal
            ' Sums ItemTotal exactly as BillTotal does, so the two always return the same figure.
            For Each agencyItem In AgencyItems
                total += agencyItem.ItemTotal
            Next
            Return Decimal.Round(total, 2)
        End Get
    End Property


    Public ReadOnly Property BillDiscount() As Decimal
        Get
            Dim agencyItem As VoucherService
            Dim total As Decimal
            For Each agencyItem In AgencyItems
                total += 0
            Next
            Return Decimal.Round(total, 2)
        End Get
    End Property

    Public ReadOnly Property BillSubTotal() As Decimal
        Get
            ' Uses the two separately rounded sums. Example: item totals 110.00 with GST 10.00
            ' gives a sub-total of 100.00.
            Return Decimal.Round((Me.BillTotal - Me.BillGST), 2)
        End Get
    End Property

    Public ReadOnly Property BillGST() As Decimal
        Get
            Dim agencyItem As VoucherService
            Dim total As Decimal
            For Each agencyItem In AgencyItems
                total += agencyItem.ItemGST
            Next
            Return Decimal.Round(total, 2)
        End Get
    End Property

    Public ReadOnly Property BillTotal() As Decimal
        Get
            Dim agencyItem As VoucherService
            Dim total As Decimal
            For Each agencyItem In AgencyItems
                total += agencyItem.ItemTotal
            Next
            Return Decimal.Round(total, 2)
        End Get
    End Property

    Public ReadOnly Property ReadOnlyPrac() As Boolean
        Get
            Dim isReadOnly As Boolean
            Return isReadOnly
        End Get
    End Property

    Public ReadOnly Property ReadOnlyGen() As Boolean
        Get
            ' Becomes true as soon as any paid amount is recorded, for example after Pay copies a
            ' positive item total into BillPaidAmount.
            Return Me.BillPaidAmount > 0
        End Get
    End Property

    Public ReadOnly Property BillAgencyPaid() As Decimal
        Get
            Dim agencyItem As VoucherService
            Dim total As Decimal
            For Each agencyItem In AgencyItems
                ' Pay copies this sum into BillPaidAmount, so the two agree right after Pay and
                ' can differ if items change afterwards.
                total += agencyItem.ItemPaidAmount
            Next
            Return Decimal.Round(total, 2)
        End Get
    End Property

    Public ReadOnly Property Due() As Decimal
        Get
            ' With items present, Due is the sum of ItemTotal minus ItemPaidAmount, and
            ' BillPaidAmount is ignored. Example: items 50 (20 paid) and 30 (0 paid) give 60.
            If AgencyItems.Count > 0 Then
                Dim agencyItem As VoucherService
                Dim total As Decimal
                For Each agencyItem In AgencyItems
                    total += agencyItem.ItemTotal - agencyItem.ItemPaidAmount
                Next
                Return Decimal.Round(total, 2)
            Else
                ' Without items, the stored invoice total is used instead, so a bill loaded
                ' without its items still shows what is owed. Example: BillDBTotal 80,
                ' BillPaidAmount 30 gives 50.
                Dim amountDue As Decimal = BillDBTotal - BillPaidAmount
                Return Decimal.Round(amountDue, 2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stored independently and not derived from the items; only reads are rounded.
    ''' </summary>
    Public Property BillDueForPrint() As Decimal
        Get
            Return Decimal.Round(_billdueforprint, 2)
        End Get
        Set(ByVal Value As Decimal)
            _billdueforprint = Value
        End Set
    End Property

    Public ReadOnly Property Balance() As Decimal
        Get
            Dim agencyItem As VoucherService
            ' Starts from Due, then removes each item's pending pay amount and adds back its old
            ' pay amount. Example: Due 60, pending 40, old 10 gives 30.
            Dim agencyBalance As Decimal = Me.Due

            For Each agencyItem In AgencyItems
                agencyBalance -= agencyItem.AgencyPayAmount
                agencyBalance += agencyItem.AgencyOldPayAmount
            Next
            Return Decimal.Round(agencyBalance, 2)
        End Get
    End Property

    Public ReadOnly Property IsHIC() As Boolean
        Get
            ' Exact, case-sensitive match on "H"; any other payer code gives false.
            IsHIC = (Me.BillTo_InvFamAg = "H")
        End Get
    End Property

    Public ReadOnly Property Doctor() As String
        Get
            ' Built from the fields directly through NameFunctions.concatName, while BillBy,
            ' BillFor and BillTo use GetPatientName with its last argument set to True.
            Doctor = NameFunctions.concatName(Me.doctor_Title, Me.doctor_fname, Me.doctor_MI, Me.doctor_lname)
        End Get
    End Property

    Public ReadOnly Property BillBy() As String
        Get
            BillBy = GetPatientName(Me.BillByTitle, Me.BillByFName, Me.BillByMI, Me.BillByLName, True)
        End Get
    End Property
    Public ReadOnly Property BillFor() As String
        Get
            BillFor = GetPatientName(Me.BillForTitle, Me.BillForFName, Me.BillForMI, Me.BillForLName, True)
        End Get
    End Property

    Public ReadOnly Property BillTo() As String
        Get
            ' An agency payer is shown by agency name only; every other payer code is shown as a
            ' person name built from the bill-to fields.
            If Me.BillTo_InvFamAg = modDeclare.AGENCY Then
                BillTo = Me.BillAgencyName
            Else
                BillTo = GetPatientName(Me.BillToTitle, Me.BillToFName, Me.BillToMI, Me.BillToLName, True)
            End If
        End Get
    End Property

    Public Sub setAgencyItem(ByVal items As HList(Of VoucherService))
        ' Unsubscribes from the old list before swapping, so later changes to the old list no
        ' longer recalculate this bill; items must not be Nothing, since addHandlers subscribes to
        ' it at once. The swap itself raises no event, so totals change without
        ' BillFinancialsChanged.
        RemoveHandler Me.mvarAgencyItems.ListChanged, AddressOf AgencyListChanged
        mvarAgencyItems = items
        addHandlers()
    End Sub

    Private Sub addHandlers()
        ' Called once from the constructor and once per setAgencyItem, which keeps exactly one
        ' subscription on the current list.
        AddHandler Me.mvarAgencyItems.ListChanged, AddressOf AgencyListChanged
    End Sub

    Private Sub AgencyListChanged(ByVal sender As Object, ByVal e As ComponentModel.ListChangedEventArgs)
        ' Subscribers see ListChanged first, then BillFinancialsChanged, then, through recalcPay,
        ' BalanceChanged and BillChanged.
        OnListChanged(sender, e)
        OnBillFinancialsChanged(e)
        ItemPropertyChanged(sender, e)

    End Sub

    Protected Sub OnBillFinancialsChanged(ByVal e As ComponentModel.ListChangedEventArgs)
        RaiseEvent BillFinancialsChanged(Me, e)
    End Sub
    Protected Sub OnListChanged(ByVal sender As Object, ByVal e As ComponentModel.ListChangedEventArgs)
        RaiseEvent ListChanged(Me, e)
    End Sub

    Public Sub AddAgencyItem(ByVal item As VoucherService)
        ' Adds through the list rather than a copy, so any change notification the list raises on
        ' Add reaches AgencyListChanged.
        AgencyItems.Add(item)

    End Sub

    Public Sub Pay()
        Dim item As VoucherService
        For Each item In AgencyItems
            ' Each item must be paid before BillAgencyPaid is read below; reading it first would
            ' copy the paid amounts from before this payment.
            item.Pay()
        Next
        BillPaidAmount = BillAgencyPaid
    End Sub

    Public Sub resetPay()
        Dim item As VoucherService
        For Each item In AgencyItems
            ' Only the items are reset; BillPaidAmount keeps its value and no recalculation or
            ' event is triggered here.
            item.resetPay()
        Next
    End Sub

    Public Sub loadServices()
        Dim service As VoucherService
        For Each service In AgencyItems
        Next
    End Sub

    Public Property PayAmount() As Decimal
        Get
            Dim agencyItem As VoucherService
            Dim total As Decimal
            ' The getter always re-sums the items' pending pay amounts, so it reflects whatever
            ' PaymentManager.Pay distributed.
            For Each agencyItem In AgencyItems
                total += agencyItem.AgencyPayAmount
            Next
            Return Decimal.Round(total, 2)
        End Get

        Set(ByVal Value As Decimal)
            Dim errMessage As String = ""
            ' Negative requests become 0 and requests above Due plus OldPayAmount are capped.
            ' Example: Due 60, old pay 10, request 100 applies 70.
            If Value < 0 Then
                Value = 0
                errMessage = "Payment cannot be negative"
            End If
            If Value > (Me.Due + Me.OldPayAmount) Then
                Value = (Me.Due + Me.OldPayAmount)
                errMessage = "You cannot pay more than what is due"

            End If
            ' The flag is cleared so that recalcPay, if reached while PaymentManager.Pay is
            ' running, does not overwrite mvarPayAmount with a half-distributed sum.
            UpdatePayFlag = False
            mvarPayAmount = Value
            mPaymentManager.Pay(Me, Value)
            UpdatePayFlag = True
            ' Runs after the flag is restored so that the total is re-summed from the items and
            ' BalanceChanged is raised once.
            recalcPay()
            ' The exception comes only after the clamped amount has been applied and the events
            ' raised, so a caller that catches it still has the clamped payment in effect.
            If Trim(errMessage) <> "" Then Throw New Exception(errMessage)

        End Set

    End Property
    Public Property OldPayAmount() As Decimal
        Get
            Dim agencyItem As VoucherService
            Dim total As Decimal
            ' Sums the items' old pay amounts; both the PayAmount cap and Balance add this figure
            ' back.
            For Each agencyItem In AgencyItems
                total += agencyItem.AgencyOldPayAmount
            Next
            Return Decimal.Round(total, 2)
        End Get

        Set(ByVal value As Decimal)
            If mvarOldPayAmount <> value Then
                mvarOldPayAmount = value
            End If
        End Set
    End Property

    Public ReadOnly Property BillDue() As Decimal
        Get
            ' Differs from Due: this subtracts the stored BillPaidAmount from the item total.
            ' Example: total 110, BillPaidAmount 40 gives 70, whatever the items' own paid amounts
            ' are.
            Dim due As Decimal = BillTotal - BillPaidAmount
            Return Decimal.Round(due, 2)
        End Get
    End Property
    ''' <summary>
    ''' BillChanged is raised after both BalanceChanged and DetailsChanged, so a single handler here
    ''' sees both kinds of change.
    ''' </summary>
    Public Event BillChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event BalanceChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DetailsChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Sub OnBalanceChanged(ByVal e As EventArgs)
        RaiseEvent BalanceChanged(Me, e)
        RaiseEvent BillChanged(Me, EventArgs.Empty)
    End Sub
    Protected Sub OnDetailsChanged(ByVal e As EventArgs)
        RaiseEvent DetailsChanged(Me, e)
        RaiseEvent BillChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As EventArgs)
        recalcPay()
    End Sub
    Private Sub recalcPay()
        Dim agencyItem As VoucherService
        Dim previousPayAmount As Decimal = mvarPayAmount
        Dim total As Decimal = 0
        ' When the flag is false the re-sum is skipped, yet the events below are still raised.
        If UpdatePayFlag = True Then
            For Each agencyItem In AgencyItems
                total += agencyItem.AgencyPayAmount
            Next
            mvarPayAmount = total
        End If
        ' Raised on every call, even when the total is unchanged, so BalanceChanged handlers may
        ' run several times for one edit.
        OnBalanceChanged(EventArgs.Empty)

    End Sub
    Private ReadOnly Property IDataErrorInfo_Item(ByVal colName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
        Get
            Dim errMessage As String = Nothing
            Select Case colName
            End Select
            Return errMessage
        End Get
    End Property
    Private ReadOnly Property IDataErrorInfo_Error() As String Implements System.ComponentModel.IDataErrorInfo.Error
        Get
            ' The above-range test runs first, so when both conditions hold only that message is
            ' returned; an empty string means no error.
            If Me.PayAmount > (Me.Due + Me.OldPayAmount) Then
                Return "Payment cannot be more than due"
            ElseIf Me.PayAmount < 0 Then
                Return "Pay Amount Cannot Be Negative"
            End If

            Return ""
        End Get
    End Property

    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements ISearchableObjectProvider.getSearchableObject

        ' Returns a new VoucherDBLayer on every call, whatever type is requested.
        Return New VoucherDBLayer


    End Function
End Class
