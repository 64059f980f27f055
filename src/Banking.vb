''' <summary>
''' Holds one banking period: its bank code, open and close dates, the closing staff code, link
''' numbers, per-method deposit totals and a BankingDetails collection. Only the detail list drives
''' dirty tracking. The class listens to the collection's ListChanged event, sets its own flag and
''' the collection's through SetDirty, and re-raises the event with itself as sender. Plain property
''' setters never mark it dirty. Read-only views format unset dates as empty strings and clamp
''' negative deposit amounts to zero before rounding to two places.
''' </summary>
Public Class Banking
    Private _isdirty As Boolean
    Public Event ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
    End Property
    ''' <summary>
    ''' Write-only setter that also pushes the same value down to the detail collection, so True
    ''' marks both levels and False clears both. ClearDirty, by contrast, resets only this object's
    ''' flag.
    ''' </summary>
    Public WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            _isdirty = Value
            If Not BankingDetails Is Nothing Then BankingDetails.SetDirty(Value)
        End Set
    End Property
    Public Sub ClearDirty()
        _isdirty = False
    End Sub
    ''' <summary>
    ''' Unset dates and a missing staff code render as blanks, so an open period reads "... Closed
    ''' On:  By: ".
    ''' </summary>
    Public ReadOnly Property Header() As String
        Get
            Return String.Format("For Bank Code {0} - Opened On: {1} Closed On: {2} By: {3}", BankCode, DateOpenStr, DateCloseStr, CloseByStaffCode)
        End Get
    End Property

    Private _col As BankingDetails
    Public Property BankingDetails() As BankingDetails
        Get
            Return _col
        End Get
        Set(ByVal Value As BankingDetails)
            ' Detach from the previous collection before swapping. Otherwise edits to a discarded
            ' list would still mark this banking dirty and raise ListChanged here.
            If Not _col Is Nothing Then RemoveHandler _col.ListChanged, AddressOf ListChangedHandler
            _col = Value
            If Not _col Is Nothing Then AddHandler _col.ListChanged, AddressOf ListChangedHandler
        End Set
    End Property
   
    ''' <summary>
    ''' Any change to the detail list marks this banking and its details dirty. It then forwards the
    ''' same event args with this object as sender, so listeners see the header rather than the
    ''' collection.
    ''' </summary>
    Private Sub ListChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        SetDirty = True
        RaiseEvent ListChanged(Me, e)
    End Sub

    Public Sub New()
        ' Assigned through the property rather than the field, so the ListChanged handler is
        ' attached from the start and the detail list begins non-null.
        BankingDetails = New BankingDetails()
    End Sub
    Private _bkcid As Integer
    Public Property ID() As Integer
        Get
            Return _bkcid
        End Get
        Set(ByVal Value As Integer)
            _bkcid = Value
        End Set
    End Property
    Private _bkcloseno As Integer
    Public Property BkgCloseNo() As Integer
        Get
            Return _bkcloseno
        End Get
        Set(ByVal Value As Integer)
            _bkcloseno = Value
        End Set
    End Property

    Private _lastbkcid As Integer
    Public Property IDLastBanking() As Integer
        Get
            Return _lastbkcid
        End Get
        Set(ByVal Value As Integer)
            _lastbkcid = Value
        End Set
    End Property

    Private _staffcode As String
    Public Property CloseByStaffCode() As String
        Get
            Return _staffcode
        End Get
        Set(ByVal Value As String)
            _staffcode = Value
        End Set
    End Property

    Private _bcode As String
    Public Property BankCode() As String
        Get
            Return _bcode
        End Get
        Set(ByVal Value As String)
            _bcode = Value
        End Set
    End Property
    Private _lastdt As Date
    Public Property DateLastBkg() As Date
        Get
            Return _lastdt
        End Get
        Set(ByVal Value As Date)
            _lastdt = Value
        End Set
    End Property
    Public ReadOnly Property DateLastBkgStr() As String
        Get
            ' Comparing a Date to Nothing tests for the type's default value, so an unassigned
            ' date gives an empty string.
            If DateLastBkg = Nothing Then
                Return ""
            Else
                ' The escaped slash is a literal character, so the text is dd/MM/yyyy whatever the
                ' culture's date separator.
                Return DateLastBkg.ToString("dd\/MM\/yyyy")
            End If
        End Get
    End Property

    Private _opendt As Date
    Public Property DateOpen() As Date
        Get
            Return _opendt
        End Get
        Set(ByVal Value As Date)
            _opendt = Value
        End Set
    End Property
    Public ReadOnly Property DateOpenStr() As String
        Get
            If DateOpen = Nothing Then
                Return ""
            Else
                Return DateOpen.ToString("dd\/MM\/yyyy")
            End If
        End Get
    End Property

    Private _closedt As Date
    Public Property DateClose() As Date
        Get
            Return _closedt
        End Get
        Set(ByVal Value As Date)
            _closedt = Value
        End Set
    End Property
    Public ReadOnly Property DateCloseStr() As String
        Get
            If DateClose = Nothing Then
                Return ""
            Else
                Return DateClose.ToString("dd\/MM\/yyyy")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Sums six method totals after each getter has clamped and rounded, then rounds again; DBGST
    ''' is not included. For example, cash 12.50, cheque 7.25 and an EFTPOS value stored as -3 give
    ''' 12.50 + 0 + 7.25 = 19.75.
    ''' </summary>
    Public ReadOnly Property DBTotal() As Decimal
        Get
            Return Math.Round(DBCash + DBeft + DBcr + DBonline + DBOthers + DBCheque, 2)
        End Get
    End Property
    ''' <summary>
    ''' Open while the close date is still the Date default; assigning any real close date makes
    ''' this False.
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return (DateClose = Nothing)
        End Get
    End Property

#Region "Deposit Total"

    Private _dbcash As Decimal
    Private _dbeft As Decimal
    Private _dbcr As Decimal
    Private _dbonline As Decimal
    Private _dbothers As Decimal
    Private _dbcheque As Decimal
    Private _dbgst As Decimal
    ''' <summary>
    ''' Each deposit getter reads a negative stored amount as zero and rounds to two decimals.
    ''' Math.Round on Decimal uses banker's rounding, so 2.345 becomes 2.34.
    ''' </summary>
    Public Property DBOthers() As Decimal
        Get
            Dim amount As Decimal
            amount = IIf(_dbothers < 0, 0, _dbothers)
            Return Math.Round(amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            _dbothers = Value
        End Set
    End Property
    Public Property DBCheque() As Decimal
        Get
            Dim amount As Decimal
            amount = IIf(_dbcheque < 0, 0, _dbcheque)
            Return Math.Round(amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            _dbcheque = Value
        End Set
    End Property
    Public Property DBGST() As Decimal
        Get
            Dim amount As Decimal
            amount = IIf(_dbgst < 0, 0, _dbgst)
            Return Math.Round(amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            _dbgst = Value
        End Set
    End Property
    Public Property DBCash() As Decimal
        Get
            Dim amount As Decimal
            amount = IIf(_dbcash < 0, 0, _dbcash)
            Return Math.Round(amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            ' Clamping on write keeps this field non-negative, whereas DBOthers, DBCheque and
            ' DBGST store negatives as given.
            If Value < 0 Then
                Value = 0
            End If
            _dbcash = Value
        End Set
    End Property
    Public Property DBeft() As Decimal
        Get
            Dim amount As Decimal
            amount = IIf(_dbeft < 0, 0, _dbeft)
            Return Math.Round(amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Value < 0 Then
                Value = 0
            End If
            _dbeft = Value
        End Set
    End Property

    Public Property DBcr() As Decimal
        Get
            Dim amount As Decimal
            amount = IIf(_dbcr < 0, 0, _dbcr)
            Return Math.Round(amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Value < 0 Then
                Value = 0
            End If
            _dbcr = Value
        End Set
    End Property
    Public Property DBonline() As Decimal
        Get
            Dim amount As Decimal
            amount = IIf(_dbonline < 0, 0, _dbonline)
            Return Math.Round(amount, 2)
        End Get
        Set(ByVal Value As Decimal)
            If Value < 0 Then
                Value = 0
            End If
            _dbonline = Value
        End Set
    End Property
#End Region

End Class
