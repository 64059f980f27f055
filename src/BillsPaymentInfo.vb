' Keeps payment and due totals for a list of vouchers, plus the amounts entered for each way of
' paying. TotalPayment and TotalDue cache their sums and only re-sum the list while their change
' flag is True. Setting a flag to True is how callers mark the cache stale, and it raises events
' so listeners re-read the totals. TotalBalance combines the two cached totals with an old-payment
' sum that is worked out again on every read. Each tender-amount setter raises its own event and
' then TotalOfPaymentsChanged.
Imports GPC.Application
Public Class BillsPaymentInfo
    Inherits System.Object

    ' The class Private members.
    Private parent As Common.HList(Of Voucher)
    ' The class Constructor(s).
    Public Sub New(ByVal parent As Common.HList(Of Voucher))
        Me.parent = parent
    End Sub


    ' The class private members.
    Private mvarPaymentChanged As Boolean = True
    ''' <summary>
    ''' Both flags start True so the first read of each total sums the list.
    ''' </summary>
    Private mvarDueChanged As Boolean = True

    ''' <summary>
    ''' Cached sums, only current while the matching change flag is False.
    ''' </summary>
    Private mvarTotalPayment, mvarTotalDue As Decimal
    ''' <summary>
    ''' Kept unrounded; each getter rounds to 2 places on the way out.
    ''' </summary>
    Private mvarCashAmount, mvarEftposAmount, mvarChequeAmount As Decimal
    Private mvarChequeNumber As String = ""
    Private mvarCreditCardAmount, mvarWriteOffAmount As Decimal

    ' The class Events(s).

    Public Event TotalPaymentChanged As EventHandler
    Public Event TotalDueChanged As EventHandler
    Public Event TotalBalanceChanged As EventHandler

    Public Event CashAmountChanged As EventHandler
    Public Event EftposAmountChanged As EventHandler
    Public Event ChequeAmountChanged As EventHandler
    Public Event ChequeNumberChanged As EventHandler
    Public Event CreditCardAmountChanged As EventHandler
    Public Event TotalOfPaymentsChanged As EventHandler
    Public Event WriteOffAmountChanged As EventHandler

    ' The class properties.

    Public Property IsPaymentChanged() As Boolean
        Get
            Return mvarPaymentChanged
        End Get
        Set(ByVal Value As Boolean)
            mvarPaymentChanged = Value
            ' Only a True value notifies listeners; the getters write False through this setter,
            ' which stays silent.
            If Value Then
                RaiseEvent TotalPaymentChanged(Me, New EventArgs)
                RaiseEvent TotalBalanceChanged(Me, New EventArgs)

            End If
        End Set
    End Property
    Public Property IsDueChanged() As Boolean
        Get
            Return mvarDueChanged
        End Get
        Set(ByVal Value As Boolean)
            mvarDueChanged = Value
            ' Same rule as IsPaymentChanged, but it raises the due and balance events.
            If Value Then
                RaiseEvent TotalDueChanged(Me, New EventArgs)
                RaiseEvent TotalBalanceChanged(Me, New EventArgs)
            End If
        End Set

    End Property

    Public Property TotalPayment() As Decimal
        Get
            ' When the flag is False, the cached sum is returned without walking the list.
            If IsPaymentChanged Then
                Dim v As Voucher
                mvarTotalPayment = 0D
                ' This return comes before the flag is cleared, so with no list the flag stays
                ' True and every read checks again.
                If parent Is Nothing Then
                    Return 0
                End If
                For Each v In parent
                    mvarTotalPayment += v.PayAmount
                Next
            End If
            Me.IsPaymentChanged = False
            ' The cache holds the unrounded sum; only the returned value is rounded.
            Return Math.Round(mvarTotalPayment, 2)
        End Get
        Set(ByVal Value As Decimal)


        End Set
    End Property

    Private ReadOnly Property TotalOfPayments() As Decimal
        Get
            ' Each part is rounded before adding, e.g. cash 10.004 and cheque 5.004 give 10.00 +
            ' 5.00 = 15.00.
            Return Math.Round(Me.CashAmount + Me.ChequeAmount + Me.CreditCardAmount + EftposAmount + WriteOffAmount, 2)
        End Get
    End Property
    Private Property CashAmount() As Decimal
        Get
            Return Math.Round(mvarCashAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            mvarCashAmount = Value
            ' There is no equality check, so assigning the same value still raises both events.
            OnCashAmountChanged(New System.EventArgs())
        End Set
    End Property


    Private Property EftposAmount() As Decimal
        Get
            Return Math.Round(mvarEftposAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            mvarEftposAmount = Value
            OnEftposAmountChanged(New System.EventArgs())
        End Set
    End Property

    Private Property ChequeAmount() As Decimal
        Get
            Return Math.Round(mvarChequeAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            mvarChequeAmount = Value
            OnChequeAmountChanged(New System.EventArgs())
        End Set
    End Property

    Private Property CreditCardAmount() As Decimal
        Get
            Return Math.Round(mvarCreditCardAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            mvarCreditCardAmount = Value
            OnCreditCardAmountChanged(New System.EventArgs())
        End Set
    End Property

    Private Property ChequeNumber() As String
        Get
            Return mvarChequeNumber
        End Get
        Set(ByVal Value As String)
            mvarChequeNumber = Value
            ' A cheque number is not an amount, so this raises only its own event and not
            ' TotalOfPaymentsChanged.
            OnChequeNumberChanged(New System.EventArgs())
        End Set
    End Property

    Private Property WriteOffAmount() As Decimal
        Get
            Return Math.Round(mvarWriteOffAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            mvarWriteOffAmount = Value
            OnWriteOffAmountChanged(New System.EventArgs())
        End Set
    End Property

    Public ReadOnly Property TotalDue() As Decimal
        Get
            ' Same caching scheme as TotalPayment, summing each voucher's Due.
            If IsDueChanged Then
                Dim v As Voucher
                mvarTotalDue = 0D
                If parent Is Nothing Then
                    Return 0
                End If
                For Each v In parent
                    mvarTotalDue += v.Due
                Next
            End If
            IsDueChanged = False
            ' Unlike TotalPayment, the cached value itself is stored rounded.
            mvarTotalDue = Math.Round(mvarTotalDue, 2)
            Return Math.Round(mvarTotalDue, 2)
        End Get

    End Property

    Private ReadOnly Property TotalOldPayment() As Decimal
        Get
            ' Not cached: OldPayAmount is summed over the list on every read.
            Dim res As Decimal = 0D
            If parent Is Nothing Then
                Return 0
            End If
            Dim v As Voucher

            For Each v In parent
                res += v.OldPayAmount
            Next

            Return Math.Round(res, 2)

        End Get
    End Property

    Public ReadOnly Property TotalBalance() As Decimal
        Get
            ' Reading this refreshes both cached totals as needed; e.g. due 100.00, old payments
            ' 20.00 and payment 50.00 give a balance of 70.00.
            Return Math.Round(Me.TotalDue + Me.TotalOldPayment - Me.TotalPayment, 2)
        End Get

    End Property

    ' The class methods.
    Protected Sub OnCashAmountChanged(ByVal e As EventArgs)
        RaiseEvent CashAmountChanged(Me, e)
        OnTotalOfPaymentsChanged(e)
    End Sub

    Protected Sub OnEftposAmountChanged(ByVal e As EventArgs)
        RaiseEvent EftposAmountChanged(Me, e)
        OnTotalOfPaymentsChanged(e)
    End Sub
    Protected Sub OnChequeAmountChanged(ByVal e As EventArgs)
        RaiseEvent ChequeAmountChanged(Me, e)
        OnTotalOfPaymentsChanged(e)
    End Sub
    Protected Sub OnChequeNumberChanged(ByVal e As EventArgs)
        RaiseEvent ChequeNumberChanged(Me, e)
    End Sub
    Protected Sub OnCreditCardAmountChanged(ByVal e As EventArgs)
        RaiseEvent CreditCardAmountChanged(Me, e)
        OnTotalOfPaymentsChanged(e)
    End Sub
    ''' <summary>
    ''' Raised after any of the cash, EFTPOS, cheque, credit card or write-off amounts is set.
    ''' </summary>
    Protected Sub OnTotalOfPaymentsChanged(ByVal e As EventArgs)
        RaiseEvent TotalOfPaymentsChanged(Me, e)
    End Sub

    Protected Sub OnWriteOffAmountChanged(ByVal e As EventArgs)
        RaiseEvent WriteOffAmountChanged(Me, e)
        OnTotalOfPaymentsChanged(e)
    End Sub


End Class
