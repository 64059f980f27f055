' Families holds Family records for data binding, and each Family carries a household head's name,
' addresses and contact details plus its member Patients. Families subscribes to each family's
' Reloaded and RemoveMe events when it is inserted. A reload becomes an ItemChanged notification,
' a remove request becomes removal from the list, and the handlers are dropped after removal.
' Through ITypedList it describes Family columns for the top level and Patient columns for the
' Patients child list.
Imports System.ComponentModel
Imports HWSCommon

Public Class Families
    Inherits BindingListAdapter
    Implements ITypedList
    Public Sub Add(ByVal item As Family)
        List.Add(item)
    End Sub


    Public Sub Remove(ByVal item As Family)
        List.Remove(item)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Family
        Get
            Return CType(List.Item(index), Family)
        End Get
    End Property

    ''' <summary>
    ''' The new Family goes in through Add, so its events are wired like any other entry before it
    ''' is returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim fam As New Family
        Add(fam)
        Return fam
    End Function

    Private Sub addHandlers(ByVal item As Family)
        AddHandler item.Reloaded, AddressOf FamilyReloaded
        AddHandler item.RemoveMe, AddressOf RemoveChild
    End Sub

    Private Sub removeHandlers(ByVal item As Family)
        RemoveHandler item.Reloaded, AddressOf FamilyReloaded
        RemoveHandler item.RemoveMe, AddressOf RemoveChild
    End Sub

    Private Sub RemoveChild(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, Family))
    End Sub

    Private Sub FamilyReloaded(ByVal sender As Object, ByVal e As EventArgs)
        ' The index is looked up at event time, so it reflects the family's position after any
        ' earlier removals.
        Dim index As Integer = List.IndexOf(sender)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, index))
    End Sub
    Public Function GetListName(ByVal listAccessors() As PropertyDescriptor) As String Implements ITypedList.GetListName
        ' The list name is the runtime class name, so a subclass reports its own name.
        Return Me.GetType.Name
    End Function

    Public Function GetItemProperties(ByVal listAccessors() As PropertyDescriptor) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
        ' Nothing or an empty list means the top-level list is being bound.
        If listAccessors Is Nothing OrElse listAccessors.Length = 0 Then Return TypeDescriptor.GetProperties(GetType(Family))
        ' Only a single step into Patients is described. Any other path gets no properties.
        If listAccessors.Length = 1 AndAlso listAccessors(0).Name = "Patients" Then Return TypeDescriptor.GetProperties(GetType(Patient))
        Return PropertyDescriptorCollection.Empty
    End Function

    ''' <summary>
    ''' Inserting wires the family's events and removing unwires them, so a removed family that
    ''' raises Reloaded no longer affects this list.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, Family))
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnRemoveComplete(index, value)
        removeHandlers(CType(value, Family))
    End Sub
End Class


Public Class Family
    Private mvarFamilyID As Integer
    Private mvarFamilyName As String
    Private mvarHeadName As New Name
    Private mvarHeadRAddress As New Address
    Private mvarHeadPAddress As New Address
    Private mvarHeadContactDetails As New ContactDetails
    Private mvarPrefDoc As String
    Private mvarHeadID As Integer
    Private mvarCreditLimit As Decimal
    Private mvarPatients As New Patients
    Private mvarIsSelected As Boolean

    ''' <summary>
    ''' Returns the first patient flagged IsHead, or Nothing if no patient is flagged; this flag is
    ''' kept apart from HeadID.
    ''' </summary>
    Public ReadOnly Property HeadPatient() As Patient
        Get
            Dim pat As Patient
            For Each pat In Me.Patients
                If pat.IsHead Then
                    Return pat
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public Event Reloaded As EventHandler
    Public Event RemoveMe As EventHandler
    ''' <summary>
    ''' Any caller can announce a reload, but InvokeRemove is Friend, so only code in this assembly
    ''' can make a family drop itself from its Families list.
    ''' </summary>
    Public Sub InvokeReloaded()
        RaiseEvent Reloaded(Me, EventArgs.Empty)
    End Sub
    Friend Sub InvokeRemove()
        RaiseEvent RemoveMe(Me, EventArgs.Empty)
    End Sub
    Public ReadOnly Property FamilyID() As Integer
        Get
            FamilyID = mvarFamilyID
        End Get
    End Property
    Public ReadOnly Property FamilyName() As String
        Get
            FamilyName = mvarFamilyName
        End Get
    End Property
    ''' <summary>
    ''' The head's name, addresses and contact details are created along with the Family, and
    ''' HeadTitle through HeadNameString below all read from HeadName.
    ''' </summary>
    Public ReadOnly Property HeadName() As Name
        Get
            Return mvarHeadName
        End Get

    End Property
    Public ReadOnly Property HeadRAddress() As Address
        Get
            Return mvarHeadRAddress
        End Get
    End Property

    Public ReadOnly Property HeadPAddress() As Address
        Get
            Return mvarHeadPAddress
        End Get
    End Property

    Public ReadOnly Property HeadContactDetails() As ContactDetails
        Get
            Return mvarHeadContactDetails
        End Get
    End Property

    Public ReadOnly Property PrefDoc() As String
        Get
            PrefDoc = mvarPrefDoc
        End Get
    End Property
    Public ReadOnly Property HeadID() As Integer
        Get
            HeadID = mvarHeadID
        End Get
    End Property
    Public ReadOnly Property HeadTitle() As String
        Get
            Return HeadName.title
        End Get
    End Property
    Public ReadOnly Property HeadLastName() As String
        Get
            Return HeadName().lastName
        End Get
    End Property
    Public ReadOnly Property HeadFirstName() As String
        Get
            Return HeadName.firstName
        End Get
    End Property
    Public ReadOnly Property HeadMiddleInitial() As String
        Get
            Return HeadName.middleInitial
        End Get
    End Property
    Public ReadOnly Property HeadNameString() As String
        Get
            HeadNameString = HeadName.concatName
        End Get
    End Property
    ''' <summary>
    ''' Decimal.Round uses banker's rounding, so 12.345 becomes 12.34 and 12.355 becomes 12.36.
    ''' </summary>
    Private ReadOnly Property CreditLimit() As Decimal
        Get
            CreditLimit = Decimal.Round(mvarCreditLimit, 2)
        End Get
    End Property
    Public ReadOnly Property Patients() As Patients
        Get
            Return mvarPatients
        End Get
    End Property

    Public ReadOnly Property TotalPatients() As Integer
        Get
            ' If Patients were Nothing, the getter falls through and returns the Integer default
            ' of 0.
            If Not Patients Is Nothing Then
                Return mvarPatients.Count
            End If

        End Get
    End Property
    Public Property IsSelected() As Boolean
        Get
            Return mvarIsSelected
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' These Friend setters let loading code in this assembly fill values that outside callers can
    ''' only read.
    ''' </summary>
    Friend Sub SetFamilyID(ByVal id As Integer)
        mvarFamilyID = id
    End Sub
    Friend Sub SetPrefDoc(ByVal prefdoc As String)
        mvarPrefDoc = prefdoc
    End Sub
    Friend Sub SetHeadID(ByVal id As Integer)
        mvarHeadID = id
    End Sub
    Friend Sub SetFamilyName(ByVal name As String)
        mvarFamilyName = name
    End Sub
    Friend Sub SetCreditLimit(ByVal limit As Decimal)
        mvarCreditLimit = limit
    End Sub
    ''' <summary>
    ''' setHead is public and does the same as SetHeadID; neither one updates any patient's IsHead
    ''' flag, so HeadPatient may name a different person than HeadID.
    ''' </summary>
    Public Sub setHead(ByVal id As Integer)
        mvarHeadID = id
    End Sub

End Class
