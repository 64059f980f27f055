' Holds one address-book contact (a person or a practice) and tracks whether it is new or changed,
' with an undoable edit session for data-bound lists. Each setter stores into an mvar field, sets
' the dirty flags and, for most fields, raises a field-specific event and then PropertyChanged.
' BeginEdit copies every mvar field into a matching m field, and CancelEdit copies them back or
' asks the owner to remove a never-committed row. EndEdit closes the session and sends one
' combined PropertyChanged. The SM methods convert to and from SMPractice and SMPractioner,
' choosing the target type from SourceType.
Imports System.ComponentModel
Imports GPC.SMShared
Imports HWSCommon.Enums
''' <summary>
''' Data-binding frameworks call the IEditableObject members; while an edit is open, PropertyChanged
''' is held back and the specific XxxChanged events still fire.
''' </summary>
Public Class AddBook
    Implements IEditableObject
    ''' <summary>
    ''' A blank record: ID and StaffID are -1, isNew is True, and the edit session is treated as
    ''' new, so cancelling its first edit raises RemoveMe instead of restoring values.
    ''' </summary>
    Public Sub New()
        Me.mvarID = -1
        Me.mvarStaffID = -1
        Me.mvarIsDirty = False
        Me.mvarIsNew = False
        Me.mvarSelected = False
        Me.mID = -1
        Me.mStaffID = -1
        Me.mIsDirty = False
        Me.mIsNew = False
        Me.mIsEditableDirty = False
        Me.mIsEditing = False
        Me.mIsEditableNew = True
        ' Records start as Local until CopyFieldsFromSM sets Practitioner or Practice.
        Me.mAddressBookType = AllDataObjects.AddressBookType.Local
        ' This line overrides the False set above, so a record built this way reports isNew True.
        Me.mvarIsNew = True
        Me.mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' Use this overload for a record that already exists under a known key. Only ID and isNew
    ''' differ from the parameterless constructor; isNew stays False.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        Me.mvarID = -1
        Me.mvarStaffID = -1
        Me.mvarIsDirty = False
        Me.mvarIsNew = False
        Me.mvarSelected = False
        Me.mID = -1
        Me.mStaffID = -1
        Me.mIsDirty = False
        Me.mIsNew = False
        Me.mIsEditableDirty = False
        Me.mIsEditing = False
        ' This is still True here as well, so a CancelEdit in the first edit session of a loaded
        ' record raises RemoveMe too, until an EndEdit has run once.
        Me.mIsEditableNew = True
        Me.mAddressBookType = AllDataObjects.AddressBookType.Local
        Me.mvarIsNew = False
        Me.mvarID = id
        Me.mvarIsDirty = False
    End Sub
#Region " Property Variables "
    ''' <summary>
    ''' Live values that the properties return. Each has a twin in the "Editable Object Variables"
    ''' region that holds the snapshot taken by BeginEdit.
    ''' </summary>
    Private mvarID As Integer
    Private mvarStaffID As Integer
    Private mvarStaffCode As String
    Private mvarTitle As String
    Private mvarFirstName As String
    Private mvarLastName As String
    Private mvarMiddleName As String
    Private mvarCompany As String
    Private mvarPreferredName As String
    Private mvarCategory As String
    Private mvarAddress1 As String
    Private mvarAddress2 As String
    Private mvarSuburb As String
    Private mvarPostCode As String
    Private mvarState As String
    Private mvarCountry As String
    Private mvarHomePhone As String
    Private mvarWorkPhone As String
    Private mvarMobile As String
    Private mvarPager As String
    Private mvarEmail As String
    Private mvarFax As String
    Private mvarisDeleted As Boolean
    Private mvarisPrivate As Boolean
    Private mvarProvNo As String
    ''' <summary>
    ''' Set by almost every setter and by makeDirty, and cleared only by clearDirty or a cancelled
    ''' edit. Selected is the one setter that leaves it alone.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' True for records from the parameterless constructor. clearNew resets it, and
    ''' CopyFieldsFromSM calls clearNew when the SM object carries a positive numeric LocalID.
    ''' </summary>
    Private mvarIsNew As Boolean
    Private mvarAfterHourPhone As String
    Private mvarSecondAddress1 As String
    Private mvarSecondAddress2 As String
    Private mvarSecondSuburb As String
    Private mvarSecondPostCode As String
    Private mvarSecondState As String
    Private mvarSecondCountry As String
    Private mvarNotes As String
    Private mvarCompanyABN As String
    Private mvarWebsite As String
    Private mvarHPII As String
    Private mvarHPIO As String
    Private mvarMessageType As AddBookMessageType
    Private mvarMessageId As String
    Private mvarMessageFormat As AddBookMessageFormat
    ''' <summary>
    ''' A selection mark used by lists. Changing it does not mark the record dirty, so it never
    ''' counts as a data change to save.
    ''' </summary>
    Private mvarSelected As Boolean
    Private mvarSpeciality As String
    Private mvarConnectivityType As String
    Private mvarSource As String
    Private mvarSourceID As String
    Private mvarIdentifierListHL7 As String
    Private mvarEndpointIdentifierHL7 As String
    Private mvarPracticeName As String
    ''' <summary>
    ''' Picks which SM type ToSMObject builds. It is not part of the edit snapshot, so CancelEdit
    ''' leaves whatever value was last set.
    ''' </summary>
    Private mvarSourceType As SMSourceType
#End Region

#Region " Editable Object Variables "
    ''' <summary>
    ''' Snapshot written by SaveState and read back by RestoreState. Between those calls the m
    ''' fields hold the values from before the edit.
    ''' </summary>
    Private mID As Integer
    Private mStaffID As Integer
    Private mStaffCode As String
    Private mTitle As String
    Private mFirstName As String
    Private mLastName As String
    Private mMiddleName As String
    Private mCompany As String
    Private mPreferredName As String
    Private mCategory As String
    Private mAddress1 As String
    Private mAddress2 As String
    Private mSuburb As String
    Private mPostCode As String
    Private mState As String
    Private mCountry As String
    Private mHomePhone As String
    Private mWorkPhone As String
    Private mMobile As String
    Private mPager As String
    Private mEmail As String
    Private mFax As String
    Private misDeleted As Boolean
    Private misPrivate As Boolean
    Private mProvNo As String
    ''' <summary>
    ''' Saved copies of the dirty and new flags, so a cancelled edit also puts isDirty and isNew
    ''' back.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Records whether anything changed since BeginEdit. EndEdit reads it to decide whether to send
    ''' the combined "All" notification. Unlike mvarIsDirty, it is reset at every BeginEdit and
    ''' EndEdit.
    ''' </summary>
    Private mIsEditableDirty As Boolean
    Private mAfterHourPhone As String
    Private mSecondAddress1 As String
    Private mSecondAddress2 As String
    Private mSecondSuburb As String
    Private mSecondPostCode As String
    Private mSecondState As String
    Private mSecondCountry As String
    Private mNotes As String
    Private mCompanyABN As String
    Private mWebsite As String
    Private mHPII As String
    Private mHPIO As String
    Private mMessageType As AddBookMessageType
    Private mMessageId As String
    Private mMessageFormat As AddBookMessageFormat
    Private mSelected As Boolean
    Private mSpeciality As String
    Private mConnectivityType As String
    Private mSource As String
    Private mSourceID As String
    Private mIdentifierListHL7 As String
    Private mEndpointIdentifierHL7 As String
    Private mPracticeName As String
    Private mSourceType As SMSourceType
#End Region

#Region " Properties "
    ''' <summary>
    ''' Integer and Boolean setters compare by value. Setting the same value again raises no event
    ''' and leaves the dirty flags alone.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return Me.mvarID
        End Get
        Set(ByVal value As Integer)
            If Me.mvarID <> value Then
                Me.mvarID = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property StaffID() As Integer
        Get
            Return Me.mvarStaffID
        End Get
        Set(ByVal value As Integer)
            If Me.mvarStaffID <> value Then
                Me.mvarStaffID = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnStaffIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' StrComp in Text mode ignores letter case and treats Nothing as an empty string. So "abc" to
    ''' "ABC", or Nothing to "", counts as no change: the field keeps its old text and no event
    ''' fires. Most String properties below use this same pattern.
    ''' </summary>
    Public Property StaffCode() As String
        Get
            Return Me.mvarStaffCode
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarStaffCode, value, CompareMethod.Text) <> 0 Then
                Me.mvarStaffCode = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnStaffCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProvNo() As String
        Get
            Return Me.mvarProvNo
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarProvNo, value, CompareMethod.Text) <> 0 Then
                Me.mvarProvNo = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnProvNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.mvarTitle
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarTitle, value, CompareMethod.Text) <> 0 Then
                Me.mvarTitle = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return Me.mvarFirstName
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarFirstName, value, CompareMethod.Text) <> 0 Then
                Me.mvarFirstName = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnFirstNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return Me.mvarLastName
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarLastName, value, CompareMethod.Text) <> 0 Then
                Me.mvarLastName = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnLastNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MiddleName() As String
        Get
            Return Me.mvarMiddleName
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarMiddleName, value, CompareMethod.Text) <> 0 Then
                Me.mvarMiddleName = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnMiddleNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The format comes from the shared GetPatientName helper; the final True argument asks for the
    ''' title to be included.
    ''' </summary>
    Public ReadOnly Property ContactName() As String
        Get
            Return GetPatientName(Title, FirstName, MiddleName, LastName, True)
        End Get
    End Property

    ''' <summary>
    ''' Same helper as ContactName with False, so the title is left out.
    ''' </summary>
    Public ReadOnly Property ContactNameWOTitle() As String
        Get
            Return GetPatientName(Title, FirstName, MiddleName, LastName, False)
        End Get
    End Property

    ''' <summary>
    ''' Builds "Title Last, First, Middle" and removes only trailing commas and spaces. For example,
    ''' "Dr", "Smith", "Ann", "" gives "Smith, Ann, ", which trims to "Smith, Ann" and then becomes
    ''' "Dr Smith, Ann". With every part empty the result is "", which the Display* properties use
    ''' to fall back to a practice or company name. A blank last name keeps its leading ", ".
    ''' </summary>
    Public ReadOnly Property ContactNameWithTitle() As String
        Get
            Return Trim(Me.Title & " " & Trim(Trim(Me.LastName & ", " & Me.FirstName & ", " & Me.MiddleName).TrimEnd(","c)).TrimEnd(","c))
        End Get
    End Property

    Public Property Company() As String
        Get
            Return Me.mvarCompany
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarCompany, value, CompareMethod.Text) <> 0 Then
                Me.mvarCompany = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnCompanyChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prefers the practice name and uses Company only when PracticeName is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DisplayCompany() As String
        Get
            If (Not String.IsNullOrEmpty(Me.PracticeName)) Then
                Return Me.PracticeName
            Else
                Return Me.Company
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows the person's name in "Title Last, First" form when any name part or the title is
    ''' present. Otherwise it shows the organisation, preferring PracticeName over Company.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            If ContactNameWithTitle = "" Then
                If (Not String.IsNullOrEmpty(Me.PracticeName)) Then
                    Return Me.PracticeName
                Else
                    Return Me.Company
                End If
            Else
                Return ContactNameWithTitle
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same fallback as DisplayName, but the person's name comes from ContactName (the
    ''' GetPatientName format) instead of the "Last, First" form.
    ''' </summary>
    Public ReadOnly Property DisplayNameNormal() As String
        Get
            If ContactName = "" Then
                If (Not String.IsNullOrEmpty(Me.PracticeName)) Then
                    Return Me.PracticeName
                Else
                    Return Me.Company
                End If
            Else
                Return ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same fallback again, using the name without a title. A record with only a title therefore
    ''' falls back to the organisation here, while DisplayName would show the title.
    ''' </summary>
    Public ReadOnly Property DisplayNameWOTitle() As String
        Get
            If ContactNameWOTitle = "" Then
                If (Not String.IsNullOrEmpty(Me.PracticeName)) Then
                    Return Me.PracticeName
                Else
                    Return Me.Company
                End If
            Else
                Return ContactNameWOTitle
            End If
        End Get
    End Property

    ''' <summary>
    ''' One-line label that pairs a name with the first address line, suburb, state and postcode.
    ''' </summary>
    Public ReadOnly Property ShortDisplayName() As String
        Get
            ' No name or title at all, so the company is used. PracticeName is not consulted here,
            ' unlike DisplayName.
            If ContactNameWithTitle = "" Then
                Return Me.Company & ", " & Me.Address1 & ", " & Me.Suburb & " " & Me.State & " " & Me.PostCode
            End If
            Dim result As String
            ' Uses only the first letter of the first name, so first "Ann", last "Smith" gives "A
            ' Smith". Substring(0, 1) throws when FirstName is Nothing or empty.
            Try
                result = Trim(Me.Title & " " & Me.FirstName.Substring(0, 1) & " " & Me.LastName & ", " & Me.Address1 & ", " & Me.Suburb & " " & Me.State & " " & Me.PostCode)
            Catch
                result = Me.ContactNameWithTitle & ", " & Me.Address1 & ", " & Me.Suburb & " " & Me.State & " " & Me.PostCode
            End Try
            Return result
        End Get

    End Property

    ''' <summary>
    ''' Speciality wins when set, otherwise Category. Data copied from SM practitioners fills
    ''' Speciality only, so they show it here.
    ''' </summary>
    Public ReadOnly Property DisplayCategory() As String
        Get
            If String.IsNullOrEmpty(Me.Speciality) Then
                Return Me.Category
            Else
                Return Me.Speciality
            End If
        End Get
    End Property

    Public Property PreferredName() As String
        Get
            Return Me.mvarPreferredName
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarPreferredName, value, CompareMethod.Text) <> 0 Then
                Me.mvarPreferredName = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnPreferredNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Category() As String
        Get
            Return Me.mvarCategory
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarCategory, value, CompareMethod.Text) <> 0 Then
                Me.mvarCategory = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnCategoryChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return Me.mvarAddress1
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarAddress1, value, CompareMethod.Text) <> 0 Then
                Me.mvarAddress1 = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnAddress1Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return Me.mvarAddress2
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarAddress2, value, CompareMethod.Text) <> 0 Then
                Me.mvarAddress2 = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnAddress2Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Suburb() As String
        Get
            Return Me.mvarSuburb
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarSuburb, value, CompareMethod.Text) <> 0 Then
                Me.mvarSuburb = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnSuburbChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PostCode() As String
        Get
            Return Me.mvarPostCode
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarPostCode, value, CompareMethod.Text) <> 0 Then
                Me.mvarPostCode = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnPostCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property State() As String
        Get
            Return Me.mvarState
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarState, value, CompareMethod.Text) <> 0 Then
                Me.mvarState = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnStateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Country() As String
        Get
            Return Me.mvarCountry
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarCountry, value, CompareMethod.Text) <> 0 Then
                Me.mvarCountry = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnCountryChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HomePhone() As String
        Get
            Return Me.mvarHomePhone
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarHomePhone, value, CompareMethod.Text) <> 0 Then
                Me.mvarHomePhone = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnHomePhoneChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property WorkPhone() As String
        Get
            Return Me.mvarWorkPhone
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarWorkPhone, value, CompareMethod.Text) <> 0 Then
                Me.mvarWorkPhone = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnWorkPhoneChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Mobile() As String
        Get
            Return Me.mvarMobile
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarMobile, value, CompareMethod.Text) <> 0 Then
                Me.mvarMobile = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnMobileChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Pager() As String
        Get
            Return Me.mvarPager
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarPager, value, CompareMethod.Text) <> 0 Then
                Me.mvarPager = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnPagerChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Email() As String
        Get
            Return Me.mvarEmail
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarEmail, value, CompareMethod.Text) <> 0 Then
                Me.mvarEmail = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnEmailChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return Me.mvarFax
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarFax, value, CompareMethod.Text) <> 0 Then
                Me.mvarFax = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnFaxChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A soft-delete flag. The SM conversions map it to and from Active with the value inverted.
    ''' </summary>
    Public Property isDeleted() As Boolean
        Get
            Return Me.mvarisDeleted
        End Get
        Set(ByVal value As Boolean)
            If Me.mvarisDeleted <> value Then
                Me.mvarisDeleted = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnisDeletedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property isPrivate() As Boolean
        Get
            Return Me.mvarisPrivate
        End Get
        Set(ByVal value As Boolean)
            If Me.mvarisPrivate <> value Then
                Me.mvarisPrivate = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnisPrivateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AfterHourPhone() As String
        Get
            Return Me.mvarAfterHourPhone
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarAfterHourPhone, value, CompareMethod.Text) <> 0 Then
                Me.mvarAfterHourPhone = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnAfterHourPhoneChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SecondAddress1() As String
        Get
            Return Me.mvarSecondAddress1
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarSecondAddress1, value, CompareMethod.Text) <> 0 Then
                Me.mvarSecondAddress1 = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnSecondAddress1Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SecondAddress2() As String
        Get
            Return Me.mvarSecondAddress2
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarSecondAddress2, value, CompareMethod.Text) <> 0 Then
                Me.mvarSecondAddress2 = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnSecondAddress2Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SecondSuburb() As String
        Get
            Return Me.mvarSecondSuburb
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarSecondSuburb, value, CompareMethod.Text) <> 0 Then
                Me.mvarSecondSuburb = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnSecondSuburbChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SecondPostCode() As String
        Get
            Return Me.mvarSecondPostCode
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarSecondPostCode, value, CompareMethod.Text) <> 0 Then
                Me.mvarSecondPostCode = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnSecondPostCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SecondState() As String
        Get
            Return Me.mvarSecondState
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarSecondState, value, CompareMethod.Text) <> 0 Then
                Me.mvarSecondState = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnSecondStateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SecondCountry() As String
        Get
            Return Me.mvarSecondCountry
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarSecondCountry, value, CompareMethod.Text) <> 0 Then
                Me.mvarSecondCountry = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnSecondCountryChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return Me.mvarNotes
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarNotes, value, CompareMethod.Text) <> 0 Then
                Me.mvarNotes = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CompanyABN() As String
        Get
            Return Me.mvarCompanyABN
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarCompanyABN, value, CompareMethod.Text) <> 0 Then
                Me.mvarCompanyABN = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnCompanyABNChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Website() As String
        Get
            Return Me.mvarWebsite
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarWebsite, value, CompareMethod.Text) <> 0 Then
                Me.mvarWebsite = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
                Me.OnWebsiteChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' HPII, HPIO, MessageId, MessageType and MessageFormat mark the record dirty but raise no
    ''' change event of their own and no PropertyChanged. Bound controls are updated only by the
    ''' "All" notification at EndEdit.
    ''' </summary>
    Public Property HPII() As String
        Get
            Return Me.mvarHPII
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarHPII, value, CompareMethod.Text) <> 0 Then
                Me.mvarHPII = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property HPIO() As String
        Get
            Return Me.mvarHPIO
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarHPIO, value, CompareMethod.Text) <> 0 Then
                Me.mvarHPIO = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public Property MessageId() As String
        Get
            Return Me.mvarMessageId
        End Get
        Set(ByVal value As String)
            If StrComp(Me.mvarMessageId, value, CompareMethod.Text) <> 0 Then
                Me.mvarMessageId = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Enum setters compare by value, so setting the current value again changes nothing.
    ''' </summary>
    Public Property MessageType() As AddBookMessageType
        Get
            Return Me.mvarMessageType
        End Get
        Set(ByVal value As AddBookMessageType)
            If Me.mvarMessageType <> value Then
                Me.mvarMessageType = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property MessageFormat() As AddBookMessageFormat
        Get
            Return Me.mvarMessageFormat
        End Get
        Set(ByVal value As AddBookMessageFormat)
            If Me.mvarMessageFormat <> value Then
                Me.mvarMessageFormat = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises only PropertyChanged("Selected"), and that is suppressed while an edit is open. It
    ''' sets the edit-dirty flag but not isDirty, so selecting a row inside an edit still triggers
    ''' "All" at EndEdit.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return Me.mvarSelected
        End Get
        Set(ByVal value As Boolean)
            If Me.mvarSelected <> value Then
                Me.mvarSelected = value
                Me.mIsEditableDirty = True
                Me.OnPropertyChangedMethod("Selected")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter and the other String setters down to PracticeName use the &lt;&gt; operator
    ''' instead of StrComp. Its case rule follows the project's Option Compare setting, and it also
    ''' treats Nothing and "" as equal. None of them raises a change event.
    ''' </summary>
    Public Property Speciality() As String
        Get
            Return Me.mvarSpeciality
        End Get
        Set(ByVal value As String)
            If (Me.mvarSpeciality <> value) Then
                Me.mvarSpeciality = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property ConnectivityType() As String
        Get
            Return Me.mvarConnectivityType
        End Get
        Set(ByVal value As String)
            If (Me.mvarConnectivityType <> value) Then
                Me.mvarConnectivityType = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this decides whether ToSMObject produces a practice, a practitioner or Nothing.
    ''' </summary>
    Public Property SourceType() As SMSourceType
        Get
            Return Me.mvarSourceType
        End Get
        Set(ByVal value As SMSourceType)
            If Me.mvarSourceType <> value Then
                Me.mvarSourceType = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property Source() As String
        Get
            Return Me.mvarSource
        End Get
        Set(ByVal value As String)
            If (Me.mvarSource <> value) Then
                Me.mvarSource = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property SourceID() As String
        Get
            Return Me.mvarSourceID
        End Get
        Set(ByVal value As String)
            If (Me.mvarSourceID <> value) Then
                Me.mvarSourceID = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property IdentifierListHL7() As String
        Get
            Return Me.mvarIdentifierListHL7
        End Get
        Set(ByVal value As String)
            If (Me.mvarIdentifierListHL7 <> value) Then
                Me.mvarIdentifierListHL7 = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property EndpointIdentifierHL7() As String
        Get
            Return Me.mvarEndpointIdentifierHL7
        End Get
        Set(ByVal value As String)
            If (Me.mvarEndpointIdentifierHL7 <> value) Then
                Me.mvarEndpointIdentifierHL7 = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Public Property PracticeName() As String
        Get
            Return Me.mvarPracticeName
        End Get
        Set(ByVal value As String)
            If (Me.mvarPracticeName <> value) Then
                Me.mvarPracticeName = value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Suburb and State joined with a space by the shared StringAdd helper.
    ''' </summary>
    Public ReadOnly Property Location() As String
        Get
            Return StringAdd(Me.Suburb, Me.State, " ")
        End Get
    End Property

    ''' <summary>
    ''' Nests StringAdd calls so the parts join in the order Address1, Address2 (", "), Suburb (",
    ''' "), State (" "), PostCode (" "). How an empty part is handled depends on StringAdd.
    ''' </summary>
    Public ReadOnly Property FullAddress() As String
        Get
            Return StringAdd(StringAdd(StringAdd(StringAdd(Me.Address1, Me.Address2, ", "), Me.Suburb, ", "), Me.State, " "), Me.PostCode, " ")
        End Get
    End Property

    ''' <summary>
    ''' Same join as FullAddress, applied to the second address fields.
    ''' </summary>
    Public ReadOnly Property FullSecondAddress() As String
        Get
            Return StringAdd(StringAdd(StringAdd(StringAdd(Me.SecondAddress1, Me.SecondAddress2, ", "), Me.SecondSuburb, ", "), Me.SecondState, " "), Me.SecondPostCode, " ")
        End Get
    End Property
#End Region

#Region " Events and virtual Property Method "
    ''' <summary>
    ''' Declared here, not through INotifyPropertyChanged, so only code that handles this class's
    ''' own event receives it.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler
    ''' <summary>
    ''' Asks the owner (for example a bound list) to drop this object. CancelEdit raises it for an
    ''' object whose first edit was never committed.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event StaffIDChanged As EventHandler
    Public Event StaffCodeChanged As EventHandler
    Public Event ProvNoChanged As EventHandler
    Public Event TitleChanged As EventHandler
    Public Event FirstNameChanged As EventHandler
    Public Event LastNameChanged As EventHandler
    Public Event MiddleNameChanged As EventHandler
    Public Event CompanyChanged As EventHandler
    Public Event PreferredNameChanged As EventHandler
    Public Event CategoryChanged As EventHandler
    Public Event Address1Changed As EventHandler
    Public Event Address2Changed As EventHandler
    Public Event SuburbChanged As EventHandler
    Public Event PostCodeChanged As EventHandler
    Public Event StateChanged As EventHandler
    Public Event CountryChanged As EventHandler
    Public Event HomePhoneChanged As EventHandler
    Public Event WorkPhoneChanged As EventHandler
    Public Event MobileChanged As EventHandler
    Public Event PagerChanged As EventHandler
    Public Event EmailChanged As EventHandler
    Public Event FaxChanged As EventHandler
    Public Event isDeletedChanged As EventHandler
    Public Event isPrivateChanged As EventHandler
    Public Event AfterHourPhoneChanged As EventHandler
    Public Event SecondAddress1Changed As EventHandler
    Public Event SecondAddress2Changed As EventHandler
    Public Event SecondSuburbChanged As EventHandler
    Public Event SecondPostCodeChanged As EventHandler
    Public Event SecondStateChanged As EventHandler
    Public Event SecondCountryChanged As EventHandler
    Public Event NotesChanged As EventHandler
    Public Event CompanyABNChanged As EventHandler
    Public Event WebsiteChanged As EventHandler

    ''' <summary>
    ''' The single gate for PropertyChanged. While an edit is open nothing is sent, and EndEdit
    ''' makes up for it with one "All" notification.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        If Not Me.mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps a property name in PropertyChangedEventArgs so the OnXxxChanged helpers and the
    ''' Selected setter share the same gate.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        Me.OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each OnXxxChanged helper below raises its specific event first, then PropertyChanged with
    ''' the property's name. The specific event fires even during an edit, while the PropertyChanged
    ''' call may be suppressed.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        Me.OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnStaffIDChanged(ByVal e As EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        Me.OnPropertyChangedMethod("StaffID")
    End Sub

    Protected Sub OnStaffCodeChanged(ByVal e As EventArgs)
        RaiseEvent StaffCodeChanged(Me, e)
        Me.OnPropertyChangedMethod("StaffCode")
    End Sub

    Protected Sub OnProvNoChanged(ByVal e As EventArgs)
        RaiseEvent ProvNoChanged(Me, e)
        Me.OnPropertyChangedMethod("ProvNo")
    End Sub

    Protected Sub OnTitleChanged(ByVal e As EventArgs)
        RaiseEvent TitleChanged(Me, e)
        Me.OnPropertyChangedMethod("Title")
    End Sub

    Protected Sub OnFirstNameChanged(ByVal e As EventArgs)
        RaiseEvent FirstNameChanged(Me, e)
        Me.OnPropertyChangedMethod("FirstName")
    End Sub

    Protected Sub OnLastNameChanged(ByVal e As EventArgs)
        RaiseEvent LastNameChanged(Me, e)
        Me.OnPropertyChangedMethod("LastName")
    End Sub

    Protected Sub OnMiddleNameChanged(ByVal e As EventArgs)
        RaiseEvent MiddleNameChanged(Me, e)
        Me.OnPropertyChangedMethod("MiddleName")
    End Sub

    Protected Sub OnCompanyChanged(ByVal e As EventArgs)
        RaiseEvent CompanyChanged(Me, e)
        Me.OnPropertyChangedMethod("Company")
    End Sub

    Protected Sub OnPreferredNameChanged(ByVal e As EventArgs)
        RaiseEvent PreferredNameChanged(Me, e)
        Me.OnPropertyChangedMethod("PreferredName")
    End Sub

    Protected Sub OnCategoryChanged(ByVal e As EventArgs)
        RaiseEvent CategoryChanged(Me, e)
        Me.OnPropertyChangedMethod("Category")
    End Sub

    Protected Sub OnAddress1Changed(ByVal e As EventArgs)
        RaiseEvent Address1Changed(Me, e)
        Me.OnPropertyChangedMethod("Address1")
    End Sub

    Protected Sub OnAddress2Changed(ByVal e As EventArgs)
        RaiseEvent Address2Changed(Me, e)
        Me.OnPropertyChangedMethod("Address2")
    End Sub

    Protected Sub OnSuburbChanged(ByVal e As EventArgs)
        RaiseEvent SuburbChanged(Me, e)
        Me.OnPropertyChangedMethod("Suburb")
    End Sub

    Protected Sub OnPostCodeChanged(ByVal e As EventArgs)
        RaiseEvent PostCodeChanged(Me, e)
        Me.OnPropertyChangedMethod("PostCode")
    End Sub

    Protected Sub OnStateChanged(ByVal e As EventArgs)
        RaiseEvent StateChanged(Me, e)
        Me.OnPropertyChangedMethod("State")
    End Sub

    Protected Sub OnCountryChanged(ByVal e As EventArgs)
        RaiseEvent CountryChanged(Me, e)
        Me.OnPropertyChangedMethod("Country")
    End Sub

    Protected Sub OnHomePhoneChanged(ByVal e As EventArgs)
        RaiseEvent HomePhoneChanged(Me, e)
        Me.OnPropertyChangedMethod("HomePhone")
    End Sub

    Protected Sub OnWorkPhoneChanged(ByVal e As EventArgs)
        RaiseEvent WorkPhoneChanged(Me, e)
        Me.OnPropertyChangedMethod("WorkPhone")
    End Sub

    Protected Sub OnMobileChanged(ByVal e As EventArgs)
        RaiseEvent MobileChanged(Me, e)
        Me.OnPropertyChangedMethod("Mobile")
    End Sub

    Protected Sub OnPagerChanged(ByVal e As EventArgs)
        RaiseEvent PagerChanged(Me, e)
        Me.OnPropertyChangedMethod("Pager")
    End Sub

    Protected Sub OnEmailChanged(ByVal e As EventArgs)
        RaiseEvent EmailChanged(Me, e)
        Me.OnPropertyChangedMethod("Email")
    End Sub

    Protected Sub OnFaxChanged(ByVal e As EventArgs)
        RaiseEvent FaxChanged(Me, e)
        Me.OnPropertyChangedMethod("Fax")
    End Sub

    Protected Sub OnisDeletedChanged(ByVal e As EventArgs)
        RaiseEvent isDeletedChanged(Me, e)
        Me.OnPropertyChangedMethod("isDeleted")
    End Sub

    Protected Sub OnisPrivateChanged(ByVal e As EventArgs)
        RaiseEvent isPrivateChanged(Me, e)
        Me.OnPropertyChangedMethod("isPrivate")
    End Sub

    Protected Sub OnAfterHourPhoneChanged(ByVal e As EventArgs)
        RaiseEvent AfterHourPhoneChanged(Me, e)
        Me.OnPropertyChangedMethod("AfterHourPhone")
    End Sub

    Protected Sub OnSecondAddress1Changed(ByVal e As EventArgs)
        RaiseEvent SecondAddress1Changed(Me, e)
        Me.OnPropertyChangedMethod("SecondAddress1")
    End Sub

    Protected Sub OnSecondAddress2Changed(ByVal e As EventArgs)
        RaiseEvent SecondAddress2Changed(Me, e)
        Me.OnPropertyChangedMethod("SecondAddress2")
    End Sub

    Protected Sub OnSecondSuburbChanged(ByVal e As EventArgs)
        RaiseEvent SecondSuburbChanged(Me, e)
        Me.OnPropertyChangedMethod("SecondSuburb")
    End Sub

    Protected Sub OnSecondPostCodeChanged(ByVal e As EventArgs)
        RaiseEvent SecondPostCodeChanged(Me, e)
        Me.OnPropertyChangedMethod("SecondPostCode")
    End Sub

    Protected Sub OnSecondStateChanged(ByVal e As EventArgs)
        RaiseEvent SecondStateChanged(Me, e)
        Me.OnPropertyChangedMethod("SecondState")
    End Sub

    Protected Sub OnSecondCountryChanged(ByVal e As EventArgs)
        RaiseEvent SecondCountryChanged(Me, e)
        Me.OnPropertyChangedMethod("SecondCountry")
    End Sub

    Protected Sub OnNotesChanged(ByVal e As EventArgs)
        RaiseEvent NotesChanged(Me, e)
        Me.OnPropertyChangedMethod("Notes")
    End Sub

    Protected Sub OnCompanyABNChanged(ByVal e As EventArgs)
        RaiseEvent CompanyABNChanged(Me, e)
        Me.OnPropertyChangedMethod("CompanyABN")
    End Sub

    Protected Sub OnWebsiteChanged(ByVal e As EventArgs)
        RaiseEvent WebsiteChanged(Me, e)
        Me.OnPropertyChangedMethod("Website")
    End Sub

#End Region

#Region " Further Properties with no events "
    ''' <summary>
    ''' Sets the key without marking the record dirty or raising IDChanged. This suits assigning a
    ''' key after a save, unlike the ID setter.
    ''' </summary>
    Friend Sub setId(ByVal id As Integer)
        Me.mvarID = id
    End Sub
    ''' <summary>
    ''' makeDirty, makeNew, clearNew and clearDirty change the persistence flags directly and raise
    ''' no events. They are the only way besides a cancelled edit to clear isDirty.
    ''' </summary>
    Protected Friend Sub makeDirty()
        Me.mvarIsDirty = True
    End Sub
    Protected Friend Sub makeNew()
        Me.mvarIsNew = True
    End Sub
    Protected Friend Sub clearNew()
        Me.mvarIsNew = False
    End Sub
    Protected Friend Sub clearDirty()
        Me.mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' Read-only to outside code. Changes go through the constructors, makeNew/clearNew,
    ''' CopyFieldsFromSM or a cancelled edit.
    ''' </summary>
    Public ReadOnly Property isNew() As Boolean
        Get
            Return Me.mvarIsNew
        End Get
    End Property
    ''' <summary>
    ''' True once any tracked field changed through its setter, and it stays True until clearDirty,
    ''' even if the value is later set back.
    ''' </summary>
    Public ReadOnly Property isDirty() As Boolean
        Get
            Return Me.mvarIsDirty
        End Get
    End Property
#End Region

#Region " Implements IEditableObject "
    ''' <summary>
    ''' True between SaveState and EndEdit, CancelEdit or RestoreState. While it is True,
    ''' OnPropertyChanged sends nothing.
    ''' </summary>
    Private mIsEditing As Boolean
    ''' <summary>
    ''' True until the first EndEdit. While True, CancelEdit treats the object as a row that was
    ''' never committed and raises RemoveMe instead of restoring fields.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' Nested calls are ignored while an edit is open, so the first snapshot is kept and a later
    ''' CancelEdit returns to the state from before the outermost BeginEdit.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        If Not Me.mIsEditing Then
            ' Save a copy of this object's properties
            Me.SaveState()
            ' Reset after the snapshot, so EndEdit sends "All" only if a setter changed something
            ' inside this session.
            Me.mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no edit is open, so a stray CancelEdit cannot roll back to an old
    ''' snapshot.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If Me.mIsEditing Then
            ' For an uncommitted object, the field values are left as they are. The owner is
            ' expected to discard the object when it handles RemoveMe.
            If Me.mIsEditableNew Then
                Me.OnRemoveMe(New EventArgs)
                Me.mIsEditing = False
            Else
                ' RestoreState puts the snapshot back without raising any events and ends the
                ' session. The edit-dirty flag keeps its value until the next BeginEdit or
                ' EndEdit.
                Me.RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits by dropping the snapshot logically; the m fields are simply no longer read. It can
    ''' be called without BeginEdit. After the first call, CancelEdit restores fields instead of
    ''' raising RemoveMe.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        Me.mIsEditing = False
        Me.mIsEditableNew = False
        ' One combined notification with the name "All" instead of one per field. Handlers that
        ' look for a specific property name will not match it and should refresh everything.
        If Me.mIsEditableDirty Then Me.OnPropertyChanged(New PropertyChangedEventArgs("All"))
        Me.mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Sets mIsEditing first, so property changes made after BeginEdit are held back. The snapshot
    ''' covers the data fields plus the dirty and new flags. SourceType, AddressBookType and
    ''' SMObject are not captured.
    ''' </summary>
    Private Sub SaveState()
        Me.mIsEditing = True
        Me.mID = Me.mvarID
        Me.mStaffID = Me.mvarStaffID
        Me.mStaffCode = Me.mvarStaffCode
        Me.mTitle = Me.mvarTitle
        Me.mFirstName = Me.mvarFirstName
        Me.mLastName = Me.mvarLastName
        Me.mMiddleName = Me.mvarMiddleName
        Me.mCompany = Me.mvarCompany
        Me.mPreferredName = Me.mvarPreferredName
        Me.mCategory = Me.mvarCategory
        Me.mAddress1 = Me.mvarAddress1
        Me.mAddress2 = Me.mvarAddress2
        Me.mSuburb = Me.mvarSuburb
        Me.mPostCode = Me.mvarPostCode
        Me.mState = Me.mvarState
        Me.mCountry = Me.mvarCountry
        Me.mHomePhone = Me.mvarHomePhone
        Me.mWorkPhone = Me.mvarWorkPhone
        Me.mMobile = Me.mvarMobile
        Me.mPager = Me.mvarPager
        Me.mEmail = Me.mvarEmail
        Me.mFax = Me.mvarFax
        Me.misDeleted = Me.mvarisDeleted
        Me.misPrivate = Me.mvarisPrivate
        Me.mAfterHourPhone = Me.mvarAfterHourPhone
        Me.mNotes = Me.mvarNotes
        Me.mSecondAddress1 = Me.mvarSecondAddress1
        Me.mSecondAddress2 = Me.mvarSecondAddress2
        Me.mSecondSuburb = Me.mvarSecondSuburb
        Me.mSecondPostCode = Me.mvarSecondPostCode
        Me.mSecondState = Me.mvarSecondState
        Me.mSecondCountry = Me.mvarSecondCountry
        Me.mCompanyABN = Me.mvarCompanyABN
        Me.mWebsite = Me.mvarWebsite
        Me.mHPII = Me.mvarHPII
        Me.mHPIO = Me.mvarHPIO
        Me.mMessageType = Me.mvarMessageType
        Me.mMessageId = Me.mvarMessageId
        Me.mMessageFormat = Me.mvarMessageFormat
        Me.mSelected = Me.mvarSelected
        Me.mSpeciality = Me.mvarSpeciality
        Me.mConnectivityType = Me.mvarConnectivityType
        Me.mSource = Me.mvarSource
        Me.mSourceID = Me.mvarSourceID
        Me.mIdentifierListHL7 = Me.mvarIdentifierListHL7
        Me.mEndpointIdentifierHL7 = Me.mvarEndpointIdentifierHL7
        Me.mPracticeName = Me.mvarPracticeName
        ' Keeping the flags lets a cancelled edit undo the isDirty that the setters set during the
        ' session.
        Me.mIsDirty = Me.mvarIsDirty
        Me.mIsNew = Me.mvarIsNew
    End Sub

    ''' <summary>
    ''' Mirror of SaveState, field for field. A field added to the class needs a line in both
    ''' methods, or a cancelled edit will leave it changed.
    ''' </summary>
    Private Sub RestoreState()
        Me.mvarID = Me.mID
        Me.mvarStaffID = Me.mStaffID
        Me.mvarStaffCode = Me.mStaffCode
        Me.mvarTitle = Me.mTitle
        Me.mvarFirstName = Me.mFirstName
        Me.mvarLastName = Me.mLastName
        Me.mvarMiddleName = Me.mMiddleName
        Me.mvarCompany = Me.mCompany
        Me.mvarPreferredName = Me.mPreferredName
        Me.mvarCategory = Me.mCategory
        Me.mvarAddress1 = Me.mAddress1
        Me.mvarAddress2 = Me.mAddress2
        Me.mvarSuburb = Me.mSuburb
        Me.mvarPostCode = Me.mPostCode
        Me.mvarState = Me.mState
        Me.mvarCountry = Me.mCountry
        Me.mvarHomePhone = Me.mHomePhone
        Me.mvarWorkPhone = Me.mWorkPhone
        Me.mvarMobile = Me.mMobile
        Me.mvarPager = Me.mPager
        Me.mvarEmail = Me.mEmail
        Me.mvarFax = Me.mFax
        Me.mvarisDeleted = Me.misDeleted
        Me.mvarisPrivate = Me.misPrivate
        ' isDirty goes back to its value at BeginEdit, so a cancelled edit does not leave the
        ' record flagged for saving.
        Me.mvarIsDirty = Me.mIsDirty
        Me.mvarAfterHourPhone = Me.mAfterHourPhone
        Me.mvarNotes = Me.mNotes
        Me.mvarSecondAddress1 = Me.mSecondAddress1
        Me.mvarSecondAddress2 = Me.mSecondAddress2
        Me.mvarSecondSuburb = Me.mSecondSuburb
        Me.mvarSecondPostCode = Me.mSecondPostCode
        Me.mvarSecondState = Me.mSecondState
        Me.mvarSecondCountry = Me.mSecondCountry
        Me.mvarCompanyABN = Me.mCompanyABN
        Me.mvarWebsite = Me.mWebsite
        Me.mvarHPII = Me.mHPII
        Me.mvarHPIO = Me.mHPIO
        Me.mvarMessageType = Me.mMessageType
        Me.mvarMessageId = Me.mMessageId
        Me.mvarMessageFormat = Me.mMessageFormat
        Me.mvarSelected = Me.mSelected
        Me.mvarSpeciality = Me.mSpeciality
        Me.mvarConnectivityType = Me.mConnectivityType
        Me.mvarSource = Me.mSource
        Me.mvarSourceID = Me.mSourceID
        Me.mvarIdentifierListHL7 = Me.mIdentifierListHL7
        Me.mvarEndpointIdentifierHL7 = Me.mEndpointIdentifierHL7
        Me.mvarPracticeName = Me.mPracticeName
        Me.mvarIsNew = Me.mIsNew
        ' Ends the session without raising PropertyChanged; bound views must re-read the values
        ' themselves.
        Me.mIsEditing = False
    End Sub
#End Region

#Region "SM Object code"

    ''' <summary>
    ''' The SM object this record was last filled from, as set by CopyFieldsFromSM. It is kept only
    ''' as a reference and is not updated when the record's fields change.
    ''' </summary>
    Private mSMObject As SMObject
    Public Property SMObject() As SMObject
        Get
            Return mSMObject
        End Get
        Set(ByVal value As SMObject)
            mSMObject = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new SM object from the current field values each time it is called; the stored
    ''' SMObject property is not used.
    ''' </summary>
    Public Function ToSMObject() As SMObject

        If (Me.SourceType = SMSourceType.Practice) Then
            Return Me.ToSMPractice
        End If

        If (Me.SourceType = SMSourceType.Practitioner) Then
            Return Me.ToSMPractitioner
        End If

        ' Any other SourceType, including the default enum value of a fresh record, gives Nothing.
        ' Callers must check for that.
        Return Nothing

    End Function

    ''' <summary>
    ''' Maps the address, identifiers and status to an SMPractice. Only work phone, email, mobile
    ''' and fax become Telecoms, each added only when non-empty, in that order. Home phone, pager,
    ''' after-hours phone, the second address and notes are not exported.
    ''' </summary>
    Private Function ToSMPractice() As SMPractice
        Dim p As New SMPractice
        p.Active = Not Me.isDeleted
        p.AddressCity = Me.Suburb
        p.AddressCountry = Me.Country
        p.AddressLine1 = Me.Address1
        p.AddressLine2 = Me.Address2
        p.AddressPostCode = Me.PostCode
        p.AddressState = Me.State
        p.ConnectionType = Me.ConnectivityType
        p.EndpointIdentifierHL7 = Me.EndpointIdentifierHL7
        p.HPIO = Me.HPIO
        p.IdentifierListHL7 = Me.IdentifierListHL7
        ' The local key is sent as text. A record that was never saved sends "-1", which
        ' CopyFieldsFromSM ignores because it accepts only positive numbers.
        p.LocalID = CStr(Me.ID)
        p.Organization = Me.Company
        p.PracticeName = Me.PracticeName
        p.SpecialityText = Me.Speciality
        p.Source = Me.Source
        p.SourceID = Me.SourceID

        ' Only the practice export carries Category, as ServiceTypeText. The practitioner export
        ' has no equivalent.
        p.ServiceTypeText = Me.Category

        ' One variable is reused, but each branch creates a new Telecom before adding it, so every
        ' list entry is a separate object.
        Dim t As GPC.SMShared.Telecom
        If Not String.IsNullOrEmpty(Me.WorkPhone) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.WorkPhone
            t.Value = Me.WorkPhone
            p.Telecoms.Add(t)
        End If

        If Not String.IsNullOrEmpty(Me.Email) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.Email
            t.Value = Me.Email
            p.Telecoms.Add(t)
        End If

        If Not String.IsNullOrEmpty(Me.Mobile) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.Mobile
            t.Value = Me.Mobile
            p.Telecoms.Add(t)
        End If

        If Not String.IsNullOrEmpty(Me.Fax) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.Fax
            t.Value = Me.Fax
            p.Telecoms.Add(t)
        End If

        Return p
    End Function

    ''' <summary>
    ''' Same address, telecom and identifier mapping as ToSMPractice, plus the person's names,
    ''' provider number and HPII. HPIO and Category are not sent for practitioners.
    ''' </summary>
    Private Function ToSMPractitioner() As SMPractioner
        Dim p As New SMPractioner

        p.FirstName = Me.FirstName
        p.LastName = Me.LastName
        p.Title = Me.Title
        p.PrefferedName = Me.PreferredName
        p.Active = Not Me.isDeleted
        p.AddressCity = Me.Suburb
        p.AddressCountry = Me.Country
        p.AddressLine1 = Me.Address1
        p.AddressLine2 = Me.Address2
        p.AddressPostCode = Me.PostCode
        p.AddressState = Me.State
        p.ConnectionType = Me.ConnectivityType
        p.EndpointIdentifierHL7 = Me.EndpointIdentifierHL7
        p.HPII = Me.HPII
        p.IdentifierListHL7 = Me.IdentifierListHL7
        p.LocalID = CStr(Me.ID)
        p.ProviderNumber = Me.ProvNo
        p.Organization = Me.Company
        p.PracticeName = Me.PracticeName
        p.SpecialityText = Me.Speciality
        p.Source = Me.Source
        p.SourceID = Me.SourceID

        Dim t As GPC.SMShared.Telecom

        If Not String.IsNullOrEmpty(Me.WorkPhone) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.WorkPhone
            t.Value = Me.WorkPhone
            p.Telecoms.Add(t)
        End If

        If Not String.IsNullOrEmpty(Me.Email) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.Email
            t.Value = Me.Email
            p.Telecoms.Add(t)
        End If

        If Not String.IsNullOrEmpty(Me.Mobile) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.Mobile
            t.Value = Me.Mobile
            p.Telecoms.Add(t)
        End If

        If Not String.IsNullOrEmpty(Me.Fax) Then
            t = New GPC.SMShared.Telecom
            t.TelecomType = TelecomType.Fax
            t.Value = Me.Fax
            p.Telecoms.Add(t)
        End If

        Return p
    End Function

    ''' <summary>
    ''' Overwrites the target record with a practitioner's data inside one edit session. Individual
    ''' PropertyChanged events are held back and a single "All" follows at EndEdit, while the
    ''' specific XxxChanged events still fire per field. Because the setters run, the record ends up
    ''' dirty whenever any value differs.
    ''' </summary>
    Public Shared Sub CopyFieldsFromSM(ByVal a As AddBook, ByVal p As SMPractioner)
        ' If the caller already has an edit open, this BeginEdit is ignored. The EndEdit at the
        ' end then closes the caller's session as well.
        a.BeginEdit()

        Dim str_id As String = p.LocalID
        Dim int_id As Integer
        ' The local key is taken only when it parses to a positive integer. For example, "42" sets
        ' ID 42 and marks the record as not new. "-1", "" or "abc" leave the ID and the new flag
        ' as they were.
        If Integer.TryParse(str_id, int_id) AndAlso int_id > 0 Then
            a.ID = int_id
            a.clearNew()
        End If

        ' Active is inverted into the soft-delete flag, matching the inversion in the export
        ' methods.
        a.isDeleted = Not p.Active
        a.Address1 = p.AddressLine1
        a.Address2 = p.AddressLine2
        a.Speciality = p.SpecialityText
        a.Company = p.Organization
        a.PracticeName = p.PracticeName
        a.ConnectivityType = p.ConnectionType
        a.State = p.AddressState
        a.Suburb = p.AddressCity
        a.Title = p.Title
        a.SourceType = SMSourceType.Practitioner
        a.Source = p.Source
        a.SourceID = p.SourceID
        a.ProvNo = p.ProviderNumber
        a.PreferredName = p.PrefferedName
        a.PostCode = p.AddressPostCode

        a.FirstName = p.FirstName
        a.LastName = p.LastName
        a.Title = p.Title
        a.PreferredName = p.PrefferedName
        ' The shared SelectTelecom helper chooses one value per type from the practitioner's list.
        ' Types the SM object lacks are set to whatever it returns.
        a.WorkPhone = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.WorkPhone)
        a.Email = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.Email)
        a.Mobile = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.Mobile)
        a.Fax = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.Fax)
        a.HPII = p.HPII
        a.EndpointIdentifierHL7 = p.EndpointIdentifierHL7
        a.IdentifierListHL7 = p.IdentifierListHL7

        ' AddressBookType, SourceType and SMObject are set here and not saved by BeginEdit, so
        ' they reflect this import even if the caller later cancels an edit.
        a.AddressBookType = AllDataObjects.AddressBookType.Practitioner
        a.SMObject = p
        ' Closes the session. It sends "All" if any field changed and sets the editable-new flag
        ' to False, so a later CancelEdit restores fields instead of raising RemoveMe.
        a.EndEdit()
    End Sub

    ''' <summary>
    ''' New record from the parameterless constructor, so isNew stays True unless the practitioner
    ''' carries a positive LocalID.
    ''' </summary>
    Public Shared Function FromSMPractioner(ByVal p As SMPractioner) As AddBook
        Dim a As New AddBook()
        AddBook.CopyFieldsFromSM(a, p)
        Return a
    End Function

    ''' <summary>
    ''' Practice counterpart of the practitioner import. It fills Category from ServiceTypeText and
    ''' HPIO instead of names, provider number and HPII, and runs the same BeginEdit/EndEdit bracket
    ''' and positive-ID rule.
    ''' </summary>
    Public Shared Sub CopyFieldsFromSM(ByVal a As AddBook, ByVal p As SMPractice)
        a.BeginEdit()

        Dim str_id As String = p.LocalID
        Dim int_id As Integer
        If Integer.TryParse(str_id, int_id) AndAlso int_id > 0 Then
            a.ID = int_id
            a.clearNew()
        End If

        a.isDeleted = Not p.Active
        a.Address1 = p.AddressLine1
        a.Address2 = p.AddressLine2
        a.Category = p.ServiceTypeText
        a.Speciality = p.SpecialityText
        a.Company = p.Organization
        ' The practice name is read from the SM object's Name member here, while ToSMPractice
        ' writes to its PracticeName member.
        a.PracticeName = p.Name
        a.ConnectivityType = p.ConnectionType
        a.PostCode = p.AddressPostCode
        a.State = p.AddressState
        a.Suburb = p.AddressCity
        a.SourceType = SMSourceType.Practice
        a.Source = p.Source
        a.SourceID = p.SourceID
        a.WorkPhone = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.WorkPhone)
        a.Email = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.Email)
        a.Mobile = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.Mobile)
        a.Fax = GPC.SMShared.Telecom.SelectTelecom(p.Telecoms, TelecomType.Fax)
        a.HPIO = p.HPIO
        a.EndpointIdentifierHL7 = p.EndpointIdentifierHL7
        a.IdentifierListHL7 = p.IdentifierListHL7

        a.AddressBookType = AllDataObjects.AddressBookType.Practice
        a.SMObject = p
        a.EndEdit()
    End Sub

    ''' <summary>
    ''' New record filled from a practice. It is new unless the practice carries a positive LocalID,
    ''' and dirty if any copied value was non-empty.
    ''' </summary>
    Public Shared Function FromSMPractice(ByVal p As SMPractice) As AddBook
        Dim a As New AddBook()
        AddBook.CopyFieldsFromSM(a, p)
        Return a
    End Function

    ''' <summary>
    ''' Classifies the record as Local, Practitioner or Practice. The setter stores the value with
    ''' no dirty flag, no event and no snapshot, so it is outside both change tracking and undo.
    ''' </summary>
    Private mAddressBookType As AllDataObjects.AddressBookType
    Public Property AddressBookType() As AllDataObjects.AddressBookType
        Get
            Return mAddressBookType
        End Get
        Set(ByVal value As AllDataObjects.AddressBookType)
            mAddressBookType = value
        End Set
    End Property

#End Region


End Class
