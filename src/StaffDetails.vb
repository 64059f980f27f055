''' <summary>
''' StaffDetails extends Staff with a staff member's profile: specialty, qualifications, residential
''' and postal addresses, contact details, join date, ABN, billing preference, identifiers, practice
''' and health funds. Each setter records a change by calling makeDirty, and most string setters
''' first compare case-insensitively, so a value that differs only in letter case leaves both the
''' stored text and the dirty flag alone. The constructors attach an empty health fund collection
''' and reset the change-tracking flags. getStaff builds a plain Staff from the inherited fields
''' only, leaving this class's own profile data behind.
''' </summary>
Public Class StaffDetails
    Inherits Staff
    Implements ICloneable
    Private mvarSpecialty As String
    Private mvarQualifications As String
    ''' <summary>
    ''' Holds the residential address, exposed through resAddress.
    ''' </summary>
    Private mvarAddress1 As Address
    ''' <summary>
    ''' Holds the postal address, exposed through postAddress.
    ''' </summary>
    Private mvarAddress2 As Address
    Private mvarCtcDetails As ContactDetails
    Private mvarJDate As Date
    Private mvarABN As String ' new addition for MN 1.4
    Private mvarBillPref As String
    Private mvarStaffAddSame As String      'Taken out of Address to the staff details as it relates to the staff
    Private m_HealthFunds As StaffHealthFundCollection
    Private mbankcode As String
    'practice added 2.7.04
    Private mvarPracticeID As Nullable(Of Int32)
    'end practice addition
    Private mvarErxEntityId As String
    Private mvarHPII As String
    Private _ProviderTypeCode As String
    Private _ProviderTypeSpeciality As String
    Private _ProviderTypeSpecialityType As String

    Public ReadOnly Property NameString() As String
        Get
            ' Delegates formatting to the inherited Name object, so Name must be set before this
            ' is read.
            Return Name.ShortFormalName
        End Get

    End Property
    Public Property Specialty() As String
        Get
            Specialty = mvarSpecialty
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so setting "CARDIOLOGY" over
            ' "Cardiology" returns 0 and keeps the old casing without marking the record dirty;
            ' Nothing and an empty string also compare equal here.
            If StrComp(Value, mvarSpecialty, CompareMethod.Text) <> 0 Then
                mvarSpecialty = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property ERxEntityID() As String
        Get
            ERxEntityID = mvarErxEntityId
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, mvarErxEntityId, CompareMethod.Text) <> 0 Then
                mvarErxEntityId = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property HPII() As String
        Get
            HPII = mvarHPII
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, mvarHPII, CompareMethod.Text) <> 0 Then
                mvarHPII = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property ProviderTypeCode() As String
        Get
            ProviderTypeCode = _ProviderTypeCode
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, _ProviderTypeCode, CompareMethod.Text) <> 0 Then
                _ProviderTypeCode = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property ProviderTypeSpeciality() As String
        Get
            ProviderTypeSpeciality = _ProviderTypeSpeciality
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, _ProviderTypeSpeciality, CompareMethod.Text) <> 0 Then
                _ProviderTypeSpeciality = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property ProviderTypeSpecialityType() As String
        Get
            ProviderTypeSpecialityType = _ProviderTypeSpecialityType
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, _ProviderTypeSpecialityType, CompareMethod.Text) <> 0 Then
                _ProviderTypeSpecialityType = Value
                makeDirty()
            End If
        End Set
    End Property
	Public Property Qualifications() As String
        Get
			Qualifications = mvarQualifications
        End Get
        Set(ByVal Value As String)
			' Unlike the compared setters, this marks the record dirty on every assignment, even
			' when the value is unchanged.
			mvarQualifications = Value
			makeDirty()
        End Set
    End Property
    Public Property BankCode() As String
        Get
            BankCode = mbankcode
        End Get
        Set(ByVal Value As String)
            mbankcode = Value
            makeDirty()
        End Set
    End Property
    Public Property resAddress() As Address
        Get
            resAddress = mvarAddress1
        End Get
        Set(ByVal Value As Address)
            ' Stores the caller's Address reference directly, and any assignment, including the
            ' same object, marks the record dirty.
            mvarAddress1 = Value
            makeDirty()
        End Set
    End Property
    Public Property postAddress() As Address
        Get
            postAddress = mvarAddress2
        End Get
        Set(ByVal Value As Address)
            mvarAddress2 = Value
            makeDirty()
        End Set
    End Property
    Public Property ctcDet() As ContactDetails
        Get
            ctcDet = mvarCtcDetails
        End Get
        Set(ByVal Value As ContactDetails)
            mvarCtcDetails = Value
            makeDirty()
        End Set
    End Property

    Public Property JoinDate() As Date
        Get
            JoinDate = mvarJDate
        End Get
        Set(ByVal Value As Date)
            ' A never-set JoinDate holds the Date default, so assigning that same default does not
            ' count as a change.
            If Value <> mvarJDate Then
                mvarJDate = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property ABN() As String
        Get
            ABN = mvarABN
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, mvarABN, CompareMethod.Text) <> 0 Then
                mvarABN = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property BillPref() As String
        Get
            BillPref = mvarBillPref
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, mvarBillPref, CompareMethod.Text) <> 0 Then
                mvarBillPref = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property StaffAddSame() As String

        Get
            StaffAddSame = mvarStaffAddSame
        End Get

        Set(ByVal Value As String)

            If StrComp(Value, mvarStaffAddSame, CompareMethod.Text) <> 0 Then
                mvarStaffAddSame = Value
                makeDirty()
            End If

        End Set


    End Property

    Public Property HealthFunds() As StaffHealthFundCollection
        Get
            Return Me.m_HealthFunds
        End Get
        Set(ByVal Value As StaffHealthFundCollection)
            Me.m_HealthFunds = Value
            ' Replacing the whole collection marks the record dirty; changes made inside the
            ' collection itself do not pass through this setter.
            makeDirty()
        End Set
    End Property

    Public Overloads Property PracticeID() As Nullable(Of Int32)
        Get
            PracticeID = mvarPracticeID
        End Get
        Set(ByVal Value As Nullable(Of Int32))
            ' The first two clauses catch a switch between empty and set, which GetValueOrDefault
            ' alone would miss: old Nothing and new 0 both read as 0, yet the first clause is
            ' true, so the change is recorded. Old 5 and new 5 fail every clause and leave the
            ' flag untouched.
            If (Value.HasValue = True And mvarPracticeID.HasValue = False) OrElse _
             (Value.HasValue = False And mvarPracticeID.HasValue = True) OrElse _
             (Value.GetValueOrDefault <> mvarPracticeID.GetValueOrDefault) Then
                mvarPracticeID = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Function getStaff() As Staff
        Dim staffCopy As New Staff

        ' Only fields declared on Staff are copied; addresses, contact details, health funds and
        ' the other profile fields of this class stay out of the copy.
        staffCopy.Key = Key
        staffCopy.DOB = DOB
        ' ID is copied through setId, which suggests Staff exposes no plain setter for it.
        staffCopy.setId(ID)
        ' Only the last name is carried across, and it is written into staffCopy.Name, so a
        ' freshly created Staff must already hold a Name object.
        staffCopy.Name.lastName = Name.lastName
        staffCopy.Deleted = Deleted
        staffCopy.ProvNo = ProvNo

        staffCopy.Sex = Sex
        staffCopy.TFN = TFN
        staffCopy.isLocum = isLocum
        staffCopy.isLocumForId = isLocumForId
        staffCopy.BillingCode = BillingCode
        staffCopy.IKey = IKey
        staffCopy.IsAgreementSigned = IsAgreementSigned
        staffCopy.IsSignedMandatory = IsSignedMandatory
        staffCopy.LocumProvNo = LocumProvNo
        staffCopy.PayeeProvID = PayeeProvID
        staffCopy.PayeeProvNo = PayeeProvNo
        staffCopy.ProviderType = ProviderType
        staffCopy.IsLMO = IsLMO

        Return staffCopy


    End Function
    Public Sub New()
        MyBase.New()
        ' Resets the change flag right after the base constructor so that a new blank record does
        ' not start out marked dirty.
        clearDirty()
        ' Starts every record with an empty collection rather than Nothing, so callers can add
        ' funds straight away.
        HealthFunds = New StaffHealthFundCollection
    End Sub
    Public Sub New(ByVal id As Integer)
        MyBase.New()
        ' Sets the ID and clears the new flag, which marks this as an existing record loaded by ID
        ' instead of one that is not yet saved.
        setId(id)
        clearNew()
        HealthFunds = New StaffHealthFundCollection
        ' Runs last because the HealthFunds setter above calls makeDirty, and clearing afterwards
        ' leaves a freshly loaded record clean.
        clearDirty()
    End Sub

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Throw New Exception("this is not implemented in code, write the code for cloning to make it work")

    End Function
End Class
