' Holds one payment against a bill as an editable, bindable object. It carries amounts per payment
' method (cash, EFTPOS, up to three cheques, credit card, online banking, other, write-off), name
' parts for the payer, receiving staff and doctor, and two child collections of bill-level and
' item-level pay records. Most setters store the value, raise their own event, then raise
' PropertyChanged unless an edit session is open, and mark the object dirty. Changes to PaymentID
' or PaymentSequence are copied into every child record. BeginEdit snapshots the scalar fields;
' CancelEdit either restores them or raises RemoveMe for an object never committed; EndEdit
' commits. PaymentAmount comes either from summing the item pays or from a fixed amount given to
' setAmount.
Imports System.ComponentModel
Imports HWSCommon.UserPreferences
Imports HWSCommon

''' <summary>
''' Implements IEditableObject so bound controls can open, cancel and commit edits, and supplies a
''' search provider. The pair PaymentID and PaymentSequence identifies the payment and is copied
''' onto its child records.
''' </summary>
Public Class Payment
    Implements System.ComponentModel.IEditableObject, SearchObject.ISearchableObjectProvider
#Region " Primary Key Variables "
    ''' <summary>
    ''' Set by each setter that records a change. Cleared by the constructors, by ClearDirty, or by
    ''' RestoreState putting back the value saved at BeginEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Only the parameterless constructor sets this to True. ClearNew turns it off, and
    ''' RestoreState can put back the value saved at BeginEdit.
    ''' </summary>
    Private mvarIsNew As Boolean
    Private mvarPaymentID As Integer
    Private mvarPaymentSequence As Integer
#End Region

#Region " Other Variables "
    Private mvarBillID As Integer
    Private mvarInvoiceNo As String
    Private mvarPaymentDate As Date
    Private mvarPaymentRcvdDate As Date
    Private mvarPaymentTime As Date
    Private mvarPaymentType As String
    ''' <summary>
    ''' Written by the PaymentAmount getter as a side effect, holding the unrounded sum of the item
    ''' pays. PaymentAmount never reads it back; it is only saved and restored by the edit snapshot.
    ''' </summary>
    Private mvarPaymentAmount As Decimal
    Private mvarPaidBy As String
    Private mvarPaymentTypeAmount As Decimal
    Private mvarPaymentMethod As String
    Private mvarCashAmount As Decimal
    Private mvarEFTPOSAmount As Decimal
    Private mvarChequeAmount As Decimal
    Private mvarCreditCardAmount As Decimal
    Private mvarCreditCardAuth As String
    Private mvarWriteOffAmount As Decimal
    Private mvarOnlineBankingAmount As Decimal
    Private mvarOtherAmount As Decimal
    Private mvarChequeNo As String
    Private mvarReceiptNo As String
    Private mvarReceivedStaffCode As String
    Private mvarChequeNo2 As String
    Private mvarChequeAmount2 As Decimal
    Private mvarChequeNo3 As String
    Private mvarChequeAmount3 As Decimal

    Private mvarReceivedStaffID As Integer
    Private mvarReceivedStaffTitle As String
    Private mvarReceivedStaffLastName As String
    Private mvarReceivedStaffFirstName As String
    Private mvarReceivedStaffMI As String

    Private mvarPaidByTitle As String
    Private mvarPaidByLastName As String
    Private mvarPaidByFirstName As String
    Private mvarPaidByMI As String

    ''' <summary>
    ''' Item-level pay records. While mvarHasItems is True, PaymentAmount is the sum of their Amount
    ''' values, and setChildrenID and setChildrenSeq keep each record's PaymentID and
    ''' PaymentSequence in step with this payment.
    ''' </summary>
    Private mvarItemPays As New BillItemPays
    ''' <summary>
    ''' Bill-level pay records. AddPayment appends to this collection, and setChildrenID and
    ''' setChildrenSeq overwrite each record's PaymentID and PaymentSequence.
    ''' </summary>
    Private mvarBillPays As New BillPays

    ''' <summary>
    ''' Fixed total, already rounded to 2 places by setAmount. It is read only while mvarHasItems is
    ''' False.
    ''' </summary>
    Private mvarAmount As Decimal
    Private mvarHasItems As Boolean = True 'to stop payment amount from being incorrectly recalculated

    'added 20.8.09
    Private mvarDoctorID As Integer
    Private mvarDoctorLastName As String
    Private mvarDoctorFirstName As String
    Private mvarDoctorTitle As String
    Private mvarDoctorMI As String

    ''' <summary>
    ''' Nullable, so "no claim" can be told apart from a claim ID of 0. The setter compares HasValue
    ''' as well as the value.
    ''' </summary>
    Private mvarHicapClaimID As Nullable(Of Integer)

    ''' <summary>
    ''' Returns the live collection, so callers change it in place. Its contents are not part of the
    ''' BeginEdit snapshot, so CancelEdit does not undo changes to it.
    ''' </summary>
    Public ReadOnly Property PaymentTypes() As PaymentTypes
        Get
            Return mvarPaymentTypes
        End Get
    End Property

    'this contains a clone of the paymentTypes from the BillItemPays - used for extras only
    Private mvarPaymentTypes As New PaymentTypes
    'this contains a clone of the paymentTypes from the paysExtra - once accept on PaysExtra form or cancel is clicked, it is cloned
    Private mvarClonePaymentTypes As New PaymentTypes

    ''' <summary>
    ''' Holding copy that ClonePayTypes fills from PaymentTypes and that copyClonedPayTypes copies
    ''' back.
    ''' </summary>
    Public ReadOnly Property ClonePaymentTypes() As PaymentTypes
        Get
            Return mvarClonePaymentTypes
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' A new, unsaved payment. mEditableNew keeps its initial True, so a CancelEdit before the
    ''' first EndEdit raises RemoveMe instead of restoring fields.
    ''' </summary>
    Public Sub New()
        mvarIsNew = True
        mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' For a payment that already exists. Fields are written directly, so no change events fire and
    ''' the object starts clean. mEditableNew is False, so CancelEdit restores the snapshot rather
    ''' than asking for removal.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal sequence As Integer)
        mvarPaymentID = id
        mvarPaymentSequence = sequence
        mvarIsNew = False
        mvarIsDirty = False
        mEditableNew = False
    End Sub
#End Region

#Region "Properties"

    Public Property PaymentID() As Integer
        Get
            Return mvarPaymentID
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the current value does nothing. Otherwise the new ID is pushed into every
            ' child record before the events fire, so handlers already see the children
            ' renumbered.
            If Value <> PaymentID Then
                mvarPaymentID = Value
                setChildrenID()
                Me.OnPaymentIDChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaymentSequence() As Integer
        Get
            Return mvarPaymentSequence
        End Get
        Set(ByVal Value As Integer)
            ' Follows the same order as PaymentID: the children are updated first, then the events
            ' fire, and assigning the current value is ignored.
            If Value <> PaymentSequence Then
                mvarPaymentSequence = Value
                setChildrenSeq()
                Me.OnPaymentSequenceChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property BillID() As Integer
        Get
            Return mvarBillID
        End Get
        Set(ByVal Value As Integer)
            ' There is no equality check, so assigning the same BillID still raises BillIDChanged
            ' and PropertyChanged and marks the object dirty.
            mvarBillID = Value
            Me.OnBillIDChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    Public Property InvoiceNo() As String
        Get
            Return mvarInvoiceNo
        End Get
        Set(ByVal Value As String)
            ' The comparison ignores surrounding spaces. Changing "A1" to " A1 " counts as no
            ' change and keeps the old spacing. VB Trim treats Nothing as an empty string, so
            ' going from Nothing to "" also raises nothing.
            If Trim(Value) <> Trim(mvarInvoiceNo) Then
                mvarInvoiceNo = Value
                Me.OnInvoiceNoChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaymentDate() As Date
        Get
            Return mvarPaymentDate
        End Get
        Set(ByVal Value As Date)
            ' Date comparison covers the time of day as well, so a value on the same day at
            ' another time still counts as a change.
            If Value <> mvarPaymentDate Then
                mvarPaymentDate = Value
                Me.OnPaymentDateChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaymentRcvdDate() As Date
        Get
            Return mvarPaymentRcvdDate
        End Get
        Set(ByVal Value As Date)
            If Value <> mvarPaymentRcvdDate Then
                mvarPaymentRcvdDate = Value
                Me.OnPaymentRcvdDateChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaymentTime() As Date
        Get
            Return mvarPaymentTime
        End Get
        Set(ByVal Value As Date)
            If Value <> PaymentTime Then
                mvarPaymentTime = Value
                Me.OnPaymentTimeChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentAmount() As Decimal
        Get
            ' With item pays in use, the total is recomputed from ItemPays on every read. After
            ' setAmount has been called, the fixed mvarAmount is returned instead and the items
            ' are ignored.
            If mvarHasItems Then
                Dim vo As BillItemPay
                Dim amt As Decimal = 0
                For Each vo In ItemPays
                    amt += vo.Amount
                Next
                ' Stores the unrounded sum so the edit snapshot can save it. Reading this property
                ' therefore changes object state.
                mvarPaymentAmount = amt
                ' Decimal.Round with 2 places rounds midpoints to even. Items of 10.005 and 5 sum
                ' to 15.005 and return 15.00, while a sum of 15.015 returns 15.02.
                Return Decimal.Round(amt, 2)
            Else
                Return Decimal.Round(mvarAmount, 2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches PaymentAmount to a fixed value that is rounded when stored, so 12.345 is kept as
    ''' 12.34. It raises PaymentAmountChanged but does not set the dirty flag, and neither
    ''' mvarAmount nor mvarHasItems is in the edit snapshot.
    ''' </summary>
    Public Sub setAmount(ByVal amt As Decimal)
        mvarHasItems = False
        mvarAmount = Decimal.Round(amt, 2)
        Me.OnPaymentAmountChanged(System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Switches PaymentAmount back to summing ItemPays from the next read on. No event is raised,
    ''' and the old mvarAmount stays in place until the next setAmount.
    ''' </summary>
    Public Sub setHasItems()
        mvarHasItems = True
    End Sub

    Public ReadOnly Property TotalOfPayments() As Decimal
        Get
            ' Adds the nine per-method amounts, each already rounded by its getter, and rounds
            ' once more. The write-off counts towards the total; PaymentTypeAmount does not.
            ' Example: cash 20.00 plus EFTPOS 15.50 plus write-off 4.50 gives 40.00.
            Return Decimal.Round(Me.CashAmount + Me.CreditCardAmount + Me.ChequeAmount _
            + Me.ChequeAmount2 + Me.ChequeAmount3 + Me.EFTPOSAmount + Me.OnlineBankingAmount + Me.OtherAmount + Me.WriteOffAmount, 2)
        End Get
    End Property


    Public ReadOnly Property HasItems() As Boolean
        Get
            Return mvarHasItems
        End Get
    End Property

    Public Property PaymentType() As String
        Get
            Return mvarPaymentType
        End Get
        Set(ByVal Value As String)
            ' Like the other string setters, compares trimmed text, so a change only in leading or
            ' trailing spaces is ignored.
            If Trim(Value) <> Trim(PaymentType) Then
                mvarPaymentType = Value
                Me.OnPaymentTypeChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    ' this is only used for the extras paytypes
    Public Property PaymentTypeAmount() As Decimal
        Get
            ' Rounds on read only. The setter keeps the full value, so 3.456 is stored as given
            ' and read back as 3.46.
            Return Decimal.Round(mvarPaymentTypeAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' There is no equality check, so every assignment raises the events and marks the
            ' object dirty.
            mvarPaymentTypeAmount = Value
            Me.OnPaymentTypeAmountChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    Public Property PaymentMethod() As String
        Get
            Return mvarPaymentMethod
        End Get
        Set(ByVal Value As String)
            ' Always raises the events and marks the object dirty, even when the method string has
            ' not changed.
            mvarPaymentMethod = Value
            Me.OnPaymentMethodChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    Public Property CashAmount() As Decimal
        Get
            Return Decimal.Round(mvarCashAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' The new value is compared with the rounded getter, not the stored field. If 10.004
            ' is stored, assigning 10.00 counts as no change and 10.004 stays. Assigning 10.01
            ' stores 10.01 exactly, with no rounding on write.
            If Value <> CashAmount Then
                mvarCashAmount = Value
                Me.OnCashAmountChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property EFTPOSAmount() As Decimal
        Get
            Return Decimal.Round(mvarEFTPOSAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' Same rule as CashAmount: compared against the rounded current value and stored
            ' unrounded.
            If Value <> EFTPOSAmount Then
                mvarEFTPOSAmount = Value
                Me.OnEftposAmountChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ChequeAmount() As Decimal
        Get
            Return Decimal.Round(mvarChequeAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' Same compare-rounded, store-unrounded rule; the second and third cheque amounts
            ' below behave the same way.
            If Value <> ChequeAmount Then
                mvarChequeAmount = Value
                Me.OnChequeAmountChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ChequeAmount2() As Decimal
        Get
            Return Decimal.Round(mvarChequeAmount2, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Value <> ChequeAmount2 Then
                mvarChequeAmount2 = Value
                Me.OnChequeAmount2Changed(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ChequeAmount3() As Decimal
        Get
            Return Decimal.Round(mvarChequeAmount3, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Value <> ChequeAmount3 Then
                mvarChequeAmount3 = Value
                Me.OnChequeAmount3Changed(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property CreditCardAmount() As Decimal
        Get
            Return Decimal.Round(mvarCreditCardAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' Same compare-rounded, store-unrounded rule as the other method amounts. This amount
            ' is part of TotalOfPayments.
            If Value <> CreditCardAmount Then
                mvarCreditCardAmount = Value
                Me.OnCreditCardAmountChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property CreditCardAuth() As String
        Get
            Return mvarCreditCardAuth
        End Get
        Set(ByVal Value As String)
            ' Compared after trimming, so a reference that differs only by spaces leaves the
            ' stored text unchanged.
            If Trim(Value) <> Trim(CreditCardAuth) Then
                mvarCreditCardAuth = Value
                Me.OnCreditCardAuthChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property WriteOffAmount() As Decimal
        Get
            Return Decimal.Round(mvarWriteOffAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' A write-off is handled like any other method amount, and TotalOfPayments includes
            ' it.
            If Value <> WriteOffAmount Then
                mvarWriteOffAmount = Value
                Me.OnWriteOffAmountChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property OnlineBankingAmount() As Decimal
        Get
            Return Decimal.Round(mvarOnlineBankingAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' Same compare-rounded, store-unrounded rule as CashAmount.
            If Value <> OnlineBankingAmount Then
                mvarOnlineBankingAmount = Value
                Me.OnOnlineBankingAmountChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property OtherAmount() As Decimal
        Get
            Return Decimal.Round(mvarOtherAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' Same compare-rounded, store-unrounded rule as CashAmount.
            If Value <> OtherAmount Then
                mvarOtherAmount = Value
                Me.OnOtherAmountChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ChequeNo() As String
        Get
            Return mvarChequeNo
        End Get
        Set(ByVal Value As String)
            ' Each cheque number has its own field and events. The trimmed comparison means
            ' padding alone is never recorded as a change.
            If Trim(Value) <> Trim(ChequeNo) Then
                mvarChequeNo = Value
                Me.OnChequeNoChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ChequeNo2() As String
        Get
            Return mvarChequeNo2
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(ChequeNo2) Then
                mvarChequeNo2 = Value
                Me.OnChequeNo2Changed(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ChequeNo3() As String
        Get
            Return mvarChequeNo3
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(ChequeNo3) Then
                mvarChequeNo3 = Value
                Me.OnChequeNo3Changed(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ReceiptNo() As String
        Get
            Return mvarReceiptNo
        End Get
        Set(ByVal Value As String)
            ' Compared after trimming, like the other string fields.
            If Trim(Value) <> Trim(ReceiptNo) Then
                mvarReceiptNo = Value
                Me.OnReceiptNoChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ReceivedStaffMI() As String
        Get
            Return mvarReceivedStaffMI
        End Get
        Set(ByVal Value As String)
            ' The ReceivedStaff name parts feed the computed ReceivedBy property. Changing them
            ' raises only their own events, and ReceivedBy has no change event.
            If Trim(Value) <> Trim(ReceivedStaffMI) Then
                mvarReceivedStaffMI = Value
                Me.OnReceivedStaffMIChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ReceivedStaffTitle() As String
        Get
            Return mvarReceivedStaffTitle
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(ReceivedStaffTitle) Then
                mvarReceivedStaffTitle = Value
                Me.OnReceivedStaffTitleChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ReceivedStaffID() As Integer
        Get
            Return mvarReceivedStaffID
        End Get
        Set(ByVal Value As Integer)
            ' A plain integer comparison: assigning the current ID raises nothing.
            If Value <> ReceivedStaffID Then
                mvarReceivedStaffID = Value
                Me.OnReceivedStaffIDChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public Property ReceivedStaffLastName() As String
        Get
            Return mvarReceivedStaffLastName
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(ReceivedStaffLastName) Then
                mvarReceivedStaffLastName = Value
                Me.OnReceivedStaffLastNameChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property ReceivedStaffFirstName() As String
        Get
            Return mvarReceivedStaffFirstName
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(ReceivedStaffFirstName) Then
                mvarReceivedStaffFirstName = Value
                Me.OnReceivedStaffFirstNameChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaidByTitle() As String
        Get
            Return mvarPaidByTitle
        End Get
        Set(ByVal Value As String)
            ' The PaidBy name parts feed the computed PaidBy property. These setters raise their
            ' own events but never PaidByChanged.
            If Trim(Value) <> Trim(PaidByTitle) Then
                mvarPaidByTitle = Value
                Me.OnPaidByTitleChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaidByLastName() As String
        Get
            Return mvarPaidByLastName
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(PaidByLastName) Then
                mvarPaidByLastName = Value
                Me.OnPaidByLastNameChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaidByFirstName() As String
        Get
            Return mvarPaidByFirstName
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(PaidByFirstName) Then
                mvarPaidByFirstName = Value
                Me.OnPaidByFirstNameChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property PaidByMI() As String
        Get
            Return mvarPaidByMI
        End Get
        Set(ByVal Value As String)
            If Trim(Value) <> Trim(PaidByMI) Then
                mvarPaidByMI = Value
                Me.OnPaidByMIChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property DoctorID() As Integer
        Get
            Return mvarDoctorID
        End Get
        Set(ByVal Value As Integer)
            ' Like the other doctor fields, there is no equality check: each assignment raises the
            ' events and marks the object dirty.
            mvarDoctorID = Value
            Me.OnDoctorIDChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    Public Property DoctorTitle() As String
        Get
            Return mvarDoctorTitle
        End Get
        Set(ByVal Value As String)
            mvarDoctorTitle = Value
            Me.OnDoctorTitleChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    Public Property DoctorLastName() As String
        Get
            Return mvarDoctorLastName
        End Get
        Set(ByVal Value As String)
            mvarDoctorLastName = Value
            Me.OnDoctorLastNameChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    Public Property DoctorFirstName() As String
        Get
            Return mvarDoctorFirstName
        End Get
        Set(ByVal Value As String)
            mvarDoctorFirstName = Value
            Me.OnDoctorFirstNameChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    Public Property DoctorMI() As String
        Get
            Return mvarDoctorMI
        End Get
        Set(ByVal Value As String)
            mvarDoctorMI = Value
            Me.OnDoctorMIChanged(New System.EventArgs)
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt from the four PaidBy name parts on each read through getPaidBy. Nothing is cached.
    ''' </summary>
    Public ReadOnly Property PaidBy() As String
        Get
            Return getPaidBy()
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt on each read through getReceivedBy, so a change to the billing preference shows on
    ''' the next read.
    ''' </summary>
    Public ReadOnly Property ReceivedBy() As String
        Get
            Return getReceivedBy()
        End Get
    End Property

    Public ReadOnly Property ItemPays() As BillItemPays
        Get
            Return mvarItemPays
        End Get
    End Property

    Public ReadOnly Property BillPays() As BillPays
        Get
            Return mvarBillPays
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property DoctorName() As String
        Get
            ' The trims remove separators left by empty parts. Last "A", first "B", MI "C" gives
            ' "A B, C". Last "A" alone gives "A , " trimmed to "A". Only an MI "C" gives " , C"
            ' trimmed to "C".
            Return String.Format("{0} {1}, {2}", Me.DoctorLastName, Me.DoctorFirstName, Me.DoctorMI).TrimEnd(" "c, ","c).TrimStart(" "c, ","c)
        End Get
    End Property

    Public Property HicapClaimID() As Nullable(Of Integer)
        Get
            Return mvarHicapClaimID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' A change needs both the value and HasValue to match before it is ignored. Nothing
            ' and 0 share the default 0 but differ in HasValue, so going from Nothing to 0 marks
            ' the object dirty.
            If value.GetValueOrDefault() = mvarHicapClaimID.GetValueOrDefault() AndAlso _
              value.HasValue = mvarHicapClaimID.HasValue Then Return
            ' This setter raises no events at all, and the claim ID is not in the edit snapshot,
            ' so CancelEdit keeps whatever was assigned.
            mvarHicapClaimID = value
            mvarIsDirty = True
        End Set
    End Property

#End Region

#Region " Event Declarations "
    ''' <summary>
    ''' One event per property. Each is raised through its On...Changed method, which also raises
    ''' the general PropertyChanged.
    ''' </summary>
    Public Event PaymentIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentSequenceChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event BillIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event InvoiceNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentRcvdDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentTimeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaidByChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentTypeAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaymentMethodChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ReceiptNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CashAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EFTPOSAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ChequeAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ChequeNoChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ChequeAmount2Changed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ChequeNo2Changed(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ChequeAmount3Changed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ChequeNo3Changed(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event WriteOffAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnlineBankingAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OtherAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CreditCardAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ReceivedStaffIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ReceivedStaffTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ReceivedStaffLastNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ReceivedStaffFirstNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ReceivedStaffMIChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaidByTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaidByLastNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaidByFirstNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PaidByMIChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CreditCardAuthChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event DoctorIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DoctorTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DoctorLastNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DoctorFirstNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DoctorMIChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' A plain event. The Implements clause names only IEditableObject and
    ''' ISearchableObjectProvider, so binding code must subscribe to it directly. It is held back
    ''' while an edit session is open.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    ''' <summary>
    ''' Raised only through OnRemoveMe, from CancelEdit, when an object that has never been
    ''' committed is cancelled. The listener is expected to drop the object from its list.
    ''' </summary>
    Public Event RemoveMe(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "Event Methods"
    ''' <summary>
    ''' Every On...Changed method follows this order: the property's own event first, then
    ''' PropertyChanged carrying the property name.
    ''' </summary>
    Protected Sub OnPaymentIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentIDChanged(Me, e)
        OnPropertyChangedMethod("PaymentID")
    End Sub
    Protected Sub OnPaymentSequenceChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentSequenceChanged(Me, e)
        OnPropertyChangedMethod("PaymentSequence")
    End Sub
    Protected Sub OnBillIDChanged(ByVal e As System.EventArgs)
        RaiseEvent BillIDChanged(Me, e)
        OnPropertyChangedMethod("BillID")
    End Sub
    Protected Sub OnInvoiceNoChanged(ByVal e As System.EventArgs)
        RaiseEvent InvoiceNoChanged(Me, e)
        OnPropertyChangedMethod("InvoiceNo")
    End Sub
    Protected Sub OnPaymentDateChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentDateChanged(Me, e)
        OnPropertyChangedMethod("PaymentDate")
    End Sub
    Protected Sub OnPaymentRcvdDateChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentRcvdDateChanged(Me, e)
        OnPropertyChangedMethod("PaymentRcvdDate")
    End Sub
    Protected Sub OnPaymentTimeChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentTimeChanged(Me, e)
        OnPropertyChangedMethod("PaymentTime")
    End Sub
    ''' <summary>
    ''' Reached only from setAmount. A total that changes because ItemPays changed raises no event
    ''' here.
    ''' </summary>
    Protected Sub OnPaymentAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentAmountChanged(Me, e)
        OnPropertyChangedMethod("PaymentAmount")
    End Sub
    Protected Sub OnPaidByChanged(ByVal e As System.EventArgs)
        RaiseEvent PaidByChanged(Me, e)
        OnPropertyChangedMethod("PaidBy")
    End Sub
    Protected Sub OnPaymentTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentTypeChanged(Me, e)
        OnPropertyChangedMethod("PaymentType")
    End Sub
    Protected Sub OnPaymentTypeAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentTypeAmountChanged(Me, e)
        OnPropertyChangedMethod("PaymentTypeAmount")
    End Sub
    Protected Sub OnPaymentMethodChanged(ByVal e As System.EventArgs)
        RaiseEvent PaymentMethodChanged(Me, e)
        OnPropertyChangedMethod("PaymentMethod")
    End Sub
    Protected Sub OnReceiptNoChanged(ByVal e As System.EventArgs)
        RaiseEvent ReceiptNoChanged(Me, e)
        OnPropertyChangedMethod("ReceiptNo")
    End Sub
    Protected Sub OnCashAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent CashAmountChanged(Me, e)
        OnPropertyChangedMethod("CashAmount")
    End Sub
    Protected Sub OnEftposAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent EFTPOSAmountChanged(Me, e)
        OnPropertyChangedMethod("EFTPOSAmount")
    End Sub
    Protected Sub OnChequeAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent ChequeAmountChanged(Me, e)
        OnPropertyChangedMethod("ChequeAmount")
    End Sub
    Protected Sub OnChequeNoChanged(ByVal e As System.EventArgs)
        RaiseEvent ChequeNoChanged(Me, e)
        OnPropertyChangedMethod("ChequeNo")
    End Sub
    '2
    Protected Sub OnChequeAmount2Changed(ByVal e As System.EventArgs)
        RaiseEvent ChequeAmount2Changed(Me, e)
        OnPropertyChangedMethod("ChequeAmount2")
    End Sub
    Protected Sub OnChequeNo2Changed(ByVal e As System.EventArgs)
        RaiseEvent ChequeNo2Changed(Me, e)
        OnPropertyChangedMethod("ChequeNo2")
    End Sub
    '3
    Protected Sub OnChequeAmount3Changed(ByVal e As System.EventArgs)
        RaiseEvent ChequeAmount3Changed(Me, e)
        OnPropertyChangedMethod("ChequeAmount3")
    End Sub
    Protected Sub OnChequeNo3Changed(ByVal e As System.EventArgs)
        RaiseEvent ChequeNo3Changed(Me, e)
        OnPropertyChangedMethod("ChequeNo3")
    End Sub


    Protected Sub OnWriteOffAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent WriteOffAmountChanged(Me, e)
        OnPropertyChangedMethod("WriteOffAmount")
    End Sub
    Protected Sub OnOnlineBankingAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent OnlineBankingAmountChanged(Me, e)
        OnPropertyChangedMethod("OnlineBankingAmount")
    End Sub
    Protected Sub OnOtherAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent OtherAmountChanged(Me, e)
        OnPropertyChangedMethod("OtherAmount")
    End Sub
    Protected Sub OnCreditCardAmountChanged(ByVal e As System.EventArgs)
        RaiseEvent CreditCardAmountChanged(Me, e)
        OnPropertyChangedMethod("CreditCardAmount")
    End Sub
    Protected Sub OnCreditCardAuthChanged(ByVal e As System.EventArgs)
        RaiseEvent CreditCardAuthChanged(Me, e)
        OnPropertyChangedMethod("CreditCardAuth")
    End Sub

    Protected Sub OnDoctorIDChanged(ByVal e As System.EventArgs)
        RaiseEvent DoctorIDChanged(Me, e)
        OnPropertyChangedMethod("DoctorID")
    End Sub
    Protected Sub OnDoctorTitleChanged(ByVal e As System.EventArgs)
        RaiseEvent DoctorTitleChanged(Me, e)
        OnPropertyChangedMethod("DoctorTitle")
    End Sub
    Protected Sub OnDoctorLastNameChanged(ByVal e As System.EventArgs)
        RaiseEvent DoctorLastNameChanged(Me, e)
        OnPropertyChangedMethod("DoctorLastName")
    End Sub
    Protected Sub OnDoctorFirstNameChanged(ByVal e As System.EventArgs)
        RaiseEvent DoctorFirstNameChanged(Me, e)
        OnPropertyChangedMethod("DoctorFirstName")
    End Sub
    Protected Sub OnDoctorMIChanged(ByVal e As System.EventArgs)
        RaiseEvent DoctorMIChanged(Me, e)
        OnPropertyChangedMethod("DoctorMI")
    End Sub

    Protected Sub OnReceivedStaffIDChanged(ByVal e As System.EventArgs)
        RaiseEvent ReceivedStaffIDChanged(Me, e)
        OnPropertyChangedMethod("ReceivedStaffID")
    End Sub
    Protected Sub OnReceivedStaffTitleChanged(ByVal e As System.EventArgs)
        RaiseEvent ReceivedStaffTitleChanged(Me, e)
        OnPropertyChangedMethod("ReceivedStaffTitle")
    End Sub
    Protected Sub OnReceivedStaffLastNameChanged(ByVal e As System.EventArgs)
        RaiseEvent ReceivedStaffLastNameChanged(Me, e)
        OnPropertyChangedMethod("ReceivedStaffLastName")
    End Sub
    Protected Sub OnReceivedStaffFirstNameChanged(ByVal e As System.EventArgs)
        RaiseEvent ReceivedStaffFirstNameChanged(Me, e)
        OnPropertyChangedMethod("ReceivedStaffFirstName")
    End Sub
    Protected Sub OnReceivedStaffMIChanged(ByVal e As System.EventArgs)
        RaiseEvent ReceivedStaffMIChanged(Me, e)
        OnPropertyChangedMethod("ReceivedStaffMI")
    End Sub
    Protected Sub OnPaidByTitleChanged(ByVal e As System.EventArgs)
        RaiseEvent PaidByTitleChanged(Me, e)
        OnPropertyChangedMethod("PaidByTitle")
    End Sub
    Protected Sub OnPaidByLastNameChanged(ByVal e As System.EventArgs)
        RaiseEvent PaidByLastNameChanged(Me, e)
        OnPropertyChangedMethod("PaidByLastName")
    End Sub
    Protected Sub OnPaidByFirstNameChanged(ByVal e As System.EventArgs)
        RaiseEvent PaidByFirstNameChanged(Me, e)
        OnPropertyChangedMethod("PaidByFirstName")
    End Sub
    Protected Sub OnPaidByMIChanged(ByVal e As System.EventArgs)
        RaiseEvent PaidByMIChanged(Me, e)
        OnPropertyChangedMethod("PaidByMI")
    End Sub

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit session is open, PropertyChanged is suppressed but the per-property events
        ' still fire. EndEdit then sends one PropertyChanged named "All".
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyname As String)
        ' Wraps the name in PropertyChangedEventArgs so each event method can pass a plain string.
        OnPropertyChanged(New PropertyChangedEventArgs(propertyname))
    End Sub

    Private Sub AddPayment(ByVal item As Voucher)
        ' Only a positive PayAmount adds a BillPay; zero or negative amounts add nothing.
        If item.PayAmount > 0 Then
            Dim pay As New BillPay(item)
            Me.BillPays.Add(pay)

            Dim vos As VoucherService
            For Each vos In item.Services
            Next
        End If
    End Sub
#End Region

#Region "Helper methods"
    Private Function getPaidBy() As String
        ' Passes the name parts in title, first, MI, last order with True, and converts the result
        ' with CStr.
        Return CStr(GetPatientName(PaidByTitle, PaidByFirstName, PaidByMI, PaidByLastName, True))
    End Function

    Private Function getReceivedBy() As String
        Dim pref As Object
        ' Returned as Object, so it can be Nothing when no preference value is available.
        pref = UserPreferences.getInstance().SystemPreference(SystemPreferences.BillingSystem)
        Dim strLastName As String = ReceivedStaffLastName
        If Not pref Is Nothing Then
            ' Only a preference equal to False shortens the name; Nothing leaves the full last
            ' name. The comparison is late-bound on an Object.
            If pref = False Then
                ' A trimmed last name longer than one character is cut to its first letter, so
                ' "Xyz" becomes "X". Names of one character or fewer are passed through untrimmed.
                If Trim(strLastName).Length > 1 Then
                    strLastName = Trim(strLastName).Substring(0, 1)
                End If
            End If
        End If
        Return CStr(GetPatientName(ReceivedStaffTitle, ReceivedStaffFirstName, ReceivedStaffMI, strLastName, True))
    End Function

    Public Sub ClonePayTypes()
        ' Clears first so repeated calls replace the copy instead of appending duplicates. Each
        ' PaymentType goes through Clone rather than being added by reference.
        ClonePaymentTypes.Clear()
        Dim ptype As PaymentType
        For Each ptype In PaymentTypes
            ClonePaymentTypes.Add(DirectCast(ptype.Clone, PaymentType))
        Next
    End Sub

    Public Sub copyClonedPayTypes()
        ' Reverse of ClonePayTypes: empties PaymentTypes and refills it with Clone results from
        ' ClonePaymentTypes.
        PaymentTypes.Clear()
        Dim ptype As PaymentType
        For Each ptype In ClonePaymentTypes
            PaymentTypes.Add(DirectCast(ptype.Clone, PaymentType))
        Next
    End Sub
#End Region

#Region "Edit Support"
    ''' <summary>
    ''' Snapshot fields that mirror the mvar fields, filled by SaveState at BeginEdit and copied
    ''' back by RestoreState on CancelEdit.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mPaymentID As Integer
    Private mPaymentSequence As Integer
    Private mBillID As Integer
    Private mInvoiceNo As String
    Private mPaymentDate As Date
    Private mPaymentRcvdDate As Date
    Private mPaymentTime As Date
    Private mPaymentType As String
    Private mPaymentAmount As Decimal
    Private mPaidBy As String
    Private mPaymentTypeAmount As Decimal
    Private mPaymentMethod As String
    Private mCashAmount As Decimal
    Private mEFTPOSAmount As Decimal
    Private mChequeAmount As Decimal
    Private mCreditCardAmount As Decimal
    Private mWriteOffAmount As Decimal
    Private mOnlineBankingAmount As Decimal
    Private mOtherAmount As Decimal
    Private mCreditCardAuth As String
    Private mChequeNo As String
    Private mReceiptNo As String
    Private mReceivedStaffCode As String

    Private mChequeNo2 As String
    Private mChequeAmount2 As Decimal
    Private mChequeNo3 As String
    Private mChequeAmount3 As Decimal


    Private mDoctorID As Integer
    Private mDoctorLastName As String
    Private mDoctorFirstName As String
    Private mDoctorTitle As String
    Private mDoctorMI As String
    Private mReceivedStaffID As Integer
    Private mReceivedStaffTitle As String
    Private mReceivedStaffLastName As String
    Private mReceivedStaffFirstName As String
    Private mReceivedStaffMI As String
    Private mPaidByTitle As String
    Private mPaidByLastName As String
    Private mPaidByFirstName As String
    Private mPaidByMI As String

    ''' <summary>
    ''' True until the first EndEdit, unless the loading constructor cleared it. While True,
    ''' CancelEdit removes the object instead of restoring it.
    ''' </summary>
    Private mEditableNew As Boolean = True
    ''' <summary>
    ''' Marks an open edit session. It suppresses PropertyChanged and stops BeginEdit from
    ''' overwriting an existing snapshot.
    ''' </summary>
    Private mIsEditing As Boolean

    Private Sub SaveState()
        ' Copies the scalar fields only. ItemPays, BillPays, PaymentTypes, mvarHasItems,
        ' mvarAmount and mvarHicapClaimID are not saved, so a cancel leaves their changes in
        ' place.
        mIsDirty = mvarIsDirty : mIsNew = mvarIsNew : mPaymentID = mvarPaymentID
        mPaymentSequence = mvarPaymentSequence : mBillID = mvarBillID : mInvoiceNo = mvarInvoiceNo : mPaymentDate = mvarPaymentDate
        mPaymentRcvdDate = mvarPaymentRcvdDate : mPaymentTime = mvarPaymentTime : mPaymentType = mvarPaymentType : mPaymentAmount = mvarPaymentAmount
        mPaidBy = mvarPaidBy : mPaymentTypeAmount = mvarPaymentTypeAmount : mPaymentMethod = mvarPaymentMethod : mCashAmount = mvarCashAmount
        mEFTPOSAmount = mvarEFTPOSAmount : mChequeAmount = mvarChequeAmount : mCreditCardAmount = mvarCreditCardAmount : mWriteOffAmount = mvarWriteOffAmount
        mOnlineBankingAmount = mvarOnlineBankingAmount : mOtherAmount = mvarOtherAmount : mCreditCardAuth = mvarCreditCardAuth : mChequeNo = mvarChequeNo
        mReceiptNo = mvarReceiptNo : mReceivedStaffCode = mvarReceivedStaffCode

        mChequeNo2 = mvarChequeNo2 : mChequeAmount2 = mvarChequeAmount2
        mChequeNo3 = mvarChequeNo3 : mChequeAmount3 = mvarChequeAmount3

        mDoctorID = mvarDoctorID : mDoctorLastName = mvarDoctorLastName : mDoctorFirstName = mvarDoctorFirstName : mDoctorTitle = mvarDoctorTitle : mDoctorMI = mvarDoctorMI
        mReceivedStaffID = mvarReceivedStaffID
        mReceivedStaffTitle = mvarReceivedStaffTitle : mReceivedStaffLastName = mvarReceivedStaffLastName : mReceivedStaffFirstName = mvarReceivedStaffFirstName : mReceivedStaffMI = mvarReceivedStaffMI
        mPaidByTitle = mvarPaidByTitle : mPaidByLastName = mvarPaidByLastName : mPaidByFirstName = mvarPaidByFirstName : mPaidByMI = mvarPaidByMI
        ' Set last so PropertyChanged is suppressed only once the snapshot is complete.
        mIsEditing = True
    End Sub

    Private Sub RestoreState()
        ' Writes straight to the fields, so no change events fire for the restored values. Bound
        ' controls are not notified by this method.
        mvarIsDirty = mIsDirty : mvarIsNew = mIsNew : mvarPaymentID = mPaymentID
        mvarPaymentSequence = mPaymentSequence : mvarBillID = mBillID : mvarInvoiceNo = mInvoiceNo : mvarPaymentDate = mPaymentDate
        mvarPaymentRcvdDate = mPaymentRcvdDate : mvarPaymentTime = mPaymentTime : mvarPaymentType = mPaymentType : mvarPaymentAmount = mPaymentAmount
        mvarPaidBy = mPaidBy : mvarPaymentTypeAmount = mPaymentTypeAmount : mvarPaymentMethod = mPaymentMethod : mvarCashAmount = mCashAmount
        mvarEFTPOSAmount = mEFTPOSAmount : mvarChequeAmount = mChequeAmount : mvarCreditCardAmount = mCreditCardAmount : mvarWriteOffAmount = mWriteOffAmount
        mvarOnlineBankingAmount = mOnlineBankingAmount : mvarOtherAmount = mOtherAmount : mvarCreditCardAuth = mCreditCardAuth : mvarChequeNo = mChequeNo
        mvarReceiptNo = mReceiptNo : mvarReceivedStaffCode = mReceivedStaffCode

        mvarChequeNo2 = mChequeNo2 : mvarChequeAmount2 = mChequeAmount2
        mvarChequeNo3 = mChequeNo3 : mvarChequeAmount3 = mChequeAmount3

        mvarDoctorID = mDoctorID : mvarDoctorLastName = mDoctorLastName : mvarDoctorFirstName = mDoctorFirstName : mvarDoctorTitle = mDoctorTitle : mvarDoctorMI = mDoctorMI
        mvarReceivedStaffID = mReceivedStaffID
        mvarReceivedStaffTitle = mReceivedStaffTitle : mvarReceivedStaffLastName = mReceivedStaffLastName : mvarReceivedStaffFirstName = mReceivedStaffFirstName : mvarReceivedStaffMI = mReceivedStaffMI


        mvarPaidByTitle = mPaidByTitle : mvarPaidByLastName = mPaidByLastName : mvarPaidByFirstName = mPaidByFirstName : mvarPaidByMI = mPaidByMI
        ' Closes the session that SaveState opened.
        mIsEditing = False
    End Sub

#Region "IEditableObject Members"

    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' Bindings may call BeginEdit several times. Only the first call takes a snapshot, so
        ' later calls cannot overwrite the original values with edited ones.
        If Not mIsEditing Then
            SaveState()
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If mIsEditing Then
            ' An object that was never committed is not restored. RemoveMe asks the owner to drop
            ' it, and the session is closed here because RestoreState is not called.
            If mEditableNew Then
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' The restore resets PaymentID and PaymentSequence without touching the children.
                ' The two calls that follow copy the restored values back into every child record,
                ' which the setters had already changed.
                RestoreState()
                setChildrenID()
                setChildrenSeq()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        If mIsEditing Then
            ' Committing clears mEditableNew, so any later CancelEdit restores fields instead of
            ' raising RemoveMe.
            mIsEditing = False
            mEditableNew = False
            ' Sent after mIsEditing is cleared so OnPropertyChanged lets it through, telling
            ' listeners that any property may have changed.
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Called only from CancelEdit, for an object still marked as never committed.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

#End Region

#Region "Persistence Methods"

    ''' <summary>
    ''' Copies the current PaymentID into every BillPay and BillItemPay. It is called from the
    ''' PaymentID setter and after a cancelled edit.
    ''' </summary>
    Private Sub setChildrenID()
        Dim pay As BillPay
        For Each pay In BillPays
            pay.PaymentID = PaymentID
        Next
        Dim itemPay As BillItemPay
        For Each itemPay In ItemPays
            itemPay.PaymentID = PaymentID
        Next
    End Sub

    ''' <summary>
    ''' Copies the current PaymentSequence into every child record, in the same way setChildrenID
    ''' does for the ID.
    ''' </summary>
    Private Sub setChildrenSeq()
        Dim pay As BillPay
        For Each pay In BillPays
            pay.PaymentSequence = PaymentSequence
        Next
        Dim itemPay As BillItemPay
        For Each itemPay In ItemPays
            itemPay.PaymentSequence = PaymentSequence
        Next
    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly can mark the payment clean. No event is raised.
    ''' </summary>
    Friend Sub ClearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Turns the new flag off without raising events or changing mEditableNew.
    ''' </summary>
    Public Sub ClearNew()
        mvarIsNew = False
    End Sub

#End Region

#Region "ISearchableObjectProvider"
    ''' <summary>
    ''' The requested type is ignored, and a new PaymentDBLayer is created on each call.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Dim dbLayer As New PaymentDBLayer
        Return dbLayer
    End Function
#End Region

End Class
