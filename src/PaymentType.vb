''' <summary>
''' One tender of a payment: how much was paid in which way (cash, a cheque and its number, a
''' card...). PaymentDBLayer.shUpdateAmount writes a list of them into the payment's amounts.
''' </summary>
Public Class PaymentType
    Private mvarType As TypesOfPayment
    Private mvarAmount As Decimal
    Private mvarDetails As String

    Public Property Type() As TypesOfPayment
        Get
            Return mvarType
        End Get
        Set(ByVal Value As TypesOfPayment)
            mvarType = Value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return mvarAmount
        End Get
        Set(ByVal Value As Decimal)
            mvarAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' The cheque number for a cheque tender.
    ''' </summary>
    Public Property Details() As String
        Get
            Return mvarDetails
        End Get
        Set(ByVal Value As String)
            mvarDetails = Value
        End Set
    End Property

    ''' <summary>
    ''' A separate copy with the same values (Payment.ClonePayTypes keeps a snapshot of them).
    ''' </summary>
    Public ReadOnly Property Clone() As Object
        Get
            Return Me.MemberwiseClone()
        End Get
    End Property
End Class

''' <summary>
''' The tenders of one payment (Payment.PaymentTypes).
''' </summary>
Public Class PaymentTypes
    Inherits HWSCommon.BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As PaymentType
        Get
            Return CType(List(index), PaymentType)
        End Get
    End Property

    Public Overloads Sub Add(ByVal item As PaymentType)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As PaymentType)
        List.Remove(item)
    End Sub

    Public Overrides Function AddNew() As Object
        Dim item As New PaymentType
        Add(item)
        Return item
    End Function
End Class

''' <summary>
''' The ways a payment can be tendered (PaymentType.Type), one per amount field of a Payment;
''' None marks a tender with no way chosen.
''' </summary>
Public Enum TypesOfPayment
    None = 0
    Cash
    Cheque
    Cheque2
    Cheque3
    Creditcard
    Eftpos
    Online
    Other
    WriteOff
End Enum
