''' <summary>
''' Holds one saved clinical search, raising a specific event and then PropertyChanged for each real
''' field change, and keeping a persistence dirty flag and a new flag for the saving code. As an
''' IEditableObject it snapshots its fields in BeginEdit, restores them in CancelEdit, and holds
''' back PropertyChanged until EndEdit raises one "All" notice. The shared helpers build the SQL and
''' the display text for a list of SearchCriteria. When asked to, they OR the MEASURE criteria
''' together in one group, and ParseSavedQry expands the date placeholders in a stored query just
''' before it is run.
''' </summary>
Public Class SavedClinicalSearch
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' Held back while an edit is open; EndEdit raises it once with "All" if anything changed.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised when CancelEdit is called on an item that has never completed an edit.
    ''' </summary>
    Public Event RemoveMe As EventHandler

    Private mvarID As Integer
    Public Event IDChanged As EventHandler
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Setter pattern shared by every field: act only on a real change, mark both the
            ' persistence flag and the edit-session flag dirty, then notify.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True

                mIsEditableDirty = True

                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Private mvarStaffID As Integer
    Public Event StaffIDChanged As EventHandler
    Public Property StaffID() As Integer
        Get
            Return mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            If mvarStaffID <> Value Then
                mvarStaffID = Value
                mvarIsDirty = True

                mIsEditableDirty = True

                OnStaffIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarName As String
    Public Event NameChanged As EventHandler
    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            ' StrComp with Text is case-insensitive and treats Nothing as "", so "abc" to "ABC" or
            ' Nothing to "" counts as no change and raises nothing.
            If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
                mvarName = Value
                mvarIsDirty = True

                mIsEditableDirty = True

                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Private mvarSearchText As String
    Public Event SearchTextChanged As EventHandler

    Public Property SearchText() As String
        Get
            Return mvarSearchText
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSearchText, Value, CompareMethod.Text) <> 0 Then
                mvarSearchText = Value
                mvarIsDirty = True

                mIsEditableDirty = True

                OnSearchTextChanged(EventArgs.Empty)

            End If
        End Set
    End Property


    Private mvarQuery As String
    Public Event QueryChanged As EventHandler

    Public Property Query() As String
        Get
            Return mvarQuery
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarQuery, Value, CompareMethod.Text) <> 0 Then
                mvarQuery = Value
                mvarIsDirty = True

                mIsEditableDirty = True

                OnQueryChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarIsShared As Boolean
    Public Event IsSharedChanged As EventHandler

    Public Property IsShared() As Boolean
        Get
            Return mvarIsShared
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsShared <> Value Then
                mvarIsShared = Value
                mvarIsDirty = True

                mIsEditableDirty = True

                OnIsSharedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarLastExecTime As Integer
    Public Event LastExecTimeChanged As EventHandler

    Public Property LastExecTime() As Integer
        Get
            Return mvarLastExecTime
        End Get
        Set(ByVal Value As Integer)
            If mvarLastExecTime <> Value Then
                mvarLastExecTime = Value
                mvarIsDirty = True

                mIsEditableDirty = True

                OnLastExecTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' New until the saving code calls clearNew; unrelated to the edit session's own new flag.
    ''' </summary>
    Private mvarIsNew As Boolean = True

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

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' Only this combined event is held back; the per-field events still fire during an edit.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If

    End Sub


    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)

    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' Each field's On...Changed raises its specific event first, then PropertyChanged named after
    ''' the field.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub


    Protected Sub OnStaffIDChanged(ByVal e As EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        OnPropertyChangedMethod("StaffID")
    End Sub


    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub


    Protected Sub OnSearchTextChanged(ByVal e As EventArgs)
        RaiseEvent SearchTextChanged(Me, e)
        OnPropertyChangedMethod("SearchText")
    End Sub

    Protected Sub OnQueryChanged(ByVal e As EventArgs)
        RaiseEvent QueryChanged(Me, e)
        OnPropertyChangedMethod("Query")
    End Sub


    Protected Sub OnIsSharedChanged(ByVal e As EventArgs)
        RaiseEvent IsSharedChanged(Me, e)
        OnPropertyChangedMethod("IsShared")
    End Sub


    Protected Sub OnLastExecTimeChanged(ByVal e As EventArgs)
        RaiseEvent LastExecTimeChanged(Me, e)
        OnPropertyChangedMethod("LastExecTime")
    End Sub


    ''' <summary>
    ''' Friend, so only code in this assembly (the saving code) can reset the flags.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Set by any field change; BeginEdit and EndEdit reset it, so it reflects only the current
    ''' edit session.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit; decides whether CancelEdit discards the item or restores it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit while editing is ignored, so the first snapshot is kept.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If

    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                ' A never-committed item is not rolled back; listeners are told to remove it
                ' instead.
                OnRemoveMe(New EventArgs())

                mIsEditing = False
            Else
                ' Values are copied back without raising any change events, and the edit session
                ' ends.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing is cleared first so the "All" notice below is not held back.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then 'something has changed
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False

    End Sub

    ''' <summary>
    ''' Snapshot taken by SaveState and written back by RestoreState.
    ''' </summary>
    Private mID As Integer
    Private mStaffID As Integer
    Private mName As String
    Private mSearchText As String
    Private mQuery As String
    Private mIsShared As Boolean
    Private mLastExecTime As Integer
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    Private Sub SaveState()
        ' Setting this flag is what starts holding back PropertyChanged.
        mIsEditing = True

        mID = mvarID
        mStaffID = mvarStaffID
        mName = mvarName
        mSearchText = mvarSearchText
        mQuery = mvarQuery
        mIsShared = mvarIsShared
        mLastExecTime = mvarLastExecTime
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarStaffID = mStaffID
        mvarName = mName
        mvarSearchText = mSearchText
        mvarQuery = mQuery
        mvarIsShared = mIsShared
        mvarLastExecTime = mLastExecTime
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew

        mIsEditing = False
    End Sub


    Public Shared Function GetSavedClinicalSearchQuery(ByVal list As IList, ByVal measureAny As Boolean) As String
        ' The "1=1" lets every criterion be appended with " and "; an empty list selects every
        ' patient.
        Dim res As String = "select * from patient where 1=1 "
        Dim measurableRes As System.Collections.ArrayList = New ArrayList
        Dim crit, critb As SearchCriteria

        For Each crit In list
            ' When measureAny is False, MEASURE criteria are ANDed like the rest.
            If measureAny AndAlso crit.CriteriaType = "MEASURE" Then
                measurableRes.Add(crit)
            Else
                res = res & " and " & crit.GetSaveSql
            End If

        Next

        ' e.g. criteria A, M1 and M2 with measureAny give "...1=1  and A and ( M1 or M2 ) ".
        If measurableRes.Count > 0 Then
            res = res & " and ( "
        End If
        Dim i As Integer = 0
        For Each critb In measurableRes
            If i = 0 Then
                res = res & "" & critb.GetSaveSql
            Else
                res = res & " or " & critb.GetSaveSql
            End If
            i = i + 1
        Next
        If measurableRes.Count > 0 Then
            res = res & " ) "
        End If
        Return res
    End Function

    Public Shared Function GetSavedClinicalSearchText(ByVal list As IList, ByVal measureAny As Boolean) As String
        Dim res As String = "SHOW PATIENTS WHERE "
        Dim measureRes As System.Collections.ArrayList = New ArrayList


        Dim crit, critb As SearchCriteria

        ' With no "1=1" lead-in, i counts the criteria already written so the first gets no " and
        ' ".
        Dim i As Integer = 0
        For Each crit In list
            If measureAny AndAlso crit.CriteriaType = "MEASURE" Then
                measureRes.Add(crit)
            Else
                If i = 0 Then
                    res = res & crit.GetDisplayText
                    i = i + 1
                Else
                    res = res & " and " & crit.GetDisplayText
                    i = i + 1
                End If
            End If
        Next
        If measureRes.Count > 0 Then
            ' Joins the OR group with " and " only if some non-measure criterion came first; an
            ' empty list leaves just "SHOW PATIENTS WHERE ".
            If i > 0 Then
                res = res & " and "
            End If
            res = res & "( "
        End If
        ' Reused here to leave the first measure criterion without " or ".
        i = 0
        For Each critb In measureRes
            If i = 0 Then
                res = res & "" & critb.GetDisplayText
            Else
                res = res & " or " & critb.GetDisplayText
            End If
            i = i + 1
        Next
        If measureRes.Count > 0 Then
            res = res & " ) "
        End If
        Return res
    End Function


    Public Shared Function ParseSavedQry(ByVal scs As SavedClinicalSearch) As String
        Dim res As String = scs.Query
        ' The escaped slashes give "/" separators whatever the culture's date separator is.
        res = res.Replace("{TODAY}", "'" & Today.ToString("yyyy\/MM\/dd") & "'")
        Dim me1 As New System.Text.RegularExpressions.MatchEvaluator(AddressOf SavedClinicalSearch.ReplaceDays)
        ' Replaces each "{n|u}" token with a quoted date through ReplaceDays.
        res = System.Text.RegularExpressions.Regex.Replace(res, "\{\d+\|\d+\}", me1, System.Text.RegularExpressions.RegexOptions.Singleline)
        Return res
    End Function

    ''' <summary>
    ''' Strips the braces and splits on "|"; e.g. "{7|1}" gives the date 7 days before today and
    ''' "{3|2}" the date 3 months before, both quoted as yyyy/MM/dd.
    ''' </summary>
    Private Shared Function ReplaceDays(ByVal match As System.Text.RegularExpressions.Match) As String
        Dim ret As String
        Dim valText As String = Trim(match.Value)
        valText = valText.Replace("{", "")
        valText = valText.Replace("}", "")
        Dim vals() As String = valText.Split(New Char() {"|"c})
        If Not vals Is Nothing AndAlso vals.Length = 2 Then
            ' The regex admits only digits, but a number too large for Integer makes CInt throw.
            Dim days As Integer = CInt(Val(vals(0)))
            Dim aft As Integer = CInt(Val(vals(1)))
            ' Zero counts and unit codes other than 1 or 2 leave ret unset.
            If days > 0 AndAlso (aft = 1 Or aft = 2) Then
                If aft = 1 Then
                    ret = "'" & Today.AddDays(-1 * days).ToString("yyyy\/MM\/dd") & "'"
                ElseIf aft = 2 Then
                    ret = "'" & Today.AddMonths(-1 * days).ToString("yyyy\/MM\/dd") & "'"
                End If
            End If
        End If
        Return ret
    End Function

End Class
