' Holds one patient's demographic and bookkeeping data in memory and tracks whether anything
' changed since the last clearDirty, so callers can decide whether a save is needed. Most setters
' compare the new value with the stored one and raise the dirty flag only on a real change, but
' bill type, agency code and next-of-kin setters mark dirty on every assignment. Name parts live
' in a separate Name object, and isDirty folds that object's dirty state into the patient's own
' flag when read. Age, StrAge and the display label are computed from DOB and the current clock on
' each read. getSearchableObject hands a PatientFactory to search code for the Patient type or a
' subclass.
Imports System.Runtime.Serialization
Imports GPC.Application
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces

''' <summary>
''' KnownType lets the data contract serializer accept Name instances in the name member; members
''' marked IgnoreDataMember below are derived values and are left out of serialization.
''' </summary>
<KnownType(GetType(Name))> _
Public Class Patient
    Implements SearchObject.ISearchableObjectProvider
#Region "Privates"
    ''' <summary>
    ''' Stays -1 until an id arrives through New(id) or the ID setter; family id and patient number
    ''' use the same -1 default.
    ''' </summary>
    Private m_ID As Integer = -1
    Private m_FID As Integer = -1
    Private m_medicare As String
    Private m_medicare_validto As Date
    Private m_name As Name
    Private m_DOB As Date
    Private m_sex As String
    ''' <summary>
    ''' Raised by the setters and makeDirty, latched on by isDirty when the Name reports a change,
    ''' and cleared only by clearDirty.
    ''' </summary>
    Private m_isDirty As Boolean
    Private m_isInactive As Boolean = False
    Private m_isNew As Boolean
    Private m_isHead As Boolean = False
    Private m_PatNumber As Integer = -1
    Private m_DNACount As Integer = 0
    Private m_APPCount As Integer = 0
    ''' <summary>
    ''' Selection state for a list display only; changing it never marks the patient dirty.
    ''' </summary>
    Private mvarIsSelected As Boolean
    Private m_medicareExt As String
    Protected m_deceased As Boolean
    Protected m_fileNo As String
    Private m_DeceasedDate As Date
    Private m_HasCurrentReminders As Boolean
    Private m_NextDateReminder As Date
    Private m_NextDateRecall As Date
    Private m_PatientBillType As String
    Private m_PatientAgencyCode As String
    Private m_nextOfKin As String
    Private m_nextOfKinPhone As String
#End Region 'Privates
    Public Event ReLoaded As EventHandler

    ''' <summary>
    ''' A fresh patient is flagged new, gets an empty Name, and has DOB set to DateTime.MinValue,
    ''' which IsValid treats as no date of birth.
    ''' </summary>
    Public Sub New()
        m_isNew = True
        m_name = New Name
        m_DOB = CDate(Nothing)
    End Sub

    Public Sub New(ByVal id As Integer)
        ' Runs the parameterless constructor first so the Name object exists, then flags the
        ' record as existing; the id is written to the field directly, so the object starts clean.
        Me.New()
        m_isNew = False
        m_ID = id
    End Sub

#Region "Properties"
    Public Property NextDateReminder() As Date
        Get
            Return Me.m_NextDateReminder
        End Get
        Set(ByVal Value As Date)
            Me.m_NextDateReminder = Value
        End Set
    End Property

    Public Property NextDateRecall() As Date
        Get
            Return Me.m_NextDateRecall
        End Get
        Set(ByVal Value As Date)
            Me.m_NextDateRecall = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when a recall date is set and the appointment's date part is on or after it.
    ''' Example: recall 10 March and appointment 10 March 14:00 gives True; appointment 9 March
    ''' gives False; an unset recall date always gives False.
    ''' </summary>
    Public Function ApptHasRecall(ByVal appdate As Date) As Boolean

        If appdate.Date() < Me.NextDateRecall OrElse Me.NextDateRecall = CDate(Nothing) Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Overridable Property IsNew() As Boolean
        Get
            Return m_isNew
        End Get
        Set(ByVal value As Boolean)
            m_isNew = value
        End Set
    End Property

    Public Overridable Property IsHead() As Boolean
        Get
            Return m_isHead
        End Get
        Set(ByVal value As Boolean)
            m_isHead = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return Me.m_ID
        End Get
        Set(ByVal value As Integer)
            ' Assigning the current value leaves the dirty flag untouched; most setters below
            ' follow the same compare-then-store pattern.
            If value <> Me.ID Then
                m_ID = value
                m_isDirty = True
            End If
        End Set
    End Property
    Public Property FamilyID() As Integer
        Get
            Return Me.m_FID
        End Get
        Set(ByVal value As Integer)
            If value <> Me.m_FID Then
                m_FID = value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property PatientNumber() As Integer
        Get
            Return Me.m_PatNumber
        End Get
        Set(ByVal value As Integer)
            If value <> Me.m_PatNumber Then
                m_PatNumber = value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Overridable Property medicare() As String
        Get
            Return Me.m_medicare
        End Get
        Set(ByVal value As String)
            ' CompareMethod.Text ignores letter case, so changing only the case of a Medicare
            ' number is not stored and does not mark dirty.
            If StrComp(Me.m_medicare, value, CompareMethod.Text) <> 0 Then
                m_medicare = value
                m_isDirty = True
            End If
        End Set
    End Property
    Public Overridable Property medicareExt() As String
        Get
            Return Me.m_medicareExt
        End Get
        Set(ByVal value As String)
            ' The comparison runs before the leading zero is removed, so setting "01" when "1" is
            ' stored still counts as a change and marks dirty, although the stored value ends up
            ' the same.
            If StrComp(Me.m_medicareExt, value, CompareMethod.Text) <> 0 Then
                ' Removes only one leading zero: "07" becomes "7", "007" becomes "07", and a lone
                ' "0" stays "0".
                If value IsNot Nothing AndAlso value.StartsWith("0") Then
                    If value.Length = 1 Then
                        value = CStr(0)
                    Else
                        value = value.Substring(1)
                    End If

                End If
                m_medicareExt = value
                m_isDirty = True
            End If
        End Set
    End Property
    Public Overridable Property medicare_ValidTo() As Date
        Get
            Return Me.m_medicare_validto
        End Get
        Set(ByVal Value As Date)
            ' Unlike the other Medicare setters, this one never marks the patient dirty.
            m_medicare_validto = Value
        End Set
    End Property
    Public Overridable Property name() As Name
        Get
            Return Me.m_name
        End Get
        Set(ByVal Value As Name)
            ' Reference comparison: assigning a different Name object with identical contents
            ' still marks dirty, while changes made inside the existing Name are picked up through
            ' isDirty instead.
            If Not Value Is name Then
                m_name = Value
                m_isDirty = True
            End If
        End Set
    End Property
    Public Property DOB() As Date
        Get
            Return Me.m_DOB
        End Get
        Set(ByVal Value As Date)
            If Value <> DOB Then
                Me.m_DOB = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Overridable Property sex() As String
        Get
            Return Me.m_sex
        End Get
        Set(ByVal Value As String)
            ' Case-insensitive, so "m" replacing "M" is ignored.
            If StrComp(Me.m_sex, Value, CompareMethod.Text) <> 0 Then
                Me.m_sex = Value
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
            Return mvarIsSelected
        End Get
        Set(ByVal Value As Boolean)
            'Returns/sets whether this item is selected in a ListBox control.
            If mvarIsSelected <> Value Then
                mvarIsSelected = Value
            End If
        End Set
    End Property

    Public Property Deceased() As Boolean
        Get
            Return m_deceased
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Deceased Then
                ' Marking a patient deceased also makes them inactive; clearing Deceased leaves
                ' isInactive as it is.
                If Value Then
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
            If Value <> DeceasedDate Then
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
            ' Comparison ignores case and the value is stored upper-cased, so "ab12" over a stored
            ' "AB12" changes nothing.
            If StrComp(Value, Me.fileNo, CompareMethod.Text) <> 0 Then
                m_fileNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property DNACount() As Integer
        Get
            Return m_DNACount
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_DNACount Then
                m_DNACount = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property APPCount() As Integer
        Get
            Return m_APPCount
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_APPCount Then
                m_APPCount = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property PatientBillType() As String
        Get
            Return Me.m_PatientBillType
        End Get
        Set(ByVal Value As String)
            ' No comparison here: bill type, agency code and both next-of-kin setters mark dirty
            ' even when the same value is assigned again.
            Me.m_PatientBillType = Value

            makeDirty()
        End Set
    End Property
    Public Property PatientAgrencyCode() As String
        Get
            Return Me.m_PatientAgencyCode
        End Get
        Set(ByVal Value As String)
            Me.m_PatientAgencyCode = Value
            makeDirty()
        End Set
    End Property

    Public Property NextOfKin() As String
        Get
            Return Me.m_nextOfKin
        End Get
        Set(ByVal Value As String)
            Me.m_nextOfKin = Value
            makeDirty()
        End Set
    End Property
    Public Property NextOfKinPhone() As String
        Get
            Return Me.m_nextOfKinPhone
        End Get
        Set(ByVal Value As String)
            Me.m_nextOfKinPhone = Value
            makeDirty()
        End Set
    End Property

    <IgnoreDataMember()> _
    Public Overridable ReadOnly Property isDirty() As Boolean
        Get
            ' Once the Name reports dirty, the patient flag is latched on and stays on until
            ' clearDirty, even if the Name is later cleaned.
            m_isDirty = m_isDirty Or Me.name.isDirty
            Return m_isDirty
        End Get
    End Property

    <IgnoreDataMember()> _
    Public Overridable ReadOnly Property Title() As String
        Get
            Return Me.name.title
        End Get
    End Property

    <IgnoreDataMember()> _
    Public Overridable ReadOnly Property LastName() As String
        Get
            Return Me.name.lastName
        End Get
    End Property

    <IgnoreDataMember()> _
    Public Overridable ReadOnly Property FirstName() As String
        Get
            Return Me.name.firstName
        End Get
    End Property

    <IgnoreDataMember()> _
    Public Overridable ReadOnly Property MiddleInitial() As String
        Get
            Return Me.name.middleInitial
        End Get
    End Property

    <IgnoreDataMember()> _
    Public Overridable ReadOnly Property IsValid() As Boolean
        Get

            ' Valid needs all four: sex starting with a letter, non-blank first and last names,
            ' and a DOB other than DateTime.MinValue.
            If Not Char.IsLetter(CChar(Me.sex)) Then
                Return False
            ElseIf Me.name.firstName Is Nothing Or Trim(Me.name.firstName) = "" Then
                Return False
            ElseIf Me.name.lastName Is Nothing Or Trim(Me.name.lastName) = "" Then
                Return False
            ElseIf Me.DOB = System.DateTime.MinValue Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property HasCurrentReminders() As Boolean
        Get
            Return m_HasCurrentReminders
        End Get

    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property PatientFullName() As String
        Get
            Return Me.concatName
        End Get
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property StrAge() As String
        Get
            Dim _y, _m, _t, _d As Integer
            _y = 0
            _t = 0
            ' Whole calendar months between DOB and now, then split into years and months.
            ' Example: DOB 20 May 2020 and today 10 August 2023 give 39 months; the day check
            ' below drops that to 38, giving "3 Yrs 2 Mths".
            _m = CInt(Math.Abs(DateDiff(DateInterval.Month, Me.DOB, Now)))
            _y = CInt((System.Math.Floor(_m / 12)))
            _t = System.Math.Floor(_m Mod 12)
            _d = Now.Day
            ' DateDiff counts month boundaries only, so a month is taken off when the birth day
            ' has not yet come this month; the _m <> 0 test keeps the count from going negative.
            If CDate(Me.DOB).Day > _d AndAlso _m <> 0 Then
                _m = _m - 1
                _y = CInt((System.Math.Floor(_m / 12)))
                _t = _m Mod 12
            End If
            ' Two years and over show years and months; anything younger is shown in months only,
            ' so 1 year 5 months gives "17 Mths".
            If _y > 1 Then
                Return CStr(_y) & " Yrs " & CStr(_t) & " Mths"
            Else
                Dim _ms As Integer = 0
                _ms = _y * 12 + _t
                Return CStr(_ms) & " Mths"
            End If

        End Get
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property Age() As Integer
        Get
            Dim _m As Integer
            Dim _y As Integer = 0
            _m = 0
            ' Same month count as StrAge with the same day adjustment, so the age goes up on
            ' the birth day itself. An unset DOB (DateTime.MinValue)
            ' gives a very large age.
            _m = CInt(Math.Abs(DateDiff(DateInterval.Month, Me.DOB, Now)))
            If Me.DOB.Day > Now.Day AndAlso _m <> 0 Then
                _m = _m - 1
            End If
            ' Integer years from the adjusted month count, e.g. 38 months gives 3.
            _y = CInt((System.Math.Floor(_m / 12)))
            Return _y
        End Get
    End Property

    <IgnoreDataMember()> _
    Public ReadOnly Property GetDisplayLabel() As String
        Get
            ' Builds "first last  sex agey" with two spaces before the sex, e.g. a 42-year-old
            ' with sex F ends in "  F 42y".
            Return Me.FirstName & " " & Me.LastName & _
                    "  " & Me.sex & " " & Me.Age & "y"

        End Get
    End Property
#End Region 'Properties

#Region "Methods"
    ''' <summary>
    ''' The only way HasCurrentReminders is set; it does not mark the patient dirty.
    ''' </summary>
    Protected Friend Sub setHasCurrentReminders(ByVal b As Boolean)
        m_HasCurrentReminders = b


    End Sub

    Protected Friend Sub makeDirty()
        m_isDirty = True
    End Sub

    ''' <summary>
    ''' Only raises ReLoaded for listeners; nothing is reloaded here.
    ''' </summary>
    Public Sub InvokeReloaded()
        RaiseEvent ReLoaded(Me, EventArgs.Empty)
    End Sub

    Public Overridable Sub clearDirty()

        ' Clears only the patient's own flag; if the Name still reports dirty, the next isDirty
        ' read sets the flag again.
        m_isDirty = False

    End Sub

    Public Function concatNameWithNick() As String
        ' Same name parts as concatName plus the preferred name from the Name object, passed with
        ' the flag set to True.
        Return GetPatientNameWithNick(Me.Title, Me.FirstName, Me.name.prefName, Me.MiddleInitial, Me.LastName, True)
    End Function

    Public Function concatName() As String
        Return GetPatientName(Me, True)
    End Function

    Public Function concatNameLessTitle() As String
        ' Differs from concatName only in passing False instead of True to GetPatientName.
        Return GetPatientName(Me, False)
    End Function

    ''' <summary>
    ''' Marks the patient as head without touching the dirty flag, like the IsHead setter.
    ''' </summary>
    Friend Sub setAsHead()
        Me.m_isHead = True
    End Sub
#End Region 'Methods

    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Both tests are always evaluated; any type that is neither the patient's own type nor a
        ' subclass of it gets Nothing.
        If typ.Equals(Me.GetType()) Or typ.IsSubclassOf(Me.GetType()) Then
            Return New PatientFactory
        Else
            Return Nothing
        End If
    End Function
End Class

Public Class PatientTest
    Dim mTest As String


    Public Property Test() As String
        Get
            Return mTest
        End Get
        Set(ByVal Value As String)
            mTest = Value
        End Set
    End Property

End Class
