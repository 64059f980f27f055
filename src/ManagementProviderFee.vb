' Holds one provider management fee setting, which is either a fixed amount per period or a
' percent of a chosen basis, plus a plain bindable list of such settings. The setting keeps its
' values in underscore fields. BeginEdit copies them to matching m_ fields so that CancelEdit can
' put them back, while EndEdit just ends the edit. Each setter marks IsDirty only when the value
' really changes and raises no notification; PropertyChanged goes out only through
' OnPropertyChanged, which holds it back during an edit. Shared lookups convert between the period
' and basis enums and the display strings used for them.
Imports HWSCommon
Imports HWSCommon.BindingListAdapter
Imports HWSCommon.ObjectX

#Region " ManagementFeesListItem Class "
Public Class ManagementProviderFees
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' Values start at 1, so an enum left at its default of 0 matches no member; the lookups below
    ''' also return 0 for text they do not recognise.
    ''' </summary>
    Public Enum FixedType
        Hourly = 1
        Weekly = 2
        Fortnightly = 3
        Monthly = 4
        Annual = 5
    End Enum
    Public Enum PercentType
        NetInvoices = 1
        GrossInvoice = 2
        Receipts = 3
    End Enum

    Private _ftype As FixedType, _ptype As PercentType, _id As Integer, _staffid As Integer
    Private _staffcode As String, _isfixed As Boolean, _ispercent As Boolean, _percent As Double
    Private _fixedamt As Double, _staff As Staff, _isdirty As Boolean

    ''' <summary>
    ''' Snapshot fields, filled by BeginEdit and copied back by CancelEdit.
    ''' </summary>
    Private m_ftype As FixedType, m_ptype As PercentType, m_id As Integer, m_staffid As Integer
    Private m_staffcode As String, m_isfixed As Boolean, m_ispercent As Boolean, m_percent As Double
    Private m_fixedamt As Double, m_staff As StaffDetails, m_isdirty As Boolean

    ''' <summary>
    ''' isEditing blocks nested snapshots and holds back PropertyChanged; isEditingDirty records
    ''' that a notification was held.
    ''' </summary>
    Private isEditing As Boolean, isEditingDirty As Boolean

    Public Shared ReadOnly Property GetFixedEnum(ByVal str As String) As FixedType
        Get
            ' Case-insensitive match on the same texts GetDisplayName returns, so the two
            ' round-trip: "week" or "WEEK" gives Weekly (2). Any other text, such as "Weekly",
            ' falls through and returns 0.
            Select Case UCase(str)
                Case UCase("Annually")
                    GetFixedEnum = FixedType.Annual
                Case UCase("Fortnight")
                    GetFixedEnum = FixedType.Fortnightly
                Case UCase("Month")
                    GetFixedEnum = FixedType.Monthly
                Case UCase("Week")
                    GetFixedEnum = FixedType.Weekly
                Case UCase("Hour")
                    GetFixedEnum = FixedType.Hourly
            End Select
        End Get
    End Property
    Public Shared ReadOnly Property GetPercentEnum(ByVal str As String) As PercentType
        Get
            ' Same pattern for the basis: "net invoices" gives NetInvoices (1), and unmatched text
            ' returns 0.
            Select Case UCase(str)
                Case UCase("Gross Invoices")
                    GetPercentEnum = PercentType.GrossInvoice
                Case UCase("Net Invoices")
                    GetPercentEnum = PercentType.NetInvoices
                Case UCase("Receipts")
                    GetPercentEnum = PercentType.Receipts
            End Select
        End Get
    End Property

    Public Shared ReadOnly Property GetDisplayName(ByVal e As FixedType) As String
        Get
            ' Inverse of GetFixedEnum; a value outside the enum returns Nothing.
            Select Case e
                Case FixedType.Annual
                    GetDisplayName = "Annually"
                Case FixedType.Fortnightly
                    GetDisplayName = "Fortnight"
                Case FixedType.Monthly
                    GetDisplayName = "Month"
                Case FixedType.Weekly
                    GetDisplayName = "Week"
                Case FixedType.Hourly
                    GetDisplayName = "Hour"
            End Select
        End Get
    End Property
    Public Shared ReadOnly Property GetDisplayName(ByVal e As PercentType) As String
        Get
            Select Case e
                Case PercentType.NetInvoices
                    GetDisplayName = "Net Invoices"
                Case PercentType.GrossInvoice
                    GetDisplayName = "Gross Invoices"
                Case PercentType.Receipts
                    GetDisplayName = "Receipts"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Explanatory text for each basis; a value outside the enum returns Nothing.
    ''' </summary>
    Public Shared ReadOnly Property GetMsg(ByVal e As PercentType) As String
        Get
            Select Case e
                Case PercentType.NetInvoices
                    GetMsg = "Invoice amount has been adjusted for any under/over payments from Medicare."
                Case PercentType.GrossInvoice
                    GetMsg = "Invoice is not adjusted for medicare under payments. This is always higher than the Invoice."
                Case PercentType.Receipts
                    GetMsg = "Receipts"
            End Select
        End Get
    End Property

#Region " Events PropertyChanged etc "


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Called with no name, it gives listeners "All" as the property name.
    ''' </summary>
    Protected Sub OnPropertyChanged(Optional ByVal propname As String = "All")
        ' Outside an edit the event goes out at once; inside one it is only noted, and EndEdit
        ' raises a single event for the whole edit.
        If Not isEditing Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propname))
        Else
            isEditingDirty = True
        End If
    End Sub
#End Region
#Region " IEditableObject Members "

    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an edit keeps the first snapshot, so CancelEdit rolls back to
        ' the state before the outermost BeginEdit.
        If Not isEditing Then
            isEditing = True
            m_id = _id : m_staffid = _staffid : m_staffcode = _staffcode
            m_isfixed = _isfixed : m_ispercent = _ispercent : m_percent = _percent
            m_fixedamt = _fixedamt : m_staff = _staff : m_isdirty = _isdirty
            m_ftype = _ftype : m_ptype = _ptype
        End If
    End Sub

    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If isEditing Then
            isEditing = False
            ' Restores IsDirty as well, so a cancelled edit leaves the dirty flag as it was before
            ' BeginEdit.
            _id = m_id : _staffid = m_staffid : _staffcode = m_staffcode
            _isfixed = m_isfixed : _ispercent = m_ispercent : _percent = m_percent
            _fixedamt = m_fixedamt : _staff = m_staff : _isdirty = m_isdirty
            _ftype = m_ftype : _ptype = m_ptype
        End If
    End Sub

    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        If isEditing Then
            isEditing = False
            ' IsDirty keeps its current value and is also set when a notification was held during
            ' the edit.
            IsDirty = IsDirty OrElse isEditingDirty
            ' Raised after isEditing is cleared, so OnPropertyChanged sends the event instead of
            ' holding it again.
            If isEditingDirty Then
                OnPropertyChanged()
            End If
        End If
    End Sub
#End Region

    Public ReadOnly Property IsNew() As Boolean
        Get
            ' An ID of zero, the default, or any lower value counts as new.
            Return (ID <= 0)
        End Get
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal Value As Boolean)
            ' Plain assignment with no change check, so callers such as EndEdit can set or clear
            ' the flag directly.
            _isdirty = Value
        End Set
    End Property

    Public Property FxType() As FixedType
        Get
            Return _ftype
        End Get
        Set(ByVal value As FixedType)
            ' Assigning the same value leaves IsDirty alone; none of these setters raises
            ' PropertyChanged.
            If _ftype <> value Then
                _ftype = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property PcntType() As PercentType
        Get
            Return _ptype
        End Get
        Set(ByVal value As PercentType)
            If _ptype <> value Then
                _ptype = value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property FixedAmt() As Double
        Get
            Return _fixedamt
        End Get
        Set(ByVal value As Double)
            If _fixedamt <> value Then
                _fixedamt = value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property [Percent]() As Double
        Get
            Return _percent
        End Get
        Set(ByVal value As Double)
            ' Exact Double comparison: any difference, however small, marks the setting dirty.
            If _percent <> value Then
                _percent = value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property IsFixed() As Boolean
        Get
            Return _isfixed
        End Get
        Set(ByVal value As Boolean)
            If _isfixed <> value Then
                _isfixed = value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property IsPercent() As Boolean
        Get
            Return _ispercent
        End Get
        Set(ByVal value As Boolean)
            If _ispercent <> value Then
                _ispercent = value
                IsDirty = True
            End If
        End Set
    End Property
    Public Property Staff() As Staff
        Get
            Return _staff
        End Get
        Set(ByVal Value As Staff)
            ' Replacing the Staff object does not mark the setting dirty, unlike the ID and code
            ' setters below.
            _staff = Value
        End Set
    End Property

    Public Property StaffID() As Integer
        Get
            ' Reads through the Staff object, so Staff must be set first; the StaffName and
            ' StaffCode getters instead return "" when it is not.
            Return _staff.ID
        End Get
        Set(ByVal value As Integer)
            If _staff.ID <> value Then
                ' Changes the ID on the Staff object itself rather than on a field of this
                ' setting.
                _staff.setId(value)
                IsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property StaffName() As String
        Get
            If Staff Is Nothing Then Return ""
            Return Staff.Name.ShortFormalName
        End Get
    End Property

    Public Property StaffCode() As String
        Get
            If Staff Is Nothing Then Return ""
            Return Staff.Key
        End Get
        Set(ByVal value As String)
            ' Like StaffID, this setter needs Staff to be set, unlike the getter above.
            If _staff.Key <> value Then ' Should never happen!!
                _staff.Key = value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            If _id <> value Then
                _id = value
                IsDirty = True
            End If
        End Set
    End Property

End Class
#End Region
#Region " ManagementFeesList Class "
''' <summary>
''' List of ManagementProviderFees with typed Add and Remove and a read-only indexer; unlike
''' ManagementFeess, it attaches no item handlers and keeps no dirty flag.
''' </summary>
Public Class ManagementProviderFeess
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As ManagementProviderFees)
        List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As ManagementProviderFees)
        List.Remove(item)
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As ManagementProviderFees
        Get
            Return DirectCast(List.Item(index), ManagementProviderFees)
        End Get
    End Property
    ''' <summary>
    ''' Creates a blank setting whose ID is 0, so IsNew is True, and adds it to the list.
    ''' </summary>
    Public Overloads Overrides Function AddNew() As Object
        Dim itm As New ManagementProviderFees()
        List.Add(itm)
        Return itm
    End Function


End Class
#End Region
