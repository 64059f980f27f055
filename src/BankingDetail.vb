Option Strict On
Imports System.ComponentModel

''' <summary>
''' Holds one banking_details row for editing. Its IEditableObject support snapshots only the
''' reconcile flag and the dirty flag. Every other property is a plain field that changes at once
''' and is not rolled back by CancelEdit.
''' </summary>
Public Class BankingDetail : Implements IEditableObject
    Dim _bkgid As Integer
    Dim _payid As Integer
    Dim _payseq As Integer
    Dim _paydate As Date
    Dim _id As Integer
    Dim _amt As Decimal
    Dim _amttype As String
    Dim _rcvbystaffcode As String
    Dim _isreconcile As Boolean
    ''' <summary>
    ''' Snapshots taken by BeginEdit and read back by CancelEdit: this one for the reconcile flag,
    ''' the next for the dirty flag.
    ''' </summary>
    Dim _misreconcile As Boolean
    Dim _misdirty As Boolean
    Dim _PaymentGST As Decimal
    Dim _msg As String
    Dim _billid As Integer
    Dim _bkcode As String
    Dim _billinvno As String
    Dim _payrecpno As String
    Dim _patname As String
    ''' <summary>
    ''' Changed only by a real change of IsReconciled, by SetDirty or ClearDirty, or by CancelEdit;
    ''' setting any other property leaves it as it is.
    ''' </summary>
    Dim _isdirty As Boolean
    Dim _isediting As Boolean
    Dim _iseditabledirty As Boolean

    ''' <summary>
    ''' Raised before PropertyChanged("IsReconciled"), so listeners on this event run before the
    ''' list's ItemChanged notification.
    ''' </summary>
    Public Event IsReconciledChanged As EventHandler
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

    Public Property IsReconciled() As Boolean
        Get
            Return _isreconcile
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the value already held does nothing. A real change marks the row dirty and
            ' then raises both change events.
            If _isreconcile <> Value Then
                _isreconcile = Value
                SetDirty = True
                OnIsReconciledDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property RcvdByStaffCode() As String
        Get
            Return _rcvbystaffcode
        End Get
        Set(ByVal Value As String)
            _rcvbystaffcode = Value
        End Set
    End Property

    Public Property BillID() As Integer
        Get
            Return _billid
        End Get
        Set(ByVal Value As Integer)
            _billid = Value
        End Set
    End Property
    Public Property BankCode() As String
        Get
            Return _bkcode
        End Get
        Set(ByVal Value As String)
            _bkcode = Value
        End Set
    End Property
    Public Property BillInvno() As String
        Get
            Return _billinvno
        End Get
        Set(ByVal Value As String)
            _billinvno = Value
        End Set
    End Property
    Public Property PayRecpNo() As String
        Get
            Return _payrecpno
        End Get
        Set(ByVal Value As String)
            _payrecpno = Value
        End Set
    End Property
    Public Property PatName() As String
        Get
            Return _patname
        End Get
        Set(ByVal Value As String)
            _patname = Value
        End Set
    End Property
    Public Property PaymentGST() As Decimal
        Get
            Return _PaymentGST
        End Get
        Set(ByVal Value As Decimal)
            _PaymentGST = Value
        End Set
    End Property
    Public Property Msg() As String
        Get
            Return _msg
        End Get
        Set(ByVal Value As String)
            _msg = Value
        End Set
    End Property


    Public Property BankingID() As Integer
        Get
            Return _bkgid
        End Get
        Set(ByVal Value As Integer)
            _bkgid = Value
        End Set
    End Property
    Public Property PaymentID() As Integer
        Get
            Return _payid
        End Get
        Set(ByVal Value As Integer)
            _payid = Value
        End Set
    End Property
    Public Property PaySequence() As Integer
        Get
            Return _payseq
        End Get
        Set(ByVal Value As Integer)
            _payseq = Value
        End Set
    End Property
    Public Property PaymentDate() As Date
        Get
            Return _paydate
        End Get
        Set(ByVal Value As Date)
            _paydate = Value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter rounds with Decimal.Round, which sends midpoints to the even digit, while the
    ''' field keeps full precision. For example, a stored 12.345 reads back as 12.34 and 12.355 as
    ''' 12.36.
    ''' </summary>
    Public Property Amt() As Decimal
        Get
            Return Decimal.Round(_amt, 2)
        End Get
        Set(ByVal Value As Decimal)
            _amt = Value
        End Set
    End Property
    Public Property AmtType() As String
        Get
            Return _amttype
        End Get
        Set(ByVal Value As String)
            _amttype = Value
        End Set
    End Property

    ' To store as display
    ' Cash
    ' Credit
    ' Online
    ' EFTPOS
    ' Cheque
    '
    ' To store in database
    ' K - Credit
    ' C - Cash
    ' N - Online
    ' E - EFTPOS
    ' Q - Cheque
    ' O - others
    ' '' - None
    Public ReadOnly Property AmtTypeDisplay() As String
        Get
            ' The enum member name is upper-cased, for example "q" gives cheque and then "CHEQUE".
            ' An unknown code gives "NONE".
            Return UCase(AmtTypeDisplayEnm.ToString())
        End Get
    End Property

    Public ReadOnly Property AmtTypeDisplayEnm() As EnumAmtType
        Get
            Return GetEnum(AmtType)
        End Get
    End Property

    ''' <summary>
    ''' Members are lower case on purpose, because AmtTypeDisplay upper-cases them and IsCashCheque
    ''' compares against "CASH" and "CHEQUE". Renaming a member changes both results.
    ''' </summary>
    Public Enum EnumAmtType
        None
        cash
        credit
        eftpos
        online
        others
        cheque
    End Enum

    ''' <summary>
    ''' Matching ignores case through UCase. Any code other than the six letters, including an empty
    ''' or Nothing value, falls to None.
    ''' </summary>
    Public Shared Function GetEnum(ByVal amttype As String) As EnumAmtType
        Dim _amttype_u As String = UCase(amttype)
        Select Case _amttype_u
            Case "K" : Return EnumAmtType.credit
            Case "C" : Return EnumAmtType.cash
            Case "N" : Return EnumAmtType.online
            Case "E" : Return EnumAmtType.eftpos
            Case "Q" : Return EnumAmtType.cheque
            Case "O" : Return EnumAmtType.others
            Case Else : Return EnumAmtType.None
        End Select
    End Function
    ''' <summary>
    ''' Inverse of GetEnum, so GetAmtStr(GetEnum("q")) gives "Q". None, and any value outside the
    ''' listed members, gives an empty string.
    ''' </summary>
    Public Shared Function GetAmtStr(ByVal e As EnumAmtType) As String
        Select Case e
            Case EnumAmtType.credit : Return "K"
            Case EnumAmtType.cash : Return "C"
            Case EnumAmtType.online : Return "N"
            Case EnumAmtType.eftpos : Return "E"
            Case EnumAmtType.cheque : Return "Q"
            Case EnumAmtType.others : Return "O"
            Case Else : Return ""
        End Select
    End Function

    Public ReadOnly Property IsCashCheque() As Boolean
        Get
            ' Depends on the upper-cased enum names, so only the codes "C" and "Q", in either
            ' case, return True.
            If AmtTypeDisplay = "CASH" OrElse AmtTypeDisplay = "CHEQUE" Then
                Return True
            End If
            Return False
        End Get
    End Property

    Private Property IsEditing() As Boolean
        Get
            Return _isediting
        End Get
        Set(ByVal Value As Boolean)
            _isediting = Value
        End Set
    End Property
    Private Property IsEditableDirty() As Boolean
        Get
            Return _iseditabledirty
        End Get
        Set(ByVal Value As Boolean)
            _iseditabledirty = Value
        End Set
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
    End Property
    ''' <summary>
    ''' Write-only setter that changes the dirty flag directly and raises no events;
    ''' BankingDetails.SetDirty uses it for every row.
    ''' </summary>
    Public WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property
    Public Sub ClearDirty()
        _isdirty = False
    End Sub

    ''' <summary>
    ''' A repeated BeginEdit while an edit is open is ignored, so the snapshot from the first call
    ''' is kept.
    ''' </summary>
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        If IsEditing Then
            Exit Sub
        End If
        IsEditing = True
        _misreconcile = _isreconcile
        _misdirty = _isdirty

    End Sub
    ''' <summary>
    ''' Only the reconcile flag is rolled back. The dirty flag is restored only when the reconcile
    ''' flag actually differed, so a dirty state from other causes is left alone.
    ''' </summary>
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If Not IsEditing Then
            Exit Sub
        End If
        IsEditing = False
        If _isreconcile <> _misreconcile Then
            _isreconcile = _misreconcile
            OnIsReconciledDChanged(EventArgs.Empty)
            ' Restored after the event, as the owning Banking marks all its details dirty on it.
            _isdirty = _misdirty
        End If

    End Sub
    ''' <summary>
    ''' Ends the edit; PropertyChanged("All") is raised only when IsEditableDirty is set, and that
    ''' flag is reset afterwards.
    ''' </summary>
    Public Sub EndEdit() Implements IEditableObject.EndEdit
        If Not IsEditing Then
            Exit Sub
        End If
        IsEditing = False
        If IsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        IsEditableDirty = False
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' BankingDetails turns the PropertyChanged raised here into a ListChanged ItemChanged
    ''' notification for this row's index.
    ''' </summary>
    Protected Overridable Sub OnIsReconciledDChanged(ByVal e As EventArgs)
        RaiseEvent IsReconciledChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("IsReconciled"))
    End Sub
End Class
