Imports System.ComponentModel
Imports GPC.Application.Common

Public Class PatientBills
    Private mvarPatient As Patient
    Private mvarBills As HList(Of Voucher)
    Private mvarPayAmount As Decimal
    Private mvarUpdatePayFlag As Boolean
    Dim mPaymentManager As New PaymentManager
    Dim mvarPayInfo As BillsPaymentInfo
    '====================
    '   Property : UpdatePayFlag
    '   Purpose  : Used to indicate if the Bill class should be updated in response to a 
    '              change in the PayAmount of the voucher collection. If the PayAmount
    '              property of this object is changed, the PayAmount of each voucher in the
    '              collection should not be automatically updated because it is done using
    '              the PayAmount in the PaymentManager.Pay routine.
    '              However, if only the Voucher value is changed, then the PayAmount of 
    '              PatientBill should be updated to reflect the change (in case another routine
    '              needs to consult the PayAmount of the Patientbill.
    '====================
    Public Property UpdatePayFlag() As Boolean
        Get
            Return mvarUpdatePayFlag
        End Get
        Set(ByVal Value As Boolean)
            mvarUpdatePayFlag = Value
        End Set
    End Property
    Public Property Patient() As Patient
        Get
            Return mvarPatient
        End Get
        Set(ByVal Value As Patient)
            mvarPatient = Value
        End Set
    End Property

    ''' <summary>
    ''' Set this before reading PayAmount, Due or Balance, which loop over it with no check for
    ''' Nothing.
    ''' </summary>
    Public Property Bills() As HList(Of Voucher)
        Get
            Return mvarBills
        End Get
        Set(ByVal Value As HList(Of Voucher))
            ' Detach from the old list before the swap so its changes no longer reach this
            ' object. Handlers are attached only after the totals have been computed.
            removeHandlers()
            mvarBills = Value
            mvarPayInfo = New BillsPaymentInfo(Value)
            calcPayAmount()
            addHandlers()
        End Set
    End Property

    Public ReadOnly Property PayInfo() As BillsPaymentInfo
        Get
            Return mvarPayInfo
        End Get
    End Property

    Public Property PayAmount() As Decimal
        Get
            ' The value read back is the sum of the vouchers' PayAmount, not the stored value.
            ' It is rounded to 2 places with Decimal.Round's default banker's rounding, so
            ' 2.345 becomes 2.34 and 2.355 becomes 2.36.
            Dim _v As Voucher
            Dim _amount As Decimal
            For Each _v In Bills
                _amount = _amount + _v.PayAmount
            Next
            Return Decimal.Round(_amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' The flag is cleared while PaymentManager.Pay runs, so the voucher change events
            ' it causes do not overwrite mvarPayAmount. If Pay throws, the flag stays False.
            UpdatePayFlag = False
            ' A request above the total due is capped. With Due at 120.00, a request of 150
            ' pays 120.00.
            If Value > Due Then
                Value = Due
            End If
            Me.mvarPayAmount = Value
            mPaymentManager.Pay(Me, Value)
            UpdatePayFlag = True
            OnPayAmountChanged(EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property Due() As Decimal

        Get
            Dim _v As Voucher
            Dim _due As Decimal
            For Each _v In Bills
                _due = _due + _v.Due
            Next
            Return Decimal.Round(_due, 2)
        End Get

    End Property

    Public ReadOnly Property Balance() As Decimal
        Get
            Dim _v As Voucher
            ' Balance is Due minus the sum of PayAmount, rounded once at the end. Due 100.00
            ' with payments of 30.00 and 25.50 gives 44.50.
            Dim _bal As Decimal = Due
            For Each _v In Bills
                _bal = _bal - _v.PayAmount
            Next
            Return Decimal.Round(_bal, 2)

        End Get
    End Property


    Private Sub addHandlers()
        If Not mvarBills Is Nothing Then
            AddHandler mvarBills.ListItemChanged, AddressOf BillsListChanged

        End If
    End Sub

    Private Sub removeHandlers()
        If Not mvarBills Is Nothing Then
            RemoveHandler mvarBills.ListItemChanged, AddressOf BillsListChanged
        End If
    End Sub

    Private Sub BillsListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        Dim _v As Voucher
        Dim _amount As Decimal = 0

        If UpdatePayFlag Then
            For Each _v In Bills
                _amount = _amount + _v.PayAmount
            Next
            mvarPayAmount = _amount
        End If
        ' These flags are set whatever the value of UpdatePayFlag.
        PayInfo.IsPaymentChanged = True
        PayInfo.IsDueChanged = True
        OnPayAmountChanged(EventArgs.Empty)

    End Sub

    Public Event PayAmountChanged As EventHandler
    Public Event DueChanged As EventHandler
    Public Event BalanceChanged As EventHandler

    Private Sub calcPayAmount()
        Dim _v As Voucher
        Dim _amount As Decimal = 0
        For Each _v In Bills
            _amount = _amount + _v.PayAmount
        Next
        mvarPayAmount = _amount
        OnPayAmountChanged(EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Any voucher change can move all three totals, so all three events are raised together.
    ''' </summary>
    Protected Overridable Sub OnPayAmountChanged(ByVal e As EventArgs)
        RaiseEvent PayAmountChanged(Me, e)
        RaiseEvent DueChanged(Me, e)
        RaiseEvent BalanceChanged(Me, e)

    End Sub

    Public Sub pay()
        Dim _v As Voucher
        For Each _v In Bills
            _v.Pay()
        Next

    End Sub

    Public Sub resetPay()
        Dim _v As Voucher
        For Each _v In Bills
            _v.resetPay()
        Next

    End Sub

End Class
