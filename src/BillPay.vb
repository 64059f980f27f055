Imports HWSCommon

''' <summary>
''' The part of a payment that goes to one bill (BILL_PAY row), with the bill's doctor.
''' </summary>
Public Class BillPay
    ''' <summary>
    ''' Unlike an allocation, a bill payment keeps no dirty flag: the setters below store whatever
    ''' they are given.
    ''' </summary>
    Private mvarPaymentID As Integer
    Private mvarPaymentSequence As Integer
    Private mvarBillID As Integer
    Private mvarAmount As Decimal
    Private mvarDoctorID As Integer
    Private mvarDoctorTitle As String
    Private mvarDoctorFirstName As String
    Private mvarDoctorLastName As String
    Private mvarDoctorMI As String
    ''' <summary>
    ''' Starts True, so a BillPay built from a bill counts as not yet stored; ClearNew is the only
    ''' way to turn it off.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Takes the bill's key and doctor, and the amount the bill is being paid (PayAmount).
    ''' </summary>
    Public Sub New(ByVal bill As Voucher)
        ' bill must not be Nothing. Its ID and DoctorID may be empty, and GetValueOrDefault turns
        ' an empty one into 0, so a bill with no ID yet gives BillID 0. PaymentID and
        ' PaymentSequence stay 0 until set.
        mvarBillID = bill.ID.GetValueOrDefault
        mvarDoctorID = bill.DoctorID.GetValueOrDefault
        ' The doctor's title and names are copied from the bill as they are, empty or not.
        mvarDoctorTitle = bill.DoctorTitle
        mvarDoctorFirstName = bill.DoctorFname
        mvarDoctorLastName = bill.DoctorLname
        mvarDoctorMI = bill.DoctorMi
        ' The amount is copied once here as a Decimal, so later changes to the bill's PayAmount do
        ' not reach this BillPay.
        mvarAmount = bill.PayAmount
    End Sub

    Public Property PaymentID() As Integer
        Get
            Return mvarPaymentID
        End Get
        Set(ByVal Value As Integer)
            mvarPaymentID = Value
        End Set
    End Property

    Public Property PaymentSequence() As Integer
        Get
            Return mvarPaymentSequence
        End Get
        Set(ByVal Value As Integer)
            mvarPaymentSequence = Value
        End Set
    End Property

    Public Property BillID() As Integer
        Get
            Return mvarBillID
        End Get
        Set(ByVal Value As Integer)
            mvarBillID = Value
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

    Public Property DoctorID() As Integer
        Get
            Return mvarDoctorID
        End Get
        Set(ByVal Value As Integer)
            mvarDoctorID = Value
        End Set
    End Property

    Public Property DoctorTitle() As String
        Get
            Return mvarDoctorTitle
        End Get
        Set(ByVal Value As String)
            mvarDoctorTitle = Value
        End Set
    End Property

    Public Property DoctorFirstName() As String
        Get
            Return mvarDoctorFirstName
        End Get
        Set(ByVal Value As String)
            mvarDoctorFirstName = Value
        End Set
    End Property

    Public Property DoctorLastName() As String
        Get
            Return mvarDoctorLastName
        End Get
        Set(ByVal Value As String)
            mvarDoctorLastName = Value
        End Set
    End Property

    Public Property DoctorMI() As String
        Get
            Return mvarDoctorMI
        End Get
        Set(ByVal Value As String)
            mvarDoctorMI = Value
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public Sub ClearNew()
        mvarIsNew = False
    End Sub
End Class

''' <summary>
''' The bills a payment pays (Payment.BillPays).
''' </summary>
Public Class BillPays
    Inherits BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As BillPay
        Get
            Return CType(List(index), BillPay)
        End Get
    End Property

    ''' <summary>
    ''' BillPay has no constructor without a bill, so entries come in through Add as BillPay objects
    ''' already built from their bills.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As BillPay)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As BillPay)
        List.Remove(item)
    End Sub
End Class
