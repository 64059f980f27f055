''' <summary>
''' Holds scanner settings as plain properties with defaults of "PDF" format, "B&amp;W" colour, "100
''' x 100" resolution and tolerance 0, and none of the values are checked. IsNew is true while ID is
''' zero or negative, so a fresh instance counts as new. GetToleranceBasisPoints divides Tolerance
''' by 10 and then by 100 using floating-point division; for example, 250 gives 25.0 and then 0.25.
''' Zero returns 0.0 directly, and a negative tolerance gives a negative result. ShowInterface
''' defaults to False.
''' </summary>
Public Class ScannerProperties

    Private _ffmt As String = "PDF"
    Private _clr As String = "B&W"
    Private _resl As String = "100 x 100"
    Private _tol As Integer = 0
    Private _ID As Integer
    Private _ShowInterface As Boolean

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return Me.ID <= 0
        End Get
    End Property

    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set(ByVal Value As Integer)
            Me._ID = Value
        End Set
    End Property

    Public Property Tolerance() As Integer
        Get
            Return Me._tol
        End Get
        Set(ByVal value As Integer)
            Me._tol = value
        End Set
    End Property
    Public ReadOnly Property GetToleranceBasisPoints() As Double
        Get
            If Me.Tolerance = 0 Then
                Return 0.0

            End If
            Return (Me.Tolerance / 10) / 100
        End Get

    End Property
    Public Property FileFormat() As String
        Get
            Return Me._ffmt
        End Get
        Set(ByVal Value As String)
            Me._ffmt = Value
        End Set
    End Property

    Public Property Clr() As String
        Get
            Return Me._clr
        End Get
        Set(ByVal Value As String)
            Me._clr = Value
        End Set
    End Property

    Public Property Resl() As String
        Get
            Return Me._resl
        End Get
        Set(ByVal Value As String)
            Me._resl = Value
        End Set
    End Property

    Public Property ShowInterface() As Boolean
        Get
            Return Me._ShowInterface
        End Get
        Set(ByVal Value As Boolean)
            Me._ShowInterface = Value
        End Set
    End Property


End Class
