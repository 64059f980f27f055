' Keeps one shared, lazily loaded list of appointment statuses and tracks which of them are the
' reserved statuses. The private constructor writes the reserved-status preference numbers, and
' setIds reads them back into the ID fields. getInstance then loads the list through
' AppointmentStatusDBLayer and sorts it. checkItem maps each reserved ID to a fixed rank from 0 to
' 14, with 15 for everything else; that rank drives Sort and is also stored as the index the
' status properties read. The insert, remove, clear and property-change hooks keep those index
' fields and the list-change notifications current, and refresh reloads the shared list in place.
Option Strict Off
Option Explicit On

Imports HWSCommon

Public Class AppointmentStatuss
    Inherits HWSCommon.BindingListAdapter

    ' This is used to get the AppointmentStatuss object from other classes (eg FormAllAppointmentStatuses)
    Private Shared mvarMyInstance As AppointmentStatuss

    ' Holds ID numbers of special (reserved) statuses
    Private mvarDefaultID As Integer = -1
    ''' <summary>
    ''' -1 means no preference value was found. checkItem only tests IDs above zero, so a field left
    ''' at -1 never matches any status.
    ''' </summary>
    Private mvarWaitingID As Integer = -1
    Private mvarBilledID As Integer = -1
    Private mvarReceiptedID As Integer = -1
    Private mvarCancelledID As Integer = -1
    Private mvarPartRecdID As Integer = -1
    Private mvarDontSMSID As Integer = -1
    Private mvarMobConfirmedID As Integer = -1
    Private mvarHeldID As Integer = -1
    Private mvarDNAPatientID As Integer = -1
    Private mvarInConsultID As Integer = -1
    Private mvarHICBilledID As Integer = -1
    Private mvarHICSettledID As Integer = -1
    Private mvarTemporaryID As Integer = -1
    Private mvarHICDeletedID As Integer = -1

    ' Holds indexes of special statuses in the collection list
    Private mvarDefaultIndex As Integer = -1
    ''' <summary>
    ''' Each index field holds the fixed rank that checkItem assigns, not a searched list position.
    ''' It is -1 until a matching status passes through checkItem, and again after Clear.
    ''' </summary>
    Private mvarBilledIndex As Integer = -1
    Private mvarWaitingIndex As Integer = -1
    Private mvarReceiptedIndex As Integer = -1
    Private mvarCancelledIndex As Integer = -1
    Private mvarPartRecdIndex As Integer = -1
    Private mvarHeldIndex As Integer = -1
    Private mvarDNAPatientIndex As Integer = -1
    Private mvarInConsultIndex As Integer = -1
    Private mvarHICBilledIndex As Integer = -1
    Private mvarHICSettledIndex As Integer = -1
    Private mvarHICDeletedIndex As Integer = -1
    Private mvarTemporaryIndex As Integer = -1
    Private mvarDontSMSIndex As Integer = -1
    Private mvarMobConfirmedIndex As Integer = -1

    ' because this is a singleton - only one instance will be created.
    Private Sub New()
        ' Each reserved-status preference is set to a fixed number from 1 to 15. setIds then reads
        ' the same preferences back, so the ID fields take these numbers when the preference store
        ' returns what was written.
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusDefault) = 1
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusWaiting) = 2
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusBilled) = 3
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusReceipted) = 4
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusCancelled) = 5
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusPartRecd) = 6
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHeld) = 7
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusDNAPatient) = 8
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusInConsult) = 9
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHICBilled) = 10
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHICSettled) = 11
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusTemporary) = 12
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHICDeleted) = 13
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusNoSMS) = 14
        UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusMobConfirmed) = 15
        ' setIds must run after the writes above, because it reads the same preference keys.
        setIds()
    End Sub

    Private Sub setIds()
        '' The default status has already been saved on the database.
        '' Retrieve its ID number
        Dim piObject As Object

        ' A preference that returns Nothing leaves its field at -1. Any other value is turned into
        ' text and parsed, so a non-numeric value throws a FormatException out of the constructor
        ' and out of getInstance.
        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusDefault)
        If Not piObject Is Nothing Then
            mvarDefaultID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusWaiting)
        If Not piObject Is Nothing Then
            mvarWaitingID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusBilled)
        If Not piObject Is Nothing Then
            mvarBilledID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusReceipted)
        If Not piObject Is Nothing Then
            mvarReceiptedID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusCancelled)
        If Not piObject Is Nothing Then
            mvarCancelledID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusPartRecd)
        If Not piObject Is Nothing Then
            mvarPartRecdID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHeld)
        If Not piObject Is Nothing Then
            mvarHeldID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusDNAPatient)
        If Not piObject Is Nothing Then
            mvarDNAPatientID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusInConsult)
        If Not piObject Is Nothing Then
            mvarInConsultID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHICBilled)
        If Not piObject Is Nothing Then
            mvarHICBilledID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHICSettled)
        If Not piObject Is Nothing Then
            mvarHICSettledID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusTemporary)
        If Not piObject Is Nothing Then
            mvarTemporaryID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHICDeleted)
        If Not piObject Is Nothing Then
            mvarHICDeletedID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusTemporary)
        If Not piObject Is Nothing Then
            mvarTemporaryID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusHICDeleted)
        If Not piObject Is Nothing Then
            mvarHICDeletedID = Integer.Parse("" & piObject)
        End If

        ' The NoSMS preference feeds mvarDontSMSID; the two names differ but refer to the same
        ' reserved status.
        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusNoSMS)
        If Not piObject Is Nothing Then
            mvarDontSMSID = Integer.Parse("" & piObject)
        End If

        piObject = UserPreferences.getInstance.SystemPreference(SystemPreferences.piApptStatusMobConfirmed)
        If Not piObject Is Nothing Then
            mvarMobConfirmedID = Integer.Parse("" & piObject)
        End If
    End Sub

    Public Shared Function refresh()
        ' Does nothing before getInstance has built the list. Otherwise the same object is
        ' emptied, reloaded and re-sorted, so code already holding the reference sees the new
        ' contents. The clear resets the index fields, and reinsertion records them again.
        If Not mvarMyInstance Is Nothing Then
            mvarMyInstance.Clear()
            AppointmentStatusDBLayer.loadAllStatus(mvarMyInstance)
            mvarMyInstance.Sort()
        End If
    End Function

    Public Shared Function getInstance() As AppointmentStatuss
        ' The new list is loaded and sorted before it is stored in the shared field. If loading
        ' throws, the field stays Nothing and the next call tries again.
        If mvarMyInstance Is Nothing Then
            Dim newInstance As New AppointmentStatuss
            AppointmentStatusDBLayer.loadAllStatus(newInstance)
            newInstance.Sort()
            mvarMyInstance = newInstance
        End If
        Return mvarMyInstance
    End Function

    Public Sub Sort()
        Dim i As Integer
        Dim j As Integer
        Dim swap As AppointmentStatus

        ' Exchange sort on checkItem's rank: for each position i, every later item of lower rank
        ' is swapped in, so position i ends with the lowest remaining rank. Example with ranks
        ' [14, 0, 15]: i=0 swaps with j=1, giving [0, 14, 15], and i=1 finds nothing lower. Equal
        ' ranks can be reordered, e.g. [15a, 15b, 0] becomes [0, 15b, 15a].
        For i = 0 To Me.List.Count - 2
            For j = i + 1 To Me.List.Count - 1
                ' Each checkItem call here also rewrites the matching index field, always with the
                ' same rank value.
                If Me.checkItem(Me.Item(i)) > Me.checkItem(Me.Item(j)) Then
                    swap = Me.Item(i)
                    Me.Item(i) = Me.Item(j)
                    Me.Item(j) = swap
                End If
            Next
        Next
    End Sub

    Default Public Shadows Property Item(ByVal index As Integer) As AppointmentStatus
        Get
            ' Typed cast over the base list; it throws InvalidCastException if an element is not
            ' an AppointmentStatus.
            Return CType(Me.List(index), AppointmentStatus)
        End Get
        Set(ByVal Value As AppointmentStatus)
            ' Sort moves items through this setter.
            Me.List(index) = Value
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        ' The new status goes through Add, so the insert hook attaches its PropertyChanged
        ' handler. Unless its ID is already positive, its reserved index is recorded only when a
        ' later ID change raises PropertyChanged.
        Dim appSta As New AppointmentStatus
        Me.Add(appSta)
        Return appSta
    End Function

    Public Sub Add(ByVal item As AppointmentStatus)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As AppointmentStatus)
        Me.List.Remove(item)
    End Sub

    Public Function Contains(ByVal item As AppointmentStatus) As Boolean
        Return Me.List.Contains(item)
    End Function

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' checkItem is called only for its side effect of recording the reserved index; the rank
        ' it returns is discarded. The handler routes ID changes and other edits to
        ' ItemPropertyChanged.
        If Not value Is Nothing Then
            checkItem(CType(value, AppointmentStatus))
            AddHandler CType(value, AppointmentStatus).PropertyChanged, AddressOf ItemPropertyChanged
        End If

        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' The base notification runs before the handler is detached, the reverse of the insert
        ' order. After detaching, edits to the removed status no longer raise list changes here.
        MyBase.OnRemoveComplete(index, value)

        If Not value Is Nothing Then
            checkItem(CType(value, AppointmentStatus))
            RemoveHandler CType(value, AppointmentStatus).PropertyChanged, AddressOf ItemPropertyChanged
        End If
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Dim appSta As AppointmentStatus

        appSta = CType(sender, AppointmentStatus)
        ' Covers a status whose ID becomes positive after it was inserted; the reserved index is
        ' recorded at that point. IDs of zero or below are ignored.
        If e.PropertyName = "ID" AndAlso appSta.ID > 0 Then
            checkItem(appSta)
        End If

        ' Every property change, not only ID, is passed on as ItemChanged at the sender's current
        ' position, so bound views refresh that row. IndexOf gives -1 if the sender is no longer
        ' in the list.
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Returns the sort rank: Waiting 0, InConsult 1, Temporary 2, Cancelled 3, DNAPatient 4, Held
    ''' 5, Billed 6, PartRecd 7, Receipted 8, HICBilled 9, HICSettled 10, HICDeleted 11, DontSMS 12,
    ''' MobConfirmed 13, Default 14. Any other status, including IDs of zero or below, gets 15. A
    ''' matching reserved status also has its rank stored in its index field.
    ''' </summary>
    Private Function checkItem(ByVal appSta As AppointmentStatus) As Integer
        Dim listIndex As Integer
        Dim i As Integer = -1

        listIndex = Me.List.IndexOf(appSta)

        If appSta.ID > 0 Then
            ' Cases are tested in order, so if two reserved preferences held the same ID, only the
            ' earlier case would match and be recorded (e.g. Waiting before Default).
            Select Case appSta.ID
                Case Is = mvarWaitingID
                    mvarWaitingIndex = 0
                    i = mvarWaitingIndex
                Case Is = mvarInConsultID
                    mvarInConsultIndex = 1
                    i = mvarInConsultIndex
                Case Is = mvarTemporaryID
                    mvarTemporaryIndex = 2
                    i = mvarTemporaryIndex
                Case Is = mvarCancelledID
                    mvarCancelledIndex = 3
                    i = mvarCancelledIndex
                Case Is = mvarDNAPatientID
                    mvarDNAPatientIndex = 4
                    i = mvarDNAPatientIndex
                Case Is = mvarHeldID
                    mvarHeldIndex = 5
                    i = mvarHeldIndex
                Case Is = mvarBilledID
                    mvarBilledIndex = 6
                    i = mvarBilledIndex
                Case Is = mvarPartRecdID
                    mvarPartRecdIndex = 7
                    i = mvarPartRecdIndex
                Case Is = mvarReceiptedID
                    mvarReceiptedIndex = 8
                    i = mvarReceiptedIndex
                Case Is = mvarHICBilledID
                    mvarHICBilledIndex = 9
                    i = mvarHICBilledIndex
                Case Is = mvarHICSettledID
                    mvarHICSettledIndex = 10
                    i = mvarHICSettledIndex
                Case Is = mvarHICDeletedID
                    mvarHICDeletedIndex = 11
                    i = mvarHICDeletedIndex
                Case Is = mvarDontSMSID
                    mvarDontSMSIndex = 12
                    i = mvarDontSMSIndex
                Case Is = mvarMobConfirmedID
                    mvarMobConfirmedIndex = 13
                    i = mvarMobConfirmedIndex
                Case Is = mvarDefaultID
                    mvarDefaultIndex = 14
                    i = mvarDefaultIndex
            End Select
        End If

        ' Example: if the ID fields hold the numbers the constructor writes, a status with ID 9
        ' matches InConsult and returns 1. ID 20 matches nothing and returns 15.
        Return CInt(IIf(i > -1, i, 15))
    End Function

    Protected Overrides Sub OnClearComplete()
        ' Resets every index to -1, so each status property returns Nothing until matching
        ' statuses are inserted again, as refresh does when it reloads.
        mvarDefaultIndex = -1
        mvarWaitingIndex = -1
        mvarBilledIndex = -1
        mvarReceiptedIndex = -1
        mvarCancelledIndex = -1
        mvarPartRecdIndex = -1
        mvarDNAPatientIndex = -1
        mvarInConsultIndex = -1
        mvarHICBilledIndex = -1
        mvarHICSettledIndex = -1
        mvarHICDeletedIndex = -1
        mvarTemporaryIndex = -1
        mvarHeldIndex = -1
        mvarDontSMSIndex = -1
        mvarMobConfirmedIndex = -1

        MyBase.OnClearComplete()
    End Sub

    ' use this function to find out how many status with the same name
    Public Function countNames(ByVal str As String) As Integer
        Dim appSta As AppointmentStatus
        Dim num As Integer

        For Each appSta In Me
            ' Both sides are trimmed and compared case-insensitively, so " Waiting" and "waiting"
            ' count as the same name. The result is 0 when nothing matches.
            If StrComp(Trim(appSta.Name), Trim(str), CompareMethod.Text) = 0 Then
                num = num + 1
            End If
        Next

        Return num
    End Function

    Public ReadOnly Property DefaultStatus() As AppointmentStatus
        Get
            ' The stored index is checkItem's rank, used directly as a list position. It points at
            ' the Default status only when the list is sorted and all fourteen lower-ranked
            ' reserved statuses are present, e.g. all 15 reserved statuses loaded puts Default at
            ' position 14. An index of -1 or one beyond Count falls through and returns Nothing.
            If mvarDefaultIndex >= 0 AndAlso mvarDefaultIndex < Me.Count Then
                Return CType(Me.List(mvarDefaultIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property WaitingStatus() As AppointmentStatus
        Get
            ' Waiting has rank 0, so after a sort this is the first item whenever a Waiting status
            ' is loaded.
            If mvarWaitingIndex >= 0 AndAlso mvarWaitingIndex < Me.Count Then
                Return CType(Me.List(mvarWaitingIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property BilledStatus() As AppointmentStatus
        Get
            ' Rank 6, so position 6 holds the Billed status only if the six lower-ranked reserved
            ' statuses are all loaded and sorted ahead of it.
            If mvarBilledIndex >= 0 AndAlso mvarBilledIndex < Me.Count Then
                Return CType(Me.List(mvarBilledIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property ReceiptedStatus() As AppointmentStatus
        Get
            If mvarReceiptedIndex >= 0 AndAlso mvarReceiptedIndex < Me.Count Then
                Return CType(Me.List(mvarReceiptedIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property CancelledStatus() As AppointmentStatus
        Get
            ' Rank 3: the Waiting, InConsult and Temporary statuses must occupy positions 0 to 2
            ' for this to return the Cancelled status.
            If mvarCancelledIndex >= 0 AndAlso mvarCancelledIndex < Me.Count Then
                Return CType(Me.List(mvarCancelledIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property PartRecdStatus() As AppointmentStatus
        Get
            If mvarPartRecdIndex >= 0 AndAlso mvarPartRecdIndex < Me.Count Then
                Return CType(Me.List(mvarPartRecdIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property HeldStatus() As AppointmentStatus
        Get
            If mvarHeldIndex >= 0 AndAlso mvarHeldIndex < Me.Count Then
                Return CType(Me.List(mvarHeldIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property DNAPatientStatus() As AppointmentStatus
        Get
            If mvarDNAPatientIndex >= 0 AndAlso mvarDNAPatientIndex < Me.Count Then
                Return CType(Me.List(mvarDNAPatientIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property InConsultStatus() As AppointmentStatus
        Get
            ' Rank 1, directly after Waiting once sorted.
            If mvarInConsultIndex >= 0 AndAlso mvarInConsultIndex < Me.Count Then
                Return CType(Me.List(mvarInConsultIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property HICBilledStatus() As AppointmentStatus
        Get
            If mvarHICBilledIndex >= 0 AndAlso mvarHICBilledIndex < Me.Count Then
                Return CType(Me.List(mvarHICBilledIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property HICSettledStatus() As AppointmentStatus
        Get
            If mvarHICSettledIndex >= 0 AndAlso mvarHICSettledIndex < Me.Count Then
                Return CType(Me.List(mvarHICSettledIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property HICDeletedStatus() As AppointmentStatus
        Get
            If mvarHICDeletedIndex >= 0 AndAlso mvarHICDeletedIndex < Me.Count Then
                Return CType(Me.List(mvarHICDeletedIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property TemporaryStatus() As AppointmentStatus
        Get
            ' Rank 2, after Waiting and InConsult in the sorted list.
            If mvarTemporaryIndex >= 0 AndAlso mvarTemporaryIndex < Me.Count Then
                Return CType(Me.List(mvarTemporaryIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property MobileConfirmedStatus() As AppointmentStatus
        Get
            ' Rank 13; it relies on the same sorted-and-complete precondition as DefaultStatus.
            If mvarMobConfirmedIndex >= 0 AndAlso mvarMobConfirmedIndex < Me.Count Then
                Return CType(Me.List(mvarMobConfirmedIndex), AppointmentStatus)
            End If
        End Get
    End Property

    Public ReadOnly Property DontSMSStatus() As AppointmentStatus
        Get
            ' Rank 12, the status whose ID came from the NoSMS preference. Like every property
            ' here, it returns Nothing while the index is -1, e.g. straight after Clear.
            If mvarDontSMSIndex >= 0 AndAlso mvarDontSMSIndex < Me.Count Then
                Return CType(Me.List(mvarDontSMSIndex), AppointmentStatus)
            End If
        End Get
    End Property


End Class
