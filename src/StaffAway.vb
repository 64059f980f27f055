' Holds one staff absence record: staff id, code, away and return dates and an allow-results flag,
' plus IsNew and isDirty flags that the data layer reads to choose between insert and update. Each
' setter acts only when the new value differs from the current one: it stores the value, raises
' that property's own event, then raises PropertyChanged with the property name, and finally sets
' the dirty flag. Loaders fill a record through these setters and then call clearDirty, so a
' record just read starts clean.
Option Explicit On 
Imports System
Imports HWSCommon
Public Class StaffAway

    ''' <summary>
    ''' True means the record has no database row yet; Save inserts such records and updates only
    ''' records where this is False.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean = False

    Private mvarCode As String
    ''' <summary>
    ''' -1 marks an id not yet assigned; both constructors leave StaffID at -1 until a setter or
    ''' loader changes it.
    ''' </summary>
    Private mvarStaffID As Integer = -1
    ''' <summary>
    ''' Both dates default to the day the object is created, so a new record is a same-day absence
    ''' until its dates are set.
    ''' </summary>
    Private mvarRetDate As Date = Today
    Private mvarAwayDate As Date = Today
    Private mvarAwayID As Integer = -1

    Private mvarAllowResults As Boolean = False

    Public Sub New()
        mvarIsNew = True
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Used for rows already stored: IsNew is False and the away id is taken as given, while the
    ''' other fields keep their defaults until the loader sets them.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        mvarIsNew = False
        mvarAwayID = id

        mvarIsDirty = False
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            Return mvarAwayID
        End Get
    End Property

    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text ignores case, so changing "abc" to "ABC" gives 0 and nothing is
            ' stored, raised or marked dirty. StrComp treats Nothing as an empty string, so
            ' setting "" on a fresh record is ignored too.
            If StrComp(Value, Code, CompareMethod.Text) <> 0 Then
                mvarCode = Value
                OnCodeChanged(New System.EventArgs)
                ' The dirty flag is set after both events fire, so a handler that reads isDirty
                ' during the change still sees the earlier value.
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property StaffID() As Integer
        Get
            Return mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            If Value <> StaffID Then
                mvarStaffID = Value
                OnStaffIDChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property AwayDate() As Date
        Get
            Return mvarAwayDate
        End Get
        Set(ByVal Value As Date)
            ' Date comparison includes the time part, so the same day at a different time counts
            ' as a change.
            If Value <> AwayDate Then
                mvarAwayDate = Value
                OnAwayDateChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property RetDate() As Date
        Get
            Return mvarRetDate
        End Get
        Set(ByVal Value As Date)
            If Value <> RetDate Then
                mvarRetDate = Value
                OnRetDateChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public Property AllowResults() As Boolean
        Get
            Return mvarAllowResults
        End Get
        Set(ByVal Value As Boolean)
            If Value <> AllowResults Then
                mvarAllowResults = Value
                OnAllowResultsChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property isDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property


    Friend Sub setId(id As Integer)
        mvarAwayID = id
    End Sub

    ''' <summary>
    ''' These reset the change state directly and raise no events.
    ''' </summary>
    Protected Friend Sub makeDirty()
        mvarIsDirty = True
    End Sub
    Protected Friend Sub makeNew()
        mvarIsNew = True
    End Sub
    Protected Friend Sub clearNew()
        mvarIsNew = False
    End Sub
    Protected Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' For each property change, the specific event is raised first and PropertyChanged follows
    ''' within the same setter call.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    Public Event CodeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event StaffIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event AwayDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event RetDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event AllowResultsChanged As EventHandler


    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Each On...Changed routine passes a plain string here; the strings used match the property
    ''' names exactly.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyname As String)
        Me.OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyname))
    End Sub


    Protected Sub OnCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent CodeChanged(Me, e)
        Me.OnPropertyChangedMethod("Code")
    End Sub
    Protected Sub OnStaffIDChanged(ByVal e As System.EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        Me.OnPropertyChangedMethod("StaffID")
    End Sub

    Protected Sub OnAwayDateChanged(ByVal e As System.EventArgs)
        RaiseEvent AwayDateChanged(Me, e)
        Me.OnPropertyChangedMethod("AwayDate")
    End Sub

    Protected Sub OnRetDateChanged(ByVal e As System.EventArgs)
        RaiseEvent RetDateChanged(Me, e)
        Me.OnPropertyChangedMethod("RetDate")
    End Sub

    Protected Sub OnAllowResultsChanged(e As EventArgs)
        RaiseEvent AllowResultsChanged(Me, e)
        Me.OnPropertyChangedMethod("AllowResults")
    End Sub


End Class
