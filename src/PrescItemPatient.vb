' Holds one prescription item with its patient's name fields as an object that can be bound,
' edited, cancelled and sorted. Each property setter writes an mvar field, sets both dirty flags,
' and raises that property's own Changed event followed by PropertyChanged. BeginEdit snapshots
' the mvar fields into the matching m fields. CancelEdit then either copies the snapshot back or,
' if EndEdit has never been called on the item, raises RemoveMe instead. EndEdit closes the edit
' and raises one PropertyChanged named "All" if anything changed. CompareTo orders items by
' patient, then by product code, form code, PS code and generic flag.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Xml.Serialization

#End Region

''' <summary>
''' Two parallel field sets carry the editing model: the mvar fields are the live values behind the
''' properties, and the m fields are the copy taken at BeginEdit, so each value needs a partner in
''' both sets and in SaveState and RestoreState.
''' </summary>
Public Class PrescItemPatient
    Implements IEditableObject, IComparable

#Region "Member variables"
    ' local variable(s) to hold property value(s)
    Private mvarPatientID As Integer 'local copy
    ''' <summary>
    ''' Live values, read and written only through the properties below and overwritten wholesale by
    ''' RestoreState; until a setter runs, each keeps its type default (0, Nothing, False, or Date's
    ''' minimum value).
    ''' </summary>
    Private mvarPatientFName As String 'local copy
    Private mvarPatientLName As String 'local copy
    Private mvarPatientMName As String 'local copy
    Private mvarProdCode As Integer 'local copy
    Private mvarFormCode As Integer 'local copy
    Private mvarPSCode As Integer 'local copy
    Private mvarReference As String 'local copy
    Private mvarIsGeneric As Boolean 'local copy
    Private mvarItemDate As Date 'local copy
    Private mvarLastPrescribed As Date
    Private mvarIsRegular As Boolean 'local copy
    Private mvarDrugName As String 'local copy
    ''' <summary>
    ''' Every setter that stores a value sets this to True; apart from RestoreState putting back its
    ''' saved value, nothing here sets it to False.
    ''' </summary>
    Private mvarIsDirty As Boolean 'local copy
    ''' <summary>
    ''' In this class it is only copied out by SaveState and back by RestoreState.
    ''' </summary>
    Private mvarIsNew As Boolean
    Private mvarPatientTitle As String 'local copy
    Private mvarItemStrength As String 'local copy
    Private mvarStaffID As Integer 'local copy
    Private mvarItemID As Integer
    Private mvarPrescriptionID As Integer

    ' Patient iterms 
    Private mPatientID As Integer
    ''' <summary>
    ''' Snapshot written by SaveState at the start of an edit and read back only by RestoreState
    ''' when a non-new item's edit is cancelled.
    ''' </summary>
    Private mPatientFName As String
    Private mPatientLName As String
    Private mPatientMName As String
    Private mProdCode As Integer
    Private mFormCode As Integer
    Private mPSCode As Integer
    Private mReference As String
    Private mIsGeneric As Boolean
    Private mItemDate As Date
    Private mLastPrescribed As Date
    Private mIsRegular As Boolean
    Private mDrugName As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Tracks whether any setter ran since the last BeginEdit or EndEdit; EndEdit reads it to
    ''' decide whether to raise the single "All" notification.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mPatientTitle As String
    Private mItemStrength As String
    Private mStaffID As Integer
    Private mItemID As Integer
    Private mPrescriptionID As Integer

#End Region

#Region "IEditableObject"

    ''' <summary>
    ''' True from SaveState until EndEdit, RestoreState or a new item's CancelEdit; while True,
    ''' OnPropertyChanged drops its event and BeginEdit ignores repeated calls.
    ''' </summary>
    Dim mIsEditing As Boolean = False
    ''' <summary>
    ''' Starts True and is cleared only by EndEdit, so cancelling before the first EndEdit raises
    ''' RemoveMe rather than restoring values.
    ''' </summary>
    Dim mIsEditableNew As Boolean = True

#End Region

#Region "Public Properites"
    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the value already held does nothing: no dirty flag, no events.
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                ' The field is already updated, so handlers reading PatientID see the new value;
                ' the specific event fires first, then PropertyChanged, which is suppressed during
                ' an edit.
                OnPatientIDChanged(System.EventArgs.Empty)


            End If

        End Set

    End Property
    Public Property PatientFName() As String
        Get
            PatientFName = mvarPatientFName
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Binary is case-sensitive, so a change of case only, such
            ' as "smith" to "Smith", is stored and raises the event. Nothing and "" compare as
            ' equal here.
            If StrComp(mvarPatientFName, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientFName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientFNameChanged(System.EventArgs.Empty)


            End If


        End Set

    End Property
    Public Property PatientLName() As String
        Get
            PatientLName = mvarPatientLName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientLName, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientLName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientLNameChanged(System.EventArgs.Empty)


            End If

        End Set

    End Property
    Public Property PatientMName() As String
        Get
            PatientMName = mvarPatientMName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientMName, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientMName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientMNameChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property ProdCode() As Integer
        Get
            ProdCode = mvarProdCode
        End Get
        Set(ByVal Value As Integer)
            If mvarProdCode <> Value Then
                mvarProdCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnProdCodeChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property FormCode() As Integer
        Get
            FormCode = mvarFormCode
        End Get
        Set(ByVal Value As Integer)
            If mvarFormCode <> Value Then
                mvarFormCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFormCodeChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property PSCode() As Integer
        Get
            PSCode = mvarPSCode
        End Get
        Set(ByVal Value As Integer)
            If mvarPSCode <> Value Then
                mvarPSCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPSCodeChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property Reference() As String
        Get
            Reference = mvarReference
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarReference, Value, CompareMethod.Binary) <> 0 Then
                mvarReference = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReferenceChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property IsGeneric() As Boolean
        Get
            IsGeneric = mvarIsGeneric
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsGeneric <> Value Then
                mvarIsGeneric = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsGenericChanged(System.EventArgs.Empty)

            End If

        End Set

    End Property
    Public Property ItemDate() As Date
        Get
            ItemDate = mvarItemDate
        End Get
        Set(ByVal Value As Date)
            ' There is no equality check here, so assigning the same date again still marks the
            ' item dirty and raises both events.
            mvarItemDate = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnItemDateChanged(System.EventArgs.Empty)

        End Set

    End Property

    Public Property LastPrescribed() As Date
        Get
            LastPrescribed = mvarLastPrescribed
        End Get
        Set(ByVal Value As Date)
            ' Like ItemDate, this always stores, marks dirty and raises events, even when the date
            ' is unchanged.
            mvarLastPrescribed = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnLastPrescribedChanged(System.EventArgs.Empty)

        End Set

    End Property
    Public Property IsRegular() As Boolean
        Get
            IsRegular = mvarIsRegular
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsRegular <> Value Then
                mvarIsRegular = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsRegularChanged(System.EventArgs.Empty)

            End If

        End Set

    End Property
    Public Property DrugName() As String
        Get
            DrugName = mvarDrugName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDrugName, Value, CompareMethod.Binary) <> 0 Then
                mvarDrugName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDrugNameChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property PatientTitle() As String
        Get
            PatientTitle = mvarPatientTitle
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientTitle, Value, CompareMethod.Binary) <> 0 Then
                mvarPatientTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientTitleChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property ItemStrength() As String
        Get
            ItemStrength = mvarItemStrength
        End Get
        Set(ByVal Value As String)
            ' Unlike the other string setters, this uses CompareMethod.Text, which ignores case,
            ' so changing "10MG" to "10mg" keeps the old string and raises no event.
            If StrComp(mvarItemStrength, Value, CompareMethod.Text) <> 0 Then
                mvarItemStrength = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnItemStrengthChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property StaffID() As Integer
        Get
            StaffID = mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            If mvarStaffID <> Value Then
                mvarStaffID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffIDChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property ItemID() As Integer
        Get
            ItemID = mvarItemID
        End Get
        Set(ByVal Value As Integer)
            If mvarItemID <> Value Then
                mvarItemID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnItemIDChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property
    Public Property PrescriptionID() As Integer
        Get
            PrescriptionID = mvarPrescriptionID
        End Get
        Set(ByVal Value As Integer)
            If mvarPrescriptionID <> Value Then
                mvarPrescriptionID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPrescriptionIDChanged(System.EventArgs.Empty)

            End If
        End Set

    End Property

    Public ReadOnly Property PatientName() As String
        Get
            ' Computed on every read from the four name properties and passed to GetPatientName
            ' with True; it has no backing field and is not part of the edit snapshot.
            PatientName = GetPatientName(PatientTitle, PatientFName, PatientMName, PatientLName, True)
        End Get
    End Property

#End Region

#Region "Event handlers"

    ''' <summary>
    ''' Carries either a single property's name or, from EndEdit, the name "All"; it is raised only
    ''' while no edit is open.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler

    ''' <summary>
    ''' Raised only from CancelEdit, when an edit is cancelled on an item that has never had EndEdit
    ''' called.
    ''' </summary>
    Public Event RemoveMe As EventHandler

    ''' <summary>
    ''' The per-property events are raised by the matching On...Changed methods and, unlike
    ''' PropertyChanged, they also fire while an edit is open.
    ''' </summary>
    Public Event PatientIDChanged As EventHandler
    Public Event PatientFNameChanged As EventHandler
    Public Event PatientLNameChanged As EventHandler
    Public Event PatientMNameChanged As EventHandler
    Public Event ProdCodeChanged As EventHandler
    Public Event FormCodeChanged As EventHandler
    Public Event PSCodeChanged As EventHandler
    Public Event ReferenceChanged As EventHandler
    Public Event IsGenericChanged As EventHandler
    Public Event ItemDateChanged As EventHandler
    Public Event LastPrescribedChanged As EventHandler
    Public Event IsRegularChanged As EventHandler
    Public Event DrugNameChanged As EventHandler
    Public Event PatientTitleChanged As EventHandler
    Public Event ItemStrengthChanged As EventHandler
    Public Event StaffIDChanged As EventHandler
    Public Event ItemIDChanged As EventHandler
    Public Event PrescriptionIDChanged As EventHandler

    ''' <summary>
    ''' While an edit is open, the notification is dropped rather than queued; EndEdit makes up for
    ''' it with one "All" notification.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)

        'Make a temporary copy of the event to avoid possibility of 

        'a race scondition if the last subscriber unsubscribes 

        'immediately after the null check and before the event is raised. 

        If Not mIsEditing Then
            Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent

            If handler IsNot Nothing Then

                handler(Me, e)

            End If
        End If
    End Sub

    ''' <summary>
    ''' This is not gated by mIsEditing; CancelEdit raises it while the edit is still marked open
    ''' and clears the flag afterwards.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)

        'Make a temporary copy of the event to avoid possibility of 

        'a race scondition if the last subscriber unsubscribes 

        'immediately after the null check and before the event is raised. 

        Dim handler As EventHandler = Me.RemoveMeEvent

        If handler IsNot Nothing Then

            handler(Me, e)

        End If

    End Sub

    ''' <summary>
    ''' The name passed must match the property's name exactly, since listeners receive it as the
    ''' changed member.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each On...Changed method follows this shape: raise the property's own event from a local
    ''' copy of the delegate, then forward the property name to PropertyChanged.
    ''' </summary>
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.PatientIDChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnPatientFNameChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.PatientFNameChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("PatientFName")
    End Sub
    Protected Sub OnPatientLNameChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.PatientLNameChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("PatientLName")
    End Sub
    Protected Sub OnPatientMNameChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.PatientMNameChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("PatientMName")
    End Sub
    Protected Sub OnProdCodeChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.ProdCodeChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("ProdCode")
    End Sub

    Protected Sub OnFormCodeChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.FormCodeChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("FormCode")
    End Sub
    Protected Sub OnPSCodeChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.PSCodeChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("PSCode")
    End Sub
    Protected Sub OnReferenceChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.ReferenceChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("Reference")
    End Sub
    Protected Sub OnIsGenericChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.IsGenericChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("IsGeneric")
    End Sub
    Protected Sub OnItemDateChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.ItemDateChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("ItemDate")
    End Sub
    Protected Sub OnLastPrescribedChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.LastPrescribedChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("LastPrescribed")
    End Sub
    Protected Sub OnIsRegularChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.IsRegularChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("IsRegular")
    End Sub
    Protected Sub OnDrugNameChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.DrugNameChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("DrugName")
    End Sub
    Protected Sub OnPatientTitleChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.PatientTitleChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("PatientTitle")
    End Sub
    Protected Sub OnItemStrengthChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.ItemStrengthChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("ItemStrength")
    End Sub
    Protected Sub OnStaffIDChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.StaffIDChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("StaffID")
    End Sub
    Protected Sub OnItemIDChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.ItemIDChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("ItemID")
    End Sub

    Protected Sub OnPrescriptionIDChanged(ByVal e As EventArgs)
        Dim handler As EventHandler = Me.PrescriptionIDChangedEvent
        If handler IsNot Nothing Then
            handler(Me, e)
        End If
        OnPropertyChangedMethod("PrescriptionID")
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' A second BeginEdit while one is open is ignored, so the snapshot from the first call is kept
    ''' and a later cancel returns to it.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            ' Cleared after the snapshot so that EndEdit raises "All" only for setters run during
            ' this edit.
            mIsEditableDirty = False
        End If

    End Sub

    ''' <summary>
    ''' Calling this when no edit is open does nothing.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If mIsEditing Then
            ' On the new-item path, the values entered during the edit stay in the fields, and
            ' mIsEditableNew stays True, so a later cancelled edit raises RemoveMe again.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' RestoreState copies the snapshot back without raising any change events, and
                ' mIsEditableDirty keeps its value until the next BeginEdit or EndEdit.
                Me.RestoreState()
            End If
        End If

    End Sub

    ''' <summary>
    ''' This also runs without a prior BeginEdit: it then still clears the new flag and raises "All"
    ''' if any setter ran since the last reset.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        ' The flag must be cleared before raising the event, or OnPropertyChanged would drop the
        ' "All" notification.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            Me.OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    ''' <summary>
    ''' The editing flag is set here rather than in BeginEdit, so any call to SaveState opens an
    ''' edit. Besides the values, it saves both dirty and new flags so that a cancel can restore
    ''' them too.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mPatientID = mvarPatientID
        mPatientFName = mvarPatientFName
        mPatientLName = mvarPatientLName
        mPatientMName = mvarPatientMName
        mProdCode = mvarProdCode
        mFormCode = mvarFormCode
        mPSCode = mvarPSCode
        mReference = mvarReference
        mIsGeneric = mvarIsGeneric
        mItemDate = mvarItemDate
        mLastPrescribed = mvarLastPrescribed
        mIsRegular = mvarIsRegular
        mDrugName = mvarDrugName
        mPatientTitle = mvarPatientTitle
        mItemStrength = mvarItemStrength
        mStaffID = mvarStaffID
        mItemID = mvarItemID
        mPrescriptionID = mvarPrescriptionID
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

    End Sub

    ''' <summary>
    ''' Writes the fields directly instead of through the properties, so the restore itself marks
    ''' nothing dirty and raises no events; the edit is closed last.
    ''' </summary>
    Private Sub RestoreState()
        mvarPatientID = mPatientID
        mvarPatientFName = mPatientFName
        mvarPatientLName = mPatientLName
        mvarPatientMName = mPatientMName
        mvarProdCode = mProdCode
        mvarFormCode = mFormCode
        mvarPSCode = mPSCode
        mvarReference = mReference
        mvarIsGeneric = mIsGeneric
        mvarItemDate = mItemDate
        mvarLastPrescribed = mLastPrescribed
        mvarIsRegular = mIsRegular
        mvarDrugName = mDrugName
        mvarIsDirty = mIsDirty
        mvarPatientTitle = mPatientTitle
        mvarItemStrength = mItemStrength
        mvarStaffID = mStaffID
        mvarItemID = mItemID
        mvarPrescriptionID = mPrescriptionID
        mvarIsNew = mIsNew
        mIsEditing = False

    End Sub

    ''' <summary>
    ''' This orders by patient first. Within one patient, the product fields are compared in
    ''' turn, each with a signed weight.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        Dim Compare As Integer = 0


        Dim Item As PrescItemPatient

        ' Under late binding this assignment converts obj. Anything other than a PrescItemPatient
        ' throws InvalidCastException, and Nothing passes through and then fails with
        ' NullReferenceException on the next line.
        Item = obj
        'weight the patient
        Compare = (PatientID - Item.PatientID) * 100


        ' The mismatch weights are 8, 4, 2 and 1, so their sum is at most 15 either way. That
        ' is below the 100 step per patient, so the patient order always dominates.
        Compare = Compare + 8 * Math.Sign(ProdCode.CompareTo(Item.ProdCode))
        ' Each weight is larger than the sum of the weights after it (8 > 4+2+1, 4 > 2+1, 2 > 1),
        ' so the fields act in strict priority. Example, same patient: a lower ProdCode and a
        ' higher FormCode give -8 + 4 = -4, so this item still sorts first.
        Compare = Compare + 4 * Math.Sign(Me.FormCode.CompareTo(Item.FormCode))
        Compare = Compare + 2 * Math.Sign(Me.PSCode.CompareTo(Item.PSCode))
        ' Boolean.CompareTo ranks False before True, so a generic item sorts after an otherwise
        ' equal non-generic one. DrugName, dates, strength and the IDs other than PatientID play
        ' no part in the ordering.
        Compare = Compare + Math.Sign(Me.IsGeneric.CompareTo(Item.IsGeneric))

        ' Example: this item has PatientID 5 and the other has 3, and ProdCode and IsGeneric
        ' differ. The result is 200 plus or minus 8 plus or minus 1. For the same patient, the
        ' result is 0 only when all four fields match; swapping the items negates it.
        Return Compare

    End Function
#End Region

End Class
