' Keeps bindable lists of patient reminders and patients, and turns events raised by their items
' into ItemChanged list notifications. Both list classes attach item handlers when an item is
' inserted and detach them when it is removed, so an item only notifies the list that currently
' holds it. PatientReminders also keeps its own dirty flag and raises IsDirtyChanged only when
' that flag flips. PatientMeasurementSearch loads numeric measurement types once into a shared
' cache and turns a chosen type, operator and time range into SQL fragments with placeholders for
' the caller to fill. PatientTemp holds a patient's details, marks itself dirty from its
' change-checking setters, folds in its Name's flag on read, and derives display names, validity
' and an age string.
Imports HWSCommon
Imports System.ComponentModel

''' <summary>
''' Reminder list that relays each reminder's PropertyChanged and RemoveMe events to bound views and
''' tracks whether anything in it has changed.
''' </summary>
Public Class PatientReminders
    Inherits BindingListAdapter

    ''' <summary>
    ''' Creates a blank reminder and adds it through Add, so it goes through the same insert path,
    ''' and gets the same handlers, as any other reminder before it is returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As PatientReminder = New PatientReminder
        Me.Add(item)
        Return item
    End Function

    ''' <summary>
    ''' Typed access to the inner list; reading casts the stored entry back to PatientReminder.
    ''' </summary>
    Default Public Shadows Property Item(ByVal index As Integer) As PatientReminder
        Get
            Return CType(List.Item(index), PatientReminder)
        End Get
        Set(ByVal Value As PatientReminder)
            List.Item(index) = Value
        End Set
    End Property

    Public Shadows Sub Remove(ByVal item As PatientReminder)
        MyBase.List.Remove(item)
    End Sub

    ''' <summary>
    ''' Typed wrappers over the inner list; the handlers are wired in OnInsertComplete and
    ''' OnRemoveComplete, not here.
    ''' </summary>
    Public Shadows Sub Add(ByVal item As PatientReminder)
        MyBase.List.Add(item)
    End Sub

    ''' <summary>
    ''' Each reminder gets both handlers once on insert, and removeHandlers takes the same pair off
    ''' on removal, so a removed reminder's events no longer reach this list.
    ''' </summary>
    Private Sub addHandlers(ByVal item As PatientReminder)
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    Private Sub removeHandlers(ByVal item As PatientReminder)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Starts False, is set True by any list notification passing through OnListChanged, and is
    ''' reset only by clearDirty.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    Public ReadOnly Property IsDirty()
        Get
            Return mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Lets a reminder ask to be taken out of the list; the removal then runs OnRemoveComplete,
    ''' which detaches both handlers from that reminder.
    ''' </summary>
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Me.Remove(CType(sender, PatientReminder))
    End Sub

    ''' <summary>
    ''' Reports an edit of one reminder as ItemChanged at its current index, and OnListChanged below
    ''' already marks the list dirty, so the following setIsDirty call finds the flag True and
    ''' raises nothing.
    ''' </summary>
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
        setIsDirty(True)
    End Sub

    ''' <summary>
    ''' Raises IsDirtyChanged only on a transition: two calls with True raise it once, and clearing
    ''' a list that is already clean raises nothing.
    ''' </summary>
    Private Sub setIsDirty(ByVal dirty As Boolean)
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Resets the flag and raises IsDirtyChanged if it was set; the next list or item change sets
    ''' it again.
    ''' </summary>
    Public Sub clearDirty()
        setIsDirty(False)
    End Sub

    ''' <summary>
    ''' Handlers are attached before the base runs its own insert handling.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addHandlers(CType(value, PatientReminder))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, PatientReminder))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    ''' <summary>
    ''' The base notifies listeners first and the dirty flag is set afterwards, so listeners see the
    ''' list change before IsDirtyChanged fires.
    ''' </summary>
    Protected Overrides Sub OnListChanged(ByVal e As ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

End Class
''' <summary>
''' Patient list whose only item event of interest is ReLoaded, passed on to bound views as a row
''' change.
''' </summary>
Public Class Patients
    Inherits BindingListAdapter

    Public Shadows Sub Add(ByVal item As Patient)
        MyBase.List.Add(item)
    End Sub

    Public Shadows Sub Remove(ByVal item As Patient)
        MyBase.List.Remove(item)
    End Sub

    Default Public Shadows ReadOnly Property item(ByVal index As Integer) As Patient
        Get
            Return CType(MyBase.List.Item(index), Patient)
        End Get
    End Property

    ''' <summary>
    ''' Adds the new patient through the inner list, so OnInsertComplete attaches the ReLoaded
    ''' handler before the patient is returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim pat As Patient = New Patient()
        list.Add(pat)
        Return pat
    End Function

    ''' <summary>
    ''' The base runs first, then ReLoaded is attached; OnRemoveComplete detaches it after the base,
    ''' so a patient taken out no longer updates this list.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addhandlers(CType(value, Patient))
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnRemoveComplete(index, value)
        removehandlers(CType(value, Patient))
    End Sub

    Private Sub addhandlers(ByVal item As Patient)
        AddHandler item.ReLoaded, AddressOf PatientReloaded
    End Sub

    Private Sub removehandlers(ByVal item As Patient)
        RemoveHandler item.ReLoaded, AddressOf PatientReloaded
    End Sub

    Private Sub PatientReloaded(ByVal sender As Object, ByVal e As EventArgs)
        ' The index is looked up at the time of the event, so the notification points at the
        ' patient's current row even after earlier inserts or removals.
        Dim i As Integer = List.IndexOf(sender)
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, i))
    End Sub

End Class
Public Class IPatientDataSearch


End Class
Public Class PatientDrugSearch

End Class

''' <summary>
''' Search condition on patient measurements offered through ISpecialCondition: GetItemList supplies
''' the choices, GetOperatorsList the comparisons, and the last two methods the SQL for the choice
''' made.
''' </summary>
Public Class PatientMeasurementSearch
    Implements SearchObject.ISpecialCondition

    ''' <summary>
    ''' Shared by every instance; once it is filled, each later call returns it as is and it is
    ''' never reloaded.
    ''' </summary>
    Private Shared list As ArrayList

    ''' <summary>
    ''' Property names of MeasureItem, used for the text shown for each choice and for the value
    ''' that identifies it.
    ''' </summary>
    Public Function GetDisplayMember() As String Implements SearchObject.ISpecialCondition.GetDisplayMember
        Return "Name"
    End Function

    Public Function GetIDMember() As String Implements SearchObject.ISpecialCondition.GetIDMember

        Return "TypeGPCode"

    End Function

    ''' <summary>
    ''' Returns the cached list when there is one; otherwise it reads every numeric measurement type
    ''' (datatype 'N') not flagged as deleted, counting a null deleted flag as not deleted, into
    ''' MeasureItem objects.
    ''' </summary>
    Public Function GetItemList() As System.Collections.IList Implements SearchObject.ISpecialCondition.GetItemList
        If Not list Is Nothing Then
            Return list
        End If
        Dim db As IDBHandler
        Try
            ' The handler is handed back in the Finally block, so it is released whether the read
            ' completes or throws.
            db = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As IDataReader
            Dim strSQL As String = "select MEASURE_TYPE_GPCODE,MEASURE_TYPE_NAME from MEASURE_TYPE where MEASURE_TYPE_DATATYPE = 'N' and (MEASURE_TYPE_DELETED = '0' or MEASURE_TYPE_DELETED is null)"
            dr = db.executeQry(strSQL)
            list = New ArrayList
            Dim measitem As MeasureItem
            Do While dr.Read
                measitem = New MeasureItem
                measitem.Name = DBtoString(dr.Item("MEASURE_TYPE_NAME"))
                measitem.TypeGPCode = DBtoString(dr.Item("MEASURE_TYPE_GPCODE"))

                list.Add(measitem)
            Loop

        Catch exc As Exception

        Finally

            DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        End Try
        Return list
    End Function

    ''' <summary>
    ''' Builds a new list on each call: six plain comparisons followed by the two existence
    ''' operators. GetWhereCondition produces text only for the existence operators.
    ''' </summary>
    Public Function GetOperatorsList() As System.Collections.IList Implements SearchObject.ISpecialCondition.GetOperatorsList
        Dim tmplist As New ArrayList
        Dim theoperator As SearchObject.operator
        theoperator = SearchObject.operator.Equal
        tmplist.add(theoperator)
        theoperator = SearchObject.operator.Greater
        tmplist.add(theoperator)
        theoperator = SearchObject.operator.Less
        tmplist.add(theoperator)
        theoperator = SearchObject.operator.GreaterThanEq
        tmplist.add(theoperator)
        theoperator = SearchObject.operator.LessThanEq
        tmplist.add(theoperator)
        theoperator = SearchObject.operator.NotEqual
        tmplist.add(theoperator)

        theoperator = SearchObject.operator.PatientHasMeasurement
        tmplist.add(theoperator)

        theoperator = SearchObject.operator.PatientHasNotMeasurement
        tmplist.add(theoperator)

        Return tmplist
    End Function

    ''' <summary>
    ''' For the existence operators, builds a correlated EXISTS subquery on PATIENT_MEASUREMENTS
    ''' under the alias pm_123, tied to the outer row by PATIENT_ID. &lt;PARENTTABLE&gt; is left for
    ''' the caller to replace with the outer table. For type code AB and AnyTime the result ends
    ''' "PAT_MEA_GPCODE = 'AB' )"; PatientHasNotMeasurement puts not in front of the whole exists.
    ''' </summary>
    Public Function GetWhereCondition(ByVal selectedItem As Object, ByVal selectedOperator As SearchObject.operator, ByVal range As SearchObject.TimeRange) As String Implements SearchObject.ISpecialCondition.GetWhereCondition
        Dim strWhere As String
        Dim measure As MeasureItem = CType(selectedItem, MeasureItem)
        Select Case selectedOperator
            Case SearchObject.operator.PatientHasMeasurement, SearchObject.operator.PatientHasNotMeasurement
                strWhere = "exists (select * from PATIENT_MEASUREMENTS pm_123 where <PARENTTABLE>.PATIENT_ID = pm_123.PATIENT_ID and PAT_MEA_GPCODE = '{0}' "
                strWhere = String.Format(strWhere, measure.TypeGPCode)
                ' GetRangeStr writes <CURRTABLE>, which is replaced here by the subquery alias;
                ' for AnyTime it adds nothing, so the date does not limit the match.
                strWhere &= GetRangeStr("PAT_MEA_RECDATE", range).Replace("<CURRTABLE>", "pm_123")
                strWhere &= ")"
                If selectedOperator = SearchObject.operator.PatientHasNotMeasurement Then strWhere = "not " & strWhere
        End Select
        Return strWhere
    End Function

    ''' <summary>
    ''' The EXISTS form needs no table in the outer FROM list, so the existence operators return an
    ''' empty name, and any other operator asks for PATIENT_MEASUREMENTS.
    ''' </summary>
    Public Function GetTableNames(ByVal selectedItem As Object, ByVal selectedOperator As SearchObject.operator, ByVal range As SearchObject.TimeRange) As String Implements SearchObject.ISpecialCondition.GetTableNames
        Dim strTable As String
        Select Case selectedOperator
            Case SearchObject.operator.PatientHasMeasurement, SearchObject.operator.PatientHasNotMeasurement
                strTable = ""
            Case Else
                strTable = "PATIENT_MEASUREMENTS"
        End Select

        Return strTable
    End Function

    ''' <summary>
    ''' Turns a range into a lower bound on field, counted back in whole months from today's date at
    ''' midnight. AddMonths clamps to the last day of a shorter month, so one month back from the
    ''' 31st can land on the 30th. A range not listed leaves datet at its default of 01/01/0001.
    ''' </summary>
    Private Function GetRangeStr(ByVal field As String, ByVal range As SearchObject.TimeRange) As String
        Dim strRet As String
        Dim datet As Date
        Select Case range
            Case SearchObject.TimeRange.AnyTime
                Return ""
            Case SearchObject.TimeRange.OneYear
                datet = Today.AddMonths(-12)
            Case SearchObject.TimeRange.OneYearHalf
                datet = Today.AddMonths(-18)
            Case SearchObject.TimeRange.OneMonth
                datet = Today.AddMonths(-1)
            Case SearchObject.TimeRange.TwoYears
                datet = Today.AddMonths(-24)
            Case SearchObject.TimeRange.ThreeMonths
                datet = Today.AddMonths(-3)
            Case SearchObject.TimeRange.SixMonths
                datet = Today.AddMonths(-6)
        End Select
        strRet = " and <CURRTABLE>.{0} >= '{1}'"
        ' The escaped slashes are always written as "/" whatever the culture's date separator
        ' is. For example, OneYearHalf produces " and <CURRTABLE>.PAT_MEA_RECDATE >= 'yyyy/MM/dd'"
        ' for the date 18 months ago.
        strRet = String.Format(strRet, field, datet.ToString("yyyy\/MM\/dd"))
        Return strRet
    End Function
End Class

''' <summary>
''' One choice in the measurement list: Name is shown to the user, and TypeGPCode is written into
''' the SQL condition.
''' </summary>
Public Class MeasureItem
    Private mvarName As String
    Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            mvarName = Value
        End Set

    End Property

    Private mvarTypeGPCode As String
    Property TypeGPCode() As String
        Get
            Return mvarTypeGPCode
        End Get
        Set(ByVal Value As String)
            mvarTypeGPCode = Value
        End Set

    End Property

End Class
Public Class PatientMedHistSearch

End Class
Public Class PatientPapSearch

End Class
Public Class PatientSearch

End Class
Public Class PatientVaccineSearch

End Class


''' <summary>
''' Patient record with change tracking: the setters that check for a change mark m_isDirty only
''' when the value really differs, and isDirty also takes in the Name object's own flag.
''' </summary>
Public Class PatientTemp
#Region " private vars "
    Public Event ReLoaded As EventHandler

    ''' <summary>
    ''' ID, family ID and patient number start at -1 until a value is assigned.
    ''' </summary>
    Private m_ID As Integer = -1
    Private m_FID As Integer = -1
    Private m_medicare As String
    Private m_medicare_validto As Date
    Private m_name As Name = New Name()
    Private m_DOB As Date = Date.MinValue
    Private m_sex As String
    Private m_isDirty As Boolean
    Private m_isInactive As Boolean = False
    ''' <summary>
    ''' True after the parameterless constructor; New(id) runs that constructor first and then sets
    ''' it False.
    ''' </summary>
    Private m_isNew As Boolean
    Private m_isHead As Boolean = False
    Private m_PatNumber As Integer = -1
    Private m_DNACount As Integer = 0
    Private m_APPCount As Integer = 0
    Private mvarIsSelected As Boolean
    Private m_medicareExt As String

    Protected m_deceased As Boolean
    Protected m_fileNo As String
    Private m_DeceasedDate As Date

    Private m_HasCurrentReminders As Boolean

    Private m_NextDateReminder As Date
    Private m_NextDateRecall As Date

    Private m_devicepatinfo As PatientDeviceInfo


#End Region

    Public Sub New()
        m_isNew = True
    End Sub

    Public Sub New(ByVal id As Integer)
        MyClass.New()
        m_isNew = False
        m_ID = id
    End Sub

    ''' <summary>
    ''' The date when the latest current reminder is set to
    ''' </summary>
    ''' <value>Date</value>
    Public Property NextDateReminder() As Date
        Get
            Return m_NextDateReminder
        End Get
        Set(ByVal Value As Date)
            m_NextDateReminder = Value

        End Set
    End Property

    ''' <summary>
    ''' The date of the next recall
    ''' </summary>
    ''' <value>Date</value>
    Public Property NextDateRecall() As Date
        Get
            Return m_NextDateRecall
        End Get
        Set(ByVal Value As Date)
            m_NextDateRecall = Value
        End Set
    End Property

    ''' <summary>
    ''' Pass in the appointment date to find out if the appointment has recall
    ''' </summary>
    Public Function ApptHasRecall(ByVal appdate As Date) As Boolean
        ' Returns False when no recall date is set (it is still Date.MinValue) or when the
        ' appointment's date falls before it. Only the appointment's time of day is dropped, so
        ' with a recall on the 10th at midnight, an appointment on the 10th at 14:00 returns True.
        If appdate.Date < NextDateRecall OrElse Date.Compare(NextDateRecall, Date.MinValue) = 0 Then
            Return False
        End If
        Return True
    End Function

#Region " Properties "
    Public Overridable Property IsNew() As Boolean
        Get
            Return m_isNew
        End Get
        Set(ByVal Value As Boolean)
            m_isNew = Value
        End Set
    End Property

    Public Overridable Property IsHead() As Boolean
        Get
            Return m_isHead
        End Get
        Set(ByVal Value As Boolean)
            m_isHead = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the number already held does nothing; a different one marks the patient
            ' dirty.
            If Value <> ID Then
                m_ID = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property FamilyID() As Integer
        Get
            Return m_FID
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_FID Then
                m_FID = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property PatientNumber() As Integer
        Get
            Return m_PatNumber
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_PatNumber Then
                m_PatNumber = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property medicare() As String
        Get
            Return m_medicare
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so a change of letter case only keeps
            ' the old value and does not mark the patient dirty.
            If StrComp(m_medicare, Value, CompareMethod.Text) <> 0 Then
                m_medicare = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property medicareExt() As String
        Get
            Return m_medicareExt
        End Get
        Set(ByVal Value As String)
            If StrComp(m_medicareExt, Value, CompareMethod.Text) <> 0 Then
                'make sure this is not a leading zero
                If Value.StartsWith("0") Then
                    ' Drops one leading zero: 05 becomes 5, 005 becomes 05, and a lone 0 is stored
                    ' as 0.
                    If Value.Length = 1 Then Value = 0 Else Value = Value.Substring(1)
                End If

                m_medicareExt = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property medicare_ValidTo() As Date
        Get
            Return m_medicare_validto
        End Get
        Set(ByVal Value As Date)
            ' This setter, like NextDateReminder, NextDateRecall and IsSelected, stores the value
            ' without marking the patient dirty.
            m_medicare_validto = Value
        End Set
    End Property

    Public Property name() As Name
        Get
            Return m_name
        End Get
        Set(ByVal Value As Name)
            ' Compared by reference, so another Name object with equal contents still marks the
            ' patient dirty. Edits made inside the current Name show up through isDirty instead.
            If Value IsNot name Then
                m_name = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property DOB() As Date
        Get
            Return m_DOB
        End Get
        Set(ByVal Value As Date)
            If Date.Compare(Value, DOB) <> 0 Then
                m_DOB = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property sex() As String
        Get
            Return m_sex
        End Get
        Set(ByVal Value As String)
            If StrComp(m_sex, Value, CompareMethod.Text) <> 0 Then
                m_sex = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property isInactive() As Boolean
        Get
            Return m_isInactive
        End Get
        Set(ByVal Value As Boolean)
            If m_isInactive <> Value Then
                m_isInactive = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property IsSelected() As Boolean
        Get
            Return Me.mvarIsSelected
        End Get
        Set(ByVal Value As Boolean)
            If Me.mvarIsSelected <> Value Then
                Me.mvarIsSelected = Value
            End If
        End Set
    End Property

#Region " added properties for death otherwise unneeded "

    Public Property Deceased() As Boolean
        Get
            Return m_deceased
        End Get
        Set(ByVal Value As Boolean)
            ' Setting True also sets isInactive, which itself marks the patient dirty; setting
            ' False leaves isInactive as it was.
            If Value <> Deceased Then
                'if the patient is deceased then make it inactive
                If Value = True Then
                    isInactive = True
                End If
                m_deceased = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property DeceasedDate() As Date
        Get
            Return m_DeceasedDate
        End Get
        Set(ByVal Value As Date)
            If Date.Compare(Value, DeceasedDate) <> 0 Then
                m_DeceasedDate = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property fileNo() As String
        Get
            Return m_fileNo
        End Get
        Set(ByVal Value As String)
            ' Compared ignoring case and stored in upper case, so ab1 over a stored AB1 is no
            ' change, while a new xy2 is kept as XY2.
            If StrComp(Value, fileNo, CompareMethod.Text) <> 0 Then
                m_fileNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

#End Region

#Region " DNA/App's "

    Public Property DNACount() As Integer
        Get
            Return Me.m_DNACount
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me.m_DNACount Then
                Me.m_DNACount = Value
                Me.m_isDirty = True
            End If
        End Set
    End Property

    Public Property APPCount() As Integer
        Get
            Return Me.m_APPCount
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me.m_APPCount Then
                Me.m_APPCount = Value
                Me.m_isDirty = True
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' This should only be called to enable the HW to know whether
    ''' a patient has recalls/reminders
    ''' </summary>
    ''' <value>boolean</value>
    Public ReadOnly Property HasCurrentReminders() As Boolean
        Get
            Return m_HasCurrentReminders
        End Get
    End Property

    ''' <summary>
    ''' Friend access only, so HasCurrentReminders stays read-only for callers outside the assembly
    ''' and derived classes.
    ''' </summary>
    Protected Friend Sub setHasCurrentReminders(ByVal b As Boolean)
        m_HasCurrentReminders = b
    End Sub

    Public Overridable ReadOnly Property isDirty() As Boolean
        Get
            ' Folds the Name's flag into m_isDirty, so after one read sees the name dirty the
            ' patient stays dirty until clearDirty, even if the name's flag is cleared later.
            ' clearDirty does not touch the name, so a name that is still dirty makes the next
            ' read True again.
            m_isDirty = m_isDirty Or name.isDirty
            Return m_isDirty
        End Get
    End Property

    Protected Friend Sub makeDirty()
        m_isDirty = True
    End Sub

    ''' <summary>
    ''' An event can only be raised inside its declaring class, so this lets other code raise
    ''' ReLoaded for any subscriber.
    ''' </summary>
    Public Sub InvokeReloaded()
        RaiseEvent ReLoaded(Me, EventArgs.Empty)
    End Sub

    Public Overridable Sub clearDirty()
        m_isDirty = False
    End Sub

    Public Function concatNameWithNick() As String
        ' The name parts come from the overridable properties below, so a derived class that
        ' overrides them changes every concatenated form.
        Return GetPatientNameWithNick(Title, FirstName, name.prefName, MiddleInitial, LastName, True)
    End Function

    Public Function concatName() As String
        Return GetPatientName(Title, FirstName, MiddleInitial, LastName, True)
    End Function

    Public Function concatNameLessTitle() As String
        ' Differs from concatName only in the final argument passed to GetPatientName.
        Return GetPatientName(Title, FirstName, MiddleInitial, LastName, False)
    End Function

    Public ReadOnly Property PatientFullName() As String
        Get
            Return concatName()
        End Get
    End Property

    Public Overridable ReadOnly Property Title() As String
        Get
            Return name.title
        End Get
    End Property

    Public Overridable ReadOnly Property LastName() As String
        Get
            Return name.lastName
        End Get
    End Property

    Public Overridable ReadOnly Property FirstName() As String
        Get
            Return name.firstName
        End Get
    End Property

    Public Overridable ReadOnly Property MiddleInitial() As String
        Get
            Return name.middleInitial
        End Get
    End Property

    ''' <summary>
    ''' CChar takes the first character of sex, so only that character has to be a letter. First and
    ''' last names need non-blank text, and DOB must be set to something other than Date.MinValue.
    ''' </summary>
    Public Overridable ReadOnly Property IsValid() As Boolean
        Get
            'Sex, FirstName, LastName & DOB are mandatory for valid patient
            If Not Char.IsLetter(CChar(sex)) _
                OrElse (name.firstName Is Nothing) Or Trim(name.firstName) = "" _
                OrElse (name.lastName Is Nothing) Or Trim(name.lastName) = "" _
                OrElse Date.Compare(DOB, Date.MinValue) = 0 _
                Then Return False

            Return True

        End Get
    End Property

    Public ReadOnly Property StrAge() As String
        Get
            Dim ageText As String

            Dim intAgeMonths As Integer
            Dim intAgeYears As Integer = 0
            Dim intAgeMonthsPart As Integer = 0

            ' DateDiff by month counts the month boundaries crossed between DOB and now, not full
            ' months, and Math.Abs keeps the count positive when DOB is after now.
            intAgeMonths = Math.Abs(DateDiff(DateInterval.Month, DOB, Now()))
            intAgeYears = Math.Floor(intAgeMonths / 12)

            intAgeMonthsPart = Math.Floor(intAgeMonths Mod 12)
            Dim today As Integer = Now.Day
            ' The birthday's day of the month has not come yet, so one month is taken back,
            ' borrowing from the years when the month part is 0: 24 boundaries short of the
            ' day shows "23 Mths".
            If DOB.Day > today AndAlso intAgeMonths <> 0 Then
                intAgeMonths = intAgeMonths - 1
                intAgeYears = Math.Floor(intAgeMonths / 12)
                intAgeMonthsPart = Math.Floor(intAgeMonths Mod 12)
            End If

            ' Two years or more show years and months, so 30 months gives "2 Yrs 6 Mths". Anything
            ' under 24 months, such as 18, is shown as a month count only: "18 Mths".
            If intAgeYears > 1 Then
                ageText = intAgeYears & " Yrs " & intAgeMonthsPart & " Mths"
            Else
                Dim totalMonths As Integer = 0
                totalMonths = intAgeYears * 12 + intAgeMonthsPart
                ageText = totalMonths & " Mths"
            End If

            Return ageText
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Sets m_isHead directly; neither this nor the IsHead setter marks the patient dirty.
    ''' </summary>
    Friend Sub setAsHead()
        m_isHead = True
    End Sub

End Class
