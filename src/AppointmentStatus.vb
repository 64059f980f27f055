Imports HWSCommon
Imports System.ComponentModel

''' <summary>
''' One scheduling status row as edited in a grid. IsNew and IsDirty decide whether a save inserts,
''' updates or does nothing. The IEditableObject calls take a snapshot on BeginEdit and roll back to
''' it on CancelEdit.
''' </summary>
Public Class AppointmentStatus
    Implements IEditableObject

    Private mvarID As Integer
    Private mvarName As String
    Private mvarDescription As String
    Private mvarColor As System.Drawing.Color
    Private mvarIsMandatory As Boolean
    Private mvarIsDeleted As Boolean
    ''' <summary>
    ''' Starts True, so a save inserts the row unless clearNew has run after loading or saving.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Snapshot fields, written by saveState on BeginEdit and read back by restoreState on
    ''' CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mName As String
    Private mDescription As String
    Private mColor As System.Drawing.Color
    Private mIsMandatory As Boolean
    Private mIsDeleted As Boolean
    Private mIsNew As Boolean = True
    Private mIsDirty As Boolean

    ''' <summary>
    ''' While True, per-property change events are held back; EndEdit raises one combined "All"
    ''' event instead.
    ''' </summary>
    Private mvarIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit or clearNew. While it is True, CancelEdit raises
    ''' RemoveMe instead of restoring the snapshot.
    ''' </summary>
    Private mvarIsEditableNew As Boolean = True

    ''' <summary>
    ''' Text mode makes StrComp ignore letter case, so the Name setter treats a
    ''' case-only difference as no change.
    ''' </summary>
    Private Shared mvarCompareType As CompareMethod = CompareMethod.Text
#Region "Accessors"


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Property Name: NAME
    ' Purpose:          Access or Set the Name.
    ' Arguments:
    '   Accepts         NAME as String
    '   Returns         NAME as String
    ' Date of Creation: 16 Nov 2005
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Shared Property CompareType() As CompareMethod
        Get
            Return mvarCompareType
        End Get
        Set(ByVal Value As CompareMethod)
            mvarCompareType = Value
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public ReadOnly Property ID() As Integer
        Get
            Return mvarID
        End Get
    End Property

    Public Property Name() As String
        Get
            ' Name is kept trimmed and upper-case, e.g. " vip " is stored and returned as "VIP".
            Return Trim(UCase(mvarName))
        End Get
        Set(ByVal Value As String)
            ' "vip" assigned over "VIP" compares equal here, so the row is not marked dirty and no
            ' event fires.
            If StrComp(Name, Value, CompareType) <> 0 Then
                mvarName = Trim(UCase(Value))
                mvarIsDirty = True
                OnPropertyChangedMethod("Name")
            End If
        End Set
    End Property

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Property Name: DESCRIPTION
    ' Purpose:          Access or Set the DESCRIPTION.
    ' Arguments:
    '   Accepts         DESCRIPTION as String
    '   Returns         DESCRIPTION as String
    ' Date of Creation: 16 Nov 2005
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Property Description() As String
        Get
            Return mvarDescription
        End Get
        Set(ByVal Value As String)
            ' A change that differs only in letter case, e.g. "late" to "Late", is also stored.
            If StrComp(Description, Value, CompareMethod.Binary) <> 0 Then
                mvarDescription = Value
                mvarIsDirty = True
                OnPropertyChangedMethod("Description")
            End If
        End Set
    End Property

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Property Name: ISMANDATORY
    ' Purpose:          Access or Set the ISMANDATORY.
    ' Arguments:
    '   Accepts         ISMANDATORY as Boolean
    '   Returns         ISMANDATORY as Boolean
    ' Date of Creation: 16 Nov 2005
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Property IsMandatory() As Boolean
        Get
            Return mvarIsMandatory
        End Get
        Set(ByVal Value As Boolean)
            ' The row is marked dirty only when the value actually changes.
            If Value <> IsMandatory Then
                mvarIsMandatory = Value
                mvarIsDirty = True
                OnPropertyChangedMethod("IsMandatory")
            End If
        End Set
    End Property

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Property Name: ISDELETED
    ' Purpose:          Access or Set the ISDELETED.
    ' Arguments:
    '   Accepts         ISDELETED as Boolean
    '   Returns         ISDELETED as Boolean
    ' Date of Creation: 16 Nov 2005
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Property IsDeleted() As Boolean
        Get
            Return mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If Value <> IsDeleted Then
                mvarIsDeleted = Value
                mvarIsDirty = True
                OnPropertyChangedMethod("IsDeleted")
            End If

        End Set
    End Property


    Public ReadOnly Property ColorName() As String
        Get
            Return myColor.Name
        End Get
    End Property

    ''' <summary>
    ''' There is no equality check, so every assignment marks the row dirty, even loading the same
    ''' colour. Loaders clear the flag afterwards.
    ''' </summary>
    Public Property myColor() As System.Drawing.Color
        Get
            Return mvarColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mvarColor = Value
            mvarIsDirty = True
            OnPropertyChangedMethod("myColor")
        End Set
    End Property

#End Region

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler

    ''' <summary>
    ''' Raised when a row that has never completed an edit is cancelled, so whoever holds it can
    ''' drop it.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Method Name: OnPropertyChanged
    ' Purpose: To fire the property changed event
    ' Arguments: 
    '       Accepts
    '               e as PropertyChangedEventArgs
    '
    '''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub OnPropertyChanged( _
    ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        RaiseEvent PropertyChanged(Me, e)

    End Sub


    '''''''''''''''''''''''''''''''''''''''''''''''
    ' Method Name: OnPropertyChangedMethod
    ' Purpose: To fire the property changed event
    ' Arguments: 
    '           propname as String
    '''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub OnPropertyChangedMethod(ByVal propName As String)
        ' The test runs before the event is raised, so setters called between BeginEdit and
        ' EndEdit or CancelEdit raise nothing. A cancelled edit raises no event for the restored
        ' values.
        If Not mvarIsEditing Then
            OnPropertyChanged(New PropertyChangedEventArgs(propName))
        End If
    End Sub

    ''' <summary>
    ''' After this, save sends an update instead of an insert.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
        mvarIsEditableNew = False
    End Sub
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' A changed ID marks the row dirty. Both the loader and save clear that flag afterwards.
    ''' </summary>
    Friend Sub setID(ByVal id As Integer)
        If id <> Me.ID Then
            mvarID = id
            mvarIsDirty = True
            OnPropertyChangedMethod("ID")
        End If
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   Function Name: GetIntervalIndex
    '   Purpose: Returns the Integer Equivalent from the Enum values of Status
    ' 
    ' 
    ' 
    '   Arguments: 
    ' 	    Accepts
    '               intv as interval 
    '           Returns
    '               interval as Integer 
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetIntervalIndex(ByVal intv As Janus.Windows.Schedule.Interval) As Integer
        ' Each returned value times the enum value is 60, e.g. 4 gives 15 and 12 gives 5.
        ' GetIntervalEnm is the inverse over the same seven pairs. Any other value falls through
        ' and returns 0.
        Select Case intv
            Case CType(4, Janus.Windows.Schedule.Interval)
                Return 15
            Case CType(12, Janus.Windows.Schedule.Interval)
                Return 5
            Case CType(60, Janus.Windows.Schedule.Interval)
                Return 1
            Case CType(10, Janus.Windows.Schedule.Interval)
                Return 6
            Case CType(1, Janus.Windows.Schedule.Interval)
                Return 60
            Case CType(6, Janus.Windows.Schedule.Interval)
                Return 10
            Case CType(2, Janus.Windows.Schedule.Interval)
                Return 30
        End Select
    End Function

    Public Shared Function GetIntervalEnm(ByVal intv As Integer) As Janus.Windows.Schedule.Interval
        ' An unlisted number falls through and returns the enum value 0.
        Select Case intv
            Case 15
                Return CType(4, Janus.Windows.Schedule.Interval)

            Case 5
                Return CType(12, Janus.Windows.Schedule.Interval)

            Case 1
                Return CType(60, Janus.Windows.Schedule.Interval)

            Case 6
                Return CType(10, Janus.Windows.Schedule.Interval)

            Case 60
                Return CType(1, Janus.Windows.Schedule.Interval)

            Case 10
                Return CType(6, Janus.Windows.Schedule.Interval)

            Case 30
                Return CType(2, Janus.Windows.Schedule.Interval)
        End Select
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''
    'Method name:   beginEdit()
    'Purpose:       called by grid to notify the start of edit 
    '               
    'Arguments:     None
    '''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

        ' The guard stops a repeated BeginEdit from the grid from overwriting the snapshot with
        ' values already edited.
        If Not mvarIsEditing Then
            mvarIsEditing = True
            saveState()
        End If
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    'Method name:   cancelEdit()
    'Purpose:       called by grid to notify the cancelling of edit. If object itself
    '               is active proposal, then fire remove event
    '               restore state of object before edit
    '               
    'Arguments:     None
    '''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        'isEditing will be flase if
        '1. cancel is fired twice. which might happen from grid
        '2. end edit is fired before and this event is spurious

        If mvarIsEditing Then
            mvarIsEditing = False
            ' A row cancelled before its first completed edit is removed rather than rolled back.
            If mvarIsEditableNew Then
                RaiseEvent RemoveMe(Me, EventArgs.Empty)
            Else
                restoreState()
            End If
        End If
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    'Method name:   endEdit()
    'Purpose:       called by grid to notify the end of edit. ster is fired
    '               
    'Arguments:     None
    '''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        If mvarIsEditing Then
            mvarIsEditing = False
            ' From here on, a cancel restores the snapshot instead of removing the row.
            mvarIsEditableNew = False
            'once all properties have been assigned value
            'fire a composite property changed event
            OnPropertyChangedMethod("All")

        End If
    End Sub

    Private Sub saveState()
        mID = mvarID
        mColor = mvarColor
        mName = mvarName
        mDescription = mvarDescription
        mIsMandatory = mvarIsMandatory
        mIsDeleted = mvarIsDeleted
        mIsNew = mvarIsNew
        mIsDirty = mvarIsDirty
    End Sub

    ''' <summary>
    ''' The ID is rolled back along with the other values.
    ''' </summary>
    Private Sub restoreState()
        mvarID = mID
        mvarName = mName
        mvarDescription = mDescription
        mvarIsMandatory = mIsMandatory
        mvarIsDeleted = mIsDeleted
        mvarColor = mColor
        mvarIsDirty = mIsDirty
        'bug 1249 no need to restore isnew flag
    End Sub

End Class
