' Holds one vaccination plan as an editable record that supports data binding, loads plans from
' the database, and keeps them in a list that reports item changes. Each change raises a per-field
' event and a PropertyChanged. The IEditableObject methods hold PropertyChanged back between
' BeginEdit and EndEdit, then send one notice named "All". The loader builds each plan inside such
' an edit session, fills it from a reader row, marks it as neither new nor dirty, and then ends
' the edit. VaccinationPlans subscribes to each plan's PropertyChanged and RemoveMe on insert and
' turns them into ListChanged notices or removal.
#Region " Namespaces "
Imports HWSCommon.DBFunction, HWSCommon.DBPoolHandlerFactory
#End Region

''' <summary>
''' Each setter marks two flags: mvarIsDirty tracks unsaved changes, and mIsEditableDirty only
''' decides whether EndEdit sends its summary notice.
''' </summary>
Public Class VaccinationPlan
  Implements ComponentModel.IEditableObject


  ''' <summary>
  ''' -1 marks an ID not yet set, and the ID setter compares against it, so constructing with id -1
  ''' leaves the plan clean.
  ''' </summary>
  Private mvarID As Integer = -1
  Private mvarName As String
  Private mvarAgeLower As Integer
  Private mvarAgeUpper As Integer
  Private mvarActive As String
  Private mvarIsDirty As Boolean = False
  Private mvarIsNew As Boolean = True

  Sub New()

  End Sub
  ''' <summary>
  ''' Setting ID through the property marks the plan dirty whenever id differs from -1. This happens
  ''' before any listener can subscribe, and afterwards the plan is flagged as existing rather than
  ''' new.
  ''' </summary>
  Sub New(ByVal id As Integer)
    Me.ID = id
    mvarIsNew = False
  End Sub

  Public Property ID() As Integer
    Get
      ID = mvarID
    End Get
    Set(ByVal Value As Integer)
      If mvarID <> Value Then
        mvarID = Value
        mvarIsDirty = True
        mIsEditableDirty = True
        OnIDChanged(EventArgs.Empty)
      End If
    End Set
  End Property

  Public Property Name() As String
    Get
      Name = mvarName
    End Get
    Set(ByVal Value As String)
      ' A text compare ignores case, so a case-only rename is not stored and fires nothing;
      ' StrComp also counts Nothing as equal to an empty string.
      If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
        mvarName = Value
        mvarIsDirty = True
        mIsEditableDirty = True
        OnNameChanged(EventArgs.Empty)
      End If
    End Set
  End Property

  Public Property AgeUpper() As Integer
    Get
      AgeUpper = mvarAgeUpper
    End Get
    Set(ByVal Value As Integer)
      ' Unlike ID, Name and Active, there is no equality check here, so every assignment,
      ' including the same value, marks the plan dirty and raises both events.
      mvarAgeUpper = Value
      mvarIsDirty = True
      mIsEditableDirty = True
      OnAgeUpperChanged(EventArgs.Empty)
    End Set
  End Property

  Public Property AgeLower() As Integer
    Get
      AgeLower = mvarAgeLower
    End Get
    Set(ByVal Value As Integer)
      mvarAgeLower = Value
      mvarIsDirty = True
      mIsEditableDirty = True
      OnAgeLowerChanged(EventArgs.Empty)
    End Set
  End Property

  Public Property Active() As String
    Get
      Active = mvarActive
    End Get
    Set(ByVal Value As String)
      ' Compared ignoring case like Name, so a flag value that differs only in case is treated as
      ' no change.
      If StrComp(mvarActive, Value, CompareMethod.Text) <> 0 Then
        mvarActive = Value
        mvarIsDirty = True
        mIsEditableDirty = True
        OnActiveChanged(EventArgs.Empty)
      End If
    End Set
  End Property

#Region " Events and Event Methods "
  Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler
  Public Event RemoveMe As EventHandler
  Public Event IDChanged As EventHandler
  Public Event NameChanged As EventHandler
  ' Age Changed event
  Public Event AgeLowerChanged As EventHandler
  ' Age Changed event
  Public Event AgeUpperChanged As EventHandler
  Public Event ActiveChanged As EventHandler

  Protected Sub OnPropertyChanged(ByVal e As ComponentModel.PropertyChangedEventArgs)
    ' While an edit session is open, PropertyChanged is swallowed, so the list gets no ItemChanged
    ' per field; the per-field events such as NameChanged still fire because they do not pass
    ' through here.
    If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
  End Sub
  Protected Sub OnRemoveMe(ByVal e As EventArgs)
    RaiseEvent RemoveMe(Me, e)
  End Sub
  Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
    OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs(propertyName))
  End Sub
  ''' <summary>
  ''' Each On...Changed raises its own event first and then PropertyChanged with the property's
  ''' name, which VaccinationPlans maps to an ItemChanged list notice.
  ''' </summary>
  Protected Sub OnIDChanged(ByVal e As EventArgs)
    RaiseEvent IDChanged(Me, e)
    OnPropertyChangedMethod("ID")
  End Sub
  Protected Sub OnNameChanged(ByVal e As EventArgs)
    RaiseEvent NameChanged(Me, e)
    OnPropertyChangedMethod("Name")
  End Sub
  Protected Sub OnAgeLowerChanged(ByVal e As EventArgs)
    RaiseEvent AgeLowerChanged(Me, e)
    OnPropertyChangedMethod("AgeLower")
  End Sub
  Protected Sub OnAgeUpperChanged(ByVal e As EventArgs)
    RaiseEvent AgeUpperChanged(Me, e)
    OnPropertyChangedMethod("AgeUpper")
  End Sub
  Protected Sub OnActiveChanged(ByVal e As EventArgs)
    RaiseEvent ActiveChanged(Me, e)
    OnPropertyChangedMethod("Active")
  End Sub
#End Region


#Region " Members "
  ''' <summary>
  ''' Snapshot of the mvar fields, taken by SaveState at BeginEdit and copied back by RestoreState
  ''' on CancelEdit.
  ''' </summary>
  Private mID As Integer = -1
  Private mName As String
  Private mAgeLower As Integer = 0
  Private mAgeUpper As Integer = 0
  Private mActive As String
  Private mIsDirty As Boolean = False
  Private mIsNew As Boolean = True

  ''' <summary>
  ''' Set by every setter and cleared at BeginEdit and EndEdit; a true value at EndEdit means some
  ''' field changed during the session.
  ''' </summary>
  Private mIsEditableDirty As Boolean = False 
#End Region

#Region " Implement IEditableObject "
  Private mIsEditing As Boolean = False
  ''' <summary>
  ''' Stays true until the first EndEdit. While it is true, CancelEdit treats the plan as a freshly
  ''' added row and asks its list to drop it instead of restoring values.
  ''' </summary>
  Private mIsEditableNew As Boolean = True
  Public Overridable Sub BeginEdit() Implements ComponentModel.IEditableObject.BeginEdit
    ' A nested BeginEdit is ignored, so the first snapshot survives until the session ends.
    If Not mIsEditing Then
      SaveState()
      mIsEditableDirty = False
    End If
  End Sub
  Public Overridable Sub CancelEdit() Implements ComponentModel.IEditableObject.CancelEdit
    If mIsEditing Then
      ' A plan that was never committed, such as one just made by AddNew, raises RemoveMe, and
      ' VaccinationPlans handles that by removing it; its field values are left as edited.
      If mIsEditableNew Then
        OnRemoveMe(New EventArgs)
        mIsEditing = False
      Else
        RestoreState()
      End If
    End If
  End Sub
  Public Overridable Sub EndEdit() Implements ComponentModel.IEditableObject.EndEdit
    mIsEditing = False
    mIsEditableNew = False
    ' mIsEditing is cleared first so that OnPropertyChanged lets this single "All" notice through
    ' in place of the per-field notices held back during the session.
    If mIsEditableDirty Then OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("All"))
    mIsEditableDirty = False
  End Sub
  Private Sub SaveState()
    mIsEditing = True
    mID = mvarID
    mName = mvarName
    mAgeLower = mvarAgeLower
    mAgeUpper = mvarAgeUpper
    mActive = mvarActive
    mIsDirty = mvarIsDirty
    mIsNew = mvarIsNew
  End Sub
  Private Sub RestoreState()
    mvarID = mID
    mvarName = mName
    mvarAgeLower = mAgeLower
    mvarAgeUpper = mAgeUpper
    mvarActive = mActive
    mvarIsDirty = mIsDirty
    mvarIsNew = mIsNew
    ' Values are written straight into the fields, so cancelling fires no change events.
    mIsEditing = False
  End Sub
#End Region

#Region " Dirty Methods "
  ''' <summary>
  ''' Called by VaccinationPlanDBLayer after loading, so a fetched plan counts as stored and
  ''' unchanged.
  ''' </summary>
  Friend Sub clearNew()
    mvarIsNew = False
  End Sub
  Friend Sub clearDirty()
    mvarIsDirty = False
  End Sub
  Friend Sub makeNew()
    mvarIsNew = True
  End Sub
  Friend Sub makeDirty()
    mvarIsDirty = True
  End Sub
#End Region
End Class

Public Class VaccinationPlanDBLayer

  ''' <summary>
  ''' Returns Nothing when no row matches, because the function result is only assigned inside the
  ''' Read branch. Any error is traced and replaced by a generic exception, and the handler is freed
  ''' in Finally on both paths.
  ''' </summary>
  Shared Function getPlansbyId(ByVal planid As Integer) As VaccinationPlan
    Dim plans As New VaccinationPlans
    Dim qry As String = "select * from VACCINATION_PLAN where VP_ID = " & planid
    Dim conn As HWSCommon.IDBHandler
    Try
      conn = GetInstance().getNewHandler()
      Dim reader As IDataReader = conn.executeQry(qry)
      If reader.Read Then
        getPlansbyId = New VaccinationPlan(DBToInt(reader, "VP_ID", False))
        ' Filling runs inside BeginEdit/EndEdit, so the setters raise no per-field
        ' PropertyChanged. clearNew and clearDirty run before EndEdit, so the plan ends up as an
        ' existing, unchanged record.
        getPlansbyId.BeginEdit()
        setVaccinationPlan(reader, getPlansbyId)
        getPlansbyId.clearNew()
        getPlansbyId.clearDirty()
        getPlansbyId.EndEdit()
      End If
    Catch ex As Exception
      Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: VaccinationPlanDBLayer Method: getPlansbyID " & ex.Message)
      Throw New Exception("Could not retrieve Vaccination Plans!")
    Finally
      GetInstance().freeDBHandler(conn, False)
    End Try
  End Function

  Shared Function getPlansbyAge(ByVal pat As PatientDetails) As VaccinationPlans
    Dim plans As New VaccinationPlans
    ' The database function VACCINATION_PLAN_SELECT picks the plans from the patient's ID, date of
    ' birth, age in months, sex and a flag.
    Dim qry As String = "select * from VACCINATION_PLAN_SELECT({0}, {1}, {2}, {3}, {4})"
    ' Age is sent in months derived from whole years, so Age 4 becomes 48. The last argument is
    ' True when IsAboriginal or IsTSI is set, and False otherwise.
    qry = String.Format(qry, IntToDB(pat.ID), _
                        DateToDB(pat.DOB), _
                        IntToDB(pat.Age * 12), _
                        StringToDB(pat.sex, False, True, True), _
                       BoolToDB(CBool(If(pat.IsAboriginal OrElse pat.IsTSI, 1, 0))))


    Dim conn As HWSCommon.IDBHandler
    Try
      conn = GetInstance().getNewHandler()
      Dim reader As IDataReader = conn.executeQry(qry)
      ' Each row goes through the same load sequence as getPlansbyId. A plan is added to the list
      ' only after EndEdit, so the list's handlers never see the load's notices; no rows give an
      ' empty list.
      While reader.Read
        Dim vp As New VaccinationPlan(DBToInt(reader, "VP_ID", False))
        vp.BeginEdit()
        setVaccinationPlan(reader, vp)
        vp.clearNew()
        vp.clearDirty()
        vp.EndEdit()
        plans.Add(vp)
      End While
    Catch ex As Exception
      Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: VaccinationPlanDBLayer Method: getPlansbyDOB " & ex.Message)
      Throw New Exception("Could not retrieve Vaccination Plans!")
    Finally
      GetInstance().freeDBHandler(conn, False)
    End Try
    Return plans
  End Function

  Private Shared Sub setVaccinationPlan(ByVal reader As IDataReader, ByVal v As VaccinationPlan)
    ' Column values go through the setters, so each one marks the plan dirty, and callers clear
    ' that afterwards. The age columns are in months, matching the months sent to the select
    ' function.
    v.Active = DBtoString(reader("VP_ACTIVE").ToString)
    v.AgeLower = DBToInt(reader("VM_AGE_IN_MONTHS_LOWER").ToString, False)
    v.AgeUpper = DBToInt(reader("VM_AGE_IN_MONTHS_UPPER").ToString, False)
    v.Name = DBtoString(reader("VP_NAME").ToString())
  End Sub

End Class

''' <summary>
''' Typed list over BindingListAdapter; each inserted plan is wired to the list by event handlers
''' that are added on insert and removed on removal.
''' </summary>
Public Class VaccinationPlans
  Inherits HWSCommon.BindingListAdapter

  Public Sub Add(ByVal item As VaccinationPlan)
    MyBase.List.Add(item)
  End Sub
  Public Sub Remove(ByVal item As VaccinationPlan)
    MyBase.List.Remove(item)
  End Sub
  Default Overloads ReadOnly Property Item(ByVal index As Integer) As VaccinationPlan
    Get
      Return CType(MyBase.List(index), VaccinationPlan)
    End Get
  End Property

#Region " Base Class Overrides "

  ''' <summary>
  ''' Used by data binding for a new row. The plan starts with ID -1 and as new, and a CancelEdit
  ''' before its first EndEdit removes it again through RemoveMe.
  ''' </summary>
  Public Overrides Function AddNew() As Object
    Dim newItem As New VaccinationPlan
    MyBase.List.Add(newItem)
    Return newItem
  End Function

  Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
    ' Turns a plan's PropertyChanged into ItemChanged at the plan's current index; IndexOf gives
    ' -1 if the sender is no longer in the list.
    OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, MyBase.List.IndexOf(sender)))
  End Sub

  Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
    MyBase.List.Remove(sender)
  End Sub

  ''' <summary>
  ''' Handlers are attached after insertion, so every plan in the list, however it was added,
  ''' reports its changes and can remove itself; a Nothing entry is stored without handlers.
  ''' </summary>
  Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
    If Not (value Is Nothing) Then
      AddHandler CType(value, VaccinationPlan).PropertyChanged, AddressOf ItemPropertyChanged
      AddHandler CType(value, VaccinationPlan).RemoveMe, AddressOf ItemRemoveMe
    End If
    MyBase.OnInsertComplete(index, value)
  End Sub

  Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
    ' Detaching on removal stops a removed plan from raising list notices or removing itself
    ' again.
    MyBase.OnRemoveComplete(index, value)
    If Not (value Is Nothing) Then
      RemoveHandler CType(value, VaccinationPlan).PropertyChanged, AddressOf ItemPropertyChanged
      RemoveHandler CType(value, VaccinationPlan).RemoveMe, AddressOf ItemRemoveMe
    End If
  End Sub

#End Region

End Class
