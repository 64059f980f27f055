' Combines a prescription item and a current-medication record into one medication entry that a
' grid can bind to and edit. Each shared property reads from the prescription item when there is
' one, otherwise from the current medication, and writes to both parts so they stay aligned. With
' neither part present, getters return a fixed default. PropertyChanged events from either part
' are re-raised as this object's own, except while an IEditableObject edit is open; in that case a
' single "All" notification follows at EndEdit if a setter marked the entry dirty. When both parts
' become Nothing the entry raises RemoveMe, and selecting or deselecting it creates a prescription
' item or flags it for deletion.
#Region " Imports "

Imports System.ComponentModel

Imports GPC.Interfaces
Imports GPC.MIMSEvents
Imports GPC.InteractionAPI.C


#End Region
''' <summary>
''' One medication entry over up to two parts, mvarPrescriptionItem and mvarCurrentMedication,
''' either of which may be Nothing. The entry is treated as alive only while at least one part
''' exists. Every public setter except Prn and PromptedForName sets mIsEditableDirty, which EndEdit
''' reads to decide whether to announce a change.
''' </summary>
Public Class Medication
    Implements IMedication, System.ComponentModel.IEditableObject

#Region " Constructor "

    ''' <summary>
    ''' A fresh entry counts as new until its first EndEdit. A CancelEdit before that raises
    ''' RemoveMe instead of restoring a snapshot.
    ''' </summary>
    Public Sub New()
        mIsEditableNew = True
    End Sub

#End Region 'Constructor

#Region " Set a reference to sub-objects "

    ''' <summary>
    ''' Raised with this Medication as sender, both for changes forwarded from either part and for
    ''' the "All" notification that EndEdit sends.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements IMedication.PropertyChanged
    ''' <summary>
    ''' Subscribes this entry to a part's PropertyChanged so that edits made directly on the part
    ''' still reach whoever is bound to the entry. The property setters always pair this with
    ''' removeHandlers on the part being replaced.
    ''' </summary>
    Private Sub addHandlers(ByVal p As PrescriptionItem)
        AddHandler p.PropertyChanged, AddressOf PropertyChangedEventHandler
    End Sub
    ''' <summary>
    ''' The same forwarding hookup, for the current-medication part.
    ''' </summary>
    Private Sub addHandlers(ByVal c As CurrentMedication)
        AddHandler c.PropertyChanged, AddressOf PropertyChangedEventHandler
    End Sub
    ''' <summary>
    ''' Detaches forwarding from a part that is about to be replaced, so a discarded part no longer
    ''' raises events through this entry.
    ''' </summary>
    Private Sub removeHandlers(ByVal p As PrescriptionItem)
        RemoveHandler p.PropertyChanged, AddressOf PropertyChangedEventHandler
    End Sub
    ''' <summary>
    ''' Detach counterpart for the current-medication part.
    ''' </summary>
    Private Sub removeHandlers(ByVal c As CurrentMedication)
        RemoveHandler c.PropertyChanged, AddressOf PropertyChangedEventHandler
    End Sub

    ''' <summary>
    ''' Keeps the part's property name but replaces the sender, so listeners see this entry as the
    ''' source rather than the inner record.
    ''' </summary>
    Private Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        OnPropertyChangedMethod(e.PropertyName)
    End Sub
    ''' <summary>
    ''' Central gate for notifications. While an edit is open (mIsEditing), every change is dropped
    ''' here rather than queued. The only notification that comes afterwards is the single "All"
    ''' that EndEdit raises when the dirty flag is set.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propName As String)
        If Not mIsEditing Then
            OnPropertyChanged(New PropertyChangedEventArgs(propName))
        End If
    End Sub
    ''' <summary>
    ''' Raises PropertyChanged with whatever arguments OnPropertyChangedMethod built, with this
    ''' entry as sender.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal e As EventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

#End Region 'Set a reference to sub-objects

#Region " Public Properties of a current medication "

    ''' <summary>
    ''' Replacing the prescription item moves event forwarding from the old item to the new one. It
    ''' may also create a current medication, as processPrescriptionAdded shows. If both parts end
    ''' up Nothing, the entry asks its owner to remove it.
    ''' </summary>
    Public Property PrescriptionItem() As PrescriptionItem
        Get
            Return mvarPrescriptionItem
        End Get
        Set(ByVal value As PrescriptionItem)
            ' Unhooks the outgoing item before the field changes. After the assignment,
            ' Me.PrescriptionItem already returns the new value, so the old item could no longer
            ' be reached for unhooking.
            If Me.PrescriptionItem IsNot Nothing Then
                removeHandlers(Me.PrescriptionItem)
            End If
            mvarPrescriptionItem = value
            ' Handlers are attached before processPrescriptionAdded, so the new item is already
            ' forwarding events when its fields are copied out.
            If Me.PrescriptionItem IsNot Nothing Then
                addHandlers(Me.PrescriptionItem)
                processPrescriptionAdded()
            End If

            ' Worked case: an entry with no current medication whose PrescriptionItem is set to
            ' Nothing raises RemoveMe here. The dirty flag is still set on the next line.
            If mvarCurrentMedication Is Nothing AndAlso mvarPrescriptionItem Is Nothing Then
                RaiseEvent RemoveMe(Me, EventArgs.Empty)
            End If
            mIsEditableDirty = True
        End Set

    End Property
    ''' <summary>
    ''' Gives a regular prescription a matching current-medication record. A regular item added
    ''' while no current medication exists gets a new CurrentMedication filled from its own fields.
    ''' A non-regular item, or an entry that already has a current medication, is left unchanged.
    ''' </summary>
    Private Sub processPrescriptionAdded()
        If mvarCurrentMedication Is Nothing AndAlso mvarPrescriptionItem IsNot Nothing AndAlso mvarPrescriptionItem.Regular Then
            ' The new record is placed in the field directly, not through the CurrentMedication
            ' property, so that setter's RemoveMe check is not run here.
            mvarCurrentMedication = New CurrentMedication
            ' The copy needs both parts to be non-Nothing, which is why it follows the creation
            ' step on the line before.
            copyPrescItemToCurrentMed()
            mIsEditableDirty = True
        End If
    End Sub
    ''' <summary>
    ''' Swaps the current-medication part, moving event forwarding the same way the PrescriptionItem
    ''' setter does. Unlike that setter, it never creates the other part.
    ''' </summary>
    Public Property CurrentMedication() As CurrentMedication
        Get
            Return mvarCurrentMedication
        End Get
        Set(ByVal value As CurrentMedication)
            If Me.CurrentMedication IsNot Nothing Then
                removeHandlers(Me.CurrentMedication)
            End If
            mvarCurrentMedication = value
            If Me.CurrentMedication IsNot Nothing Then
                addHandlers(Me.CurrentMedication)
            End If
            ' Clearing the current medication on an entry that has no prescription item leaves
            ' nothing behind, so the owner is told to remove the entry.
            If mvarCurrentMedication Is Nothing AndAlso mvarPrescriptionItem Is Nothing Then
                RaiseEvent RemoveMe(Me, EventArgs.Empty)
            End If
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Pattern shared by the plain pass-through properties below: the getter prefers the
    ''' prescription item, falls back to the current medication, and otherwise returns "". The
    ''' setter writes to every part that exists, so a value set here shows up whichever part a later
    ''' getter reads.
    ''' </summary>
    Public Property ApprovalNo() As String Implements IMedication.ApprovalNo
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.ApprovalNo
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.ApprovalNo
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.ApprovalNo = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.ApprovalNo = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property AuthorityIndication() As String Implements IMedication.AuthorityIndication
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.AuthorityIndication
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.AuthorityIndication
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.AuthorityIndication = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.AuthorityIndication = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property AuthorityNo() As String Implements IMedication.AuthorityNo
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.AuthorityNo
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.AuthorityNo
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.AuthorityNo = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.AuthorityNo = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' When both parts exist but hold different brand names, for example after editing one part
    ''' directly, the getter reports the prescription item's value.
    ''' </summary>
    Public Property BrandName() As String Implements IMedication.BrandName
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.BrandName
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.BrandName
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.BrandName = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.BrandName = value
            mIsEditableDirty = True
        End Set
    End Property
    Public Property PrintName() As String Implements IMedication.PrintName
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.PrintName
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.PrintName
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.PrintName = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.PrintName = value
            mIsEditableDirty = True
        End Set
    End Property
    Public Property ActiveCompName() As String Implements IMedication.ActiveCompName
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.ActiveCompName
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.ActiveCompName
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.ActiveCompName = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.ActiveCompName = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Only the current medication carries the start date; the prescription item plays no part
    ''' here. An unset date and a missing current medication both give Date.MinValue, because
    ''' Nothing for a Date is that value.
    ''' </summary>
    Public Property DateFrom() As Date Implements IMedication.DateFrom
        Get
            If Not mvarCurrentMedication Is Nothing AndAlso mvarCurrentMedication.DateFrom > Date.MinValue Then Return mvarCurrentMedication.DateFrom
            Return Nothing
        End Get
        Set(ByVal value As Date)
            ' The write happens whenever a current medication exists, so an unset date can be
            ' given a value through this property.
            If Not mvarCurrentMedication Is Nothing Then mvarCurrentMedication.DateFrom = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' End-date counterpart of DateFrom. It also reads and writes only the current medication, and
    ''' yields Date.MinValue when no date is available.
    ''' </summary>
    Public Property DateTo() As Date Implements IMedication.DateTo
        Get
            If Not mvarCurrentMedication Is Nothing AndAlso mvarCurrentMedication.DateTo > Date.MinValue Then Return mvarCurrentMedication.DateTo
            Return Nothing
        End Get
        Set(ByVal value As Date)
            If Not mvarCurrentMedication Is Nothing Then mvarCurrentMedication.DateTo = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Turns the start date into text for display, or "" when unset. The escaped slashes are
    ''' literal, so a date on day 5 of month 3 prints as 05/03 plus the four-digit year, whatever
    ''' the culture's date separator.
    ''' </summary>
    Public ReadOnly Property DateFromStr() As String Implements IMedication.DateFromStr
        Get
            If DateFrom > Date.MinValue Then Return DateFrom.ToString("dd\/MM\/yyyy")
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Formats the end date with the same culture-independent day/month/year layout as DateFromStr,
    ''' and also returns "" when no date is set.
    ''' </summary>
    Public ReadOnly Property DateToStr() As String Implements IMedication.DateToStr
        Get
            If DateTo > Date.MinValue Then Return DateTo.ToString("dd\/MM\/yyyy")
            Return ""
        End Get
    End Property

    Public Property Dosage() As String Implements IMedication.Dosage
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Dosage
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Dosage
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Dosage = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Dosage = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property FormulationType() As String Implements IMedication.FormulationType
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.FormulationType
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.FormulationType
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.FormulationType = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.FormulationType = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property Frequency() As String Implements IMedication.Frequency
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Frequency
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Frequency
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Frequency = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Frequency = value
            mIsEditableDirty = True
        End Set
    End Property
    ''' <summary>
    ''' Reports as bit flags which parts are already stored, meaning not IsNew. Example: a saved
    ''' prescription item plus a new current medication gives just Prescription. Both saved gives
    ''' Prescription Or CurrentMedication, and no parts gives 0.
    ''' </summary>
    Public Property InDB() As MedicationInDBTables Implements IMedication.InDB
        Get
            Dim ret As MedicationInDBTables = 0
            If mvarPrescriptionItem IsNot Nothing AndAlso Not mvarPrescriptionItem.IsNew Then ret = ret Or MedicationInDBTables.Prescription
            If mvarCurrentMedication IsNot Nothing AndAlso Not mvarCurrentMedication.IsNew Then ret = ret Or MedicationInDBTables.CurrentMedication
            Return ret
        End Get
        Set(ByVal value As MedicationInDBTables)
        End Set
    End Property

    Public Property Instructions() As String Implements IMedication.Instructions
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Instructions
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Instructions
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Instructions = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Instructions = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The entry counts as dirty if any existing part reports IsDirty. With no parts the result is
    ''' False. The mIsEditableDirty flag is not part of this check.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean Implements IMedication.IsDirty
        Get
            Dim ret As Boolean
            If mvarPrescriptionItem IsNot Nothing Then ret = ret Or mvarPrescriptionItem.IsDirty
            If mvarCurrentMedication IsNot Nothing Then ret = ret Or mvarCurrentMedication.IsDirty
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Starts at True and ANDs in each existing part, so the entry is new only if every part it
    ''' holds is new. Example: a new prescription item with a saved current medication gives False.
    ''' With no parts the result is True.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean Implements IMedication.IsNew
        Get
            Dim ret As Boolean = True
            If mvarPrescriptionItem IsNot Nothing Then ret = ret And mvarPrescriptionItem.IsNew
            If mvarCurrentMedication IsNot Nothing Then ret = ret And mvarCurrentMedication.IsNew
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Regular status is derived, not stored: an entry is regular exactly when it holds a current
    ''' medication. This is why processPrescriptionAdded creates one for a regular prescription
    ''' item.
    ''' </summary>
    Public Property IsRegular() As Boolean Implements IMedication.IsRegular
        Get
            If mvarCurrentMedication IsNot Nothing Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' do nothing - ensures consistency between settings for CM and Rx
        End Set
    End Property

    ''' <summary>
    ''' The numeric codes default to -1 when neither part exists. A caller can use that value to
    ''' tell "no part" apart from a real code.
    ''' </summary>
    Public Property MIMSFormulationCode() As Integer Implements IMedication.MIMSFormulationCode
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.MIMSFormulationCode
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.MIMSFormulationCode
            Return -1
        End Get
        Set(ByVal value As Integer)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.MIMSFormulationCode = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.MIMSFormulationCode = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property MIMSPackSizeCode() As Integer Implements IMedication.MIMSPackSizeCode
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.MIMSPackSizeCode
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.MIMSPackSizeCode
            Return -1
        End Get
        Set(ByVal value As Integer)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.MIMSPackSizeCode = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.MIMSPackSizeCode = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property MIMSProductCode() As Integer Implements IMedication.MIMSProductCode
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.MIMSProductCode
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.MIMSProductCode
            Return -1
        End Get
        Set(ByVal value As Integer)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.MIMSProductCode = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.MIMSProductCode = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property Name() As String Implements IMedication.Name
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Name
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Name
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Name = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Name = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The prescription item's patient comes from its Parent, not from the item itself. An item
    ''' with no Parent is skipped, so the current medication's PatientID is used, or -1 when there
    ''' is none. Example: a parentless item plus a current medication with PatientID 42 returns 42.
    ''' </summary>
    Public Property PatientID() As Integer Implements IMedication.PatientID
        Get
            If mvarPrescriptionItem IsNot Nothing AndAlso mvarPrescriptionItem.Parent IsNot Nothing Then
                Return mvarPrescriptionItem.Parent.PatientID
            End If
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.PatientID
            Return -1
        End Get
        Set(ByVal value As Integer)
            ' A prescription item without a Parent receives nothing from this setter. Only its
            ' Parent holds the patient for this entry.
            If mvarPrescriptionItem IsNot Nothing AndAlso mvarPrescriptionItem.Parent IsNot Nothing Then
                mvarPrescriptionItem.Parent.PatientID = value
            End If
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.PatientID = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' With neither part present, the PBS type is reported as None rather than any other member.
    ''' </summary>
    Public Property PBSType() As PrescriptionItemPBSType Implements IMedication.PBSType
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.PBSType
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.PBSType
            Return PrescriptionItemPBSType.None
        End Get
        Set(ByVal value As PrescriptionItemPBSType)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.PBSType = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.PBSType = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property PBSCat() As String Implements IMedication.PBSCat
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.PBSCat
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.PBSCat
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.PBSCat = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.PBSCat = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property Qty() As String Implements IMedication.Qty
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Qty
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Qty
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Qty = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Qty = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so the no-part case returns an empty value rather than a number.
    ''' </summary>
    Public Property RepeatInterval() As Nullable(Of Integer) Implements IMedication.RepeatInterval
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.RepeatInterval
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.RepeatInterval
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.RepeatInterval = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.RepeatInterval = value
            mIsEditableDirty = True
        End Set
    End Property
    ''' <summary>
    ''' For Boolean properties, returning Nothing yields False, so a missing part reads the same as
    ''' an unset flag.
    ''' </summary>
    Public Property Regulation24() As Boolean Implements IMedication.Regulation24
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Regulation24
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Regulation24
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Regulation24 = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Regulation24 = value
            mIsEditableDirty = True
        End Set
    End Property
    Public Property BrandSubstitutionNotAllowed() As Boolean Implements IMedication.BrandSubstitutionNotAllowed
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.BrandSubstitutionNotAllowed
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.BrandSubstitutionNotAllowed
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.BrandSubstitutionNotAllowed = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.BrandSubstitutionNotAllowed = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property Repeats() As Integer Implements IMedication.Repeats
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Repeats
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Repeats
            Return -1
        End Get
        Set(ByVal value As Integer)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Repeats = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Repeats = value
            mIsEditableDirty = True
        End Set
    End Property


    ' The selected row within the medlist.datagridview.
    ' Note this is a different thing to the form's notion of
    ' .selectedprescription. .selectedprescription instructs
    ' the form which medication is being edited in the form.
    Public Property Selected() As Boolean Implements IMedication.Selected
        Get
            Return mvarSelected
        End Get
        Set(ByVal value As Boolean)
            ' Selecting an entry that has no prescription item creates one and fills it from the
            ' current medication. Reselecting an existing item clears its pending deletion.
            ' Deselecting marks only a saved item (not IsNew) for deletion; a new item is left as
            ' it is. The new item is assigned to the field directly, so processPrescriptionAdded
            ' does not run; handlers are attached after the copy.
            If value <> mvarSelected Then
                If value = True AndAlso mvarPrescriptionItem Is Nothing Then
                    mvarPrescriptionItem = New PrescriptionItem
                    If mvarCurrentMedication IsNot Nothing Then copyCurrentMedToPrescItem()
                    addHandlers(mvarPrescriptionItem)
                ElseIf value = True AndAlso mvarPrescriptionItem IsNot Nothing Then
                    mvarPrescriptionItem.ToBeDeleted = False
                End If
                ' Only a stored item (not IsNew) gets the deletion flag. A new item simply stays
                ' attached while the entry is unselected.
                If value = False AndAlso mvarPrescriptionItem IsNot Nothing AndAlso (Not mvarPrescriptionItem.IsNew) Then
                    mvarPrescriptionItem.ToBeDeleted = True
                End If
                mvarSelected = value
                ' Raised only on a real change, and only after mvarSelected is updated, so
                ' handlers that read Selected see the new value.
                OnSelectedChanged(EventArgs.Empty)
                mIsEditableDirty = True
            End If
        End Set

    End Property
    Public Property Strength() As String Implements IMedication.Strength
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Strength
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Strength
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Strength = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Strength = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property AuthorityThisSession() As Boolean Implements IMedication.AuthorityThisSession
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.AuthorityThisSession
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.AuthorityThisSession
            Return False
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.AuthorityThisSession = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.AuthorityThisSession = value
            mIsEditableDirty = True
        End Set
    End Property


    Public Property StrLnAuthorityThisSession() As Boolean Implements IMedication.StrLnAuthorityThisSession
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.StrLnAuthorityThisSession
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.StrLnAuthorityThisSession
            Return False
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.StrLnAuthorityThisSession = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.StrLnAuthorityThisSession = value
            mIsEditableDirty = True
        End Set
    End Property


    Public Property AuthRefNumber() As String Implements IMedication.AuthRefNumber
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.AuthRefNumber
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.AuthRefNumber
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.AuthRefNumber = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.AuthRefNumber = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property MaxQtyAuth() As String Implements IMedication.MaxQtyAuth
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.MaxQtyAuth
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.MaxQtyAuth
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.MaxQtyAuth = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.MaxQtyAuth = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' UseType defaults to 0, not -1, when there is no part.
    ''' </summary>
    Public Property UseType() As Integer Implements IMedication.UseType
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.UseType
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.UseType
            Return 0
        End Get
        Set(ByVal value As Integer)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.UseType = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.UseType = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property AllowBrandSubstitution() As Boolean Implements IMedication.AllowBrandSubstitution
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.AllowBrandSubstitution
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.AllowBrandSubstitution
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.AllowBrandSubstitution = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.AllowBrandSubstitution = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property PrintBrandName() As Boolean Implements IMedication.PrintBrandName
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.PrintBrandName
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.PrintBrandName
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.PrintBrandName = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.PrintBrandName = value
            mIsEditableDirty = True
        End Set
    End Property


    Public Property UnusualQtyFlag() As Boolean Implements IMedication.UnusualQtyFlag
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.UnusualQtyFlag
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.UnusualQtyFlag
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.UnusualQtyFlag = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.UnusualQtyFlag = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property UnusualDoseFlag() As Boolean Implements IMedication.UnusualDoseFlag
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.UnusualDoseFlag
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.UnusualDoseFlag
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.UnusualDoseFlag = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.UnusualDoseFlag = value
            mIsEditableDirty = True
        End Set
    End Property
#End Region 'Public Properties of a current medication 

#Region " Implements System.ComponentModel.IEditable "
    ''' <summary>
    ''' True between SaveState and the end of the edit (EndEdit, restoreState or a new-entry
    ''' CancelEdit). While it is True, forwarded PropertyChanged events are dropped.
    ''' </summary>
    Private mIsEditing As Boolean
    ''' <summary>
    ''' Set in the constructor and cleared only by EndEdit. It decides whether CancelEdit discards
    ''' the whole entry or rolls it back.
    ''' </summary>
    Private mIsEditableNew As Boolean
    ''' <summary>
    ''' Set by the property setters and cleared by BeginEdit and CancelEdit. EndEdit uses it to
    ''' decide whether to raise the "All" notification.
    ''' </summary>
    Private mIsEditableDirty As Boolean

    Public Property ReasonForPrescription() As String Implements IMedication.ReasonForPrescription
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.ReasonForPrescription
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.ReasonForPrescription
            Return 0
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.ReasonForPrescription = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.ReasonForPrescription = value
            mIsEditableDirty = True
        End Set
    End Property

    Public Property ItemGenericIntention() As String Implements IMedication.ItemGenericIntention
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.ItemGenericIntention
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.ItemGenericIntention
            Return 0
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.ItemGenericIntention = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.ItemGenericIntention = value
            mIsEditableDirty = True
        End Set
    End Property

    ''' <summary>
    ''' SaveState runs only when no edit is open, so a nested BeginEdit keeps the first snapshot.
    ''' Each call is still forwarded to both parts, and the dirty flag resets, so only setters
    ''' called after the latest BeginEdit count.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
        End If
        If Me.PrescriptionItem IsNot Nothing Then Me.PrescriptionItem.BeginEdit()
        If Me.CurrentMedication IsNot Nothing Then Me.CurrentMedication.BeginEdit()
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Does nothing unless an edit is open. A never-committed entry raises RemoveMe so its owner
    ''' drops it, and the snapshot is not restored. Otherwise the saved part references and
    ''' selection come back. CancelEdit is then sent to whichever parts are held after that step.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                restoreState()
            End If

            If Me.PrescriptionItem IsNot Nothing Then Me.PrescriptionItem.CancelEdit()
            If Me.CurrentMedication IsNot Nothing Then Me.CurrentMedication.CancelEdit()
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Tells the owner to drop this entry. It is raised when both parts become Nothing or when an
    ''' uncommitted new entry is cancelled. The entry never removes itself.
    ''' </summary>
    Public Event RemoveMe As IMedication.RemoveMeEventHandler Implements IMedication.RemoveMe
    ''' <summary>
    ''' Protected so that a derived class can also request removal. The event arguments are passed
    ''' through unchanged.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' The three fields starting here hold the snapshot taken by SaveState. They store references
    ''' only, so they record which parts were attached, not the parts' field values.
    ''' </summary>
    Private mPrescriptionItem As PrescriptionItem
    Private mCurrentMedication As CurrentMedication
    Private mSelected As Boolean
    ''' <summary>
    ''' Live state read and written by every property. The three snapshot fields above are separate
    ''' and change only in SaveState.
    ''' </summary>
    Private mvarPrescriptionItem As PrescriptionItem
    Private mvarCurrentMedication As CurrentMedication
    Private mvarSelected As Boolean

    ''' <summary>
    ''' Puts back the part references and selection captured at BeginEdit and closes the edit. Event
    ''' handlers are not moved here, unlike in the property setters.
    ''' </summary>
    Private Sub restoreState()
        mvarPrescriptionItem = mPrescriptionItem
        mvarCurrentMedication = mCurrentMedication
        mvarSelected = mSelected
        mIsEditing = False
    End Sub
    ''' <summary>
    ''' Records which parts and selection are current, then marks the edit open so forwarded
    ''' notifications are held back until it closes.
    ''' </summary>
    Private Sub SaveState()
        mPrescriptionItem = mvarPrescriptionItem
        mCurrentMedication = mvarCurrentMedication
        mSelected = mvarSelected
        mIsEditing = True
    End Sub

    ''' <summary>
    ''' Both flags are cleared before the dirty check. Because mIsEditing is already False, the
    ''' "All" notification passes the gate in OnPropertyChangedMethod instead of being dropped.
    ''' Clearing mIsEditableNew makes later cancels restore the snapshot instead of raising
    ''' RemoveMe.
    ''' </summary>
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        If Me.PrescriptionItem IsNot Nothing Then Me.PrescriptionItem.EndEdit()
        If Me.CurrentMedication IsNot Nothing Then Me.CurrentMedication.EndEdit()
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then OnPropertyChangedMethod("All")
    End Sub
#End Region 'Implements System.ComponentModel.IEditable

#Region " Copy methods "
    ''' <summary>
    ''' Copies the current medication's fields into the prescription item. It does nothing unless
    ''' both parts exist. PatientID, DateFrom and DateTo are not among the fields copied in this
    ''' direction.
    ''' </summary>
    Public Sub copyCurrentMedToPrescItem()
        If mvarPrescriptionItem IsNot Nothing AndAlso mvarCurrentMedication IsNot Nothing Then
            Dim source As CurrentMedication = mvarCurrentMedication
            With mvarPrescriptionItem
                ' The assignments are bracketed by the target's own BeginEdit and EndEdit. This
                ' way the target handles the whole copy as one edit, not as dozens of separate
                ' changes.
                .BeginEdit()
                .ApprovalNo = source.ApprovalNo
                .AuthorityIndication = source.AuthorityIndication
                .AuthorityNo = source.AuthorityNo
                .BrandName = source.BrandName
                .Dosage = source.Dosage
                .FormulationType = source.FormulationType
                .Frequency = source.Frequency
                .Instructions = source.Instructions
                .MIMSFormulationCode = source.MIMSFormulationCode
                .MIMSPackSizeCode = source.MIMSPackSizeCode
                .MIMSProductCode = source.MIMSProductCode
                .Name = source.Name
                .PBSType = source.PBSType
                .PBSCat = source.PBSCat
                .Qty = source.Qty
                .Regulation24 = source.Regulation24
                .Repeats = source.Repeats
                .Strength = source.Strength
                .MedType = source.MedType
                .AuthorityThisSession = source.AuthorityThisSession
                .Reference = source.Reference
                .OwnRxID = source.OwnRxID
                .IsS8 = source.IsS8
                .StrLnAuthorityThisSession = source.StrLnAuthorityThisSession
                .ItemGenericName = source.ItemGenericName
                .ItemGenericIntention = source.ItemGenericIntention
                .BrandSubstitutionNotAllowed = source.BrandSubstitutionNotAllowed
                .PbsCode = source.PbsCode
                .PbsManufacturerCode = source.PbsManufacturerCode
                .UnusualQtyFlag = source.UnusualQtyFlag
                .ItemBarcode = source.ItemBarcode
                .RouteAdministration = source.RouteAdministration
                .ScheduleNumber = source.ScheduleNumber
                .IsExtemp = source.IsExtemp
                .ExtemporaneousDescription = source.ExtemporaneousDescription
                .UnlistedItemRepatAuthority = source.UnlistedItemRepatAuthority
                .RepeatInterval = source.RepeatInterval
                .DoctorNotes = source.DoctorNotes
                .ReasonForPrescription = source.ReasonForPrescription
                .AuthRefNumber = source.AuthRefNumber
                .MaxQtyAuth = source.MaxQtyAuth
                .UseType = source.UseType
                .AllowBrandSubstitution = source.AllowBrandSubstitution
                .PrintBrandName = source.PrintBrandName
                .AMTTPP = source.AMTTPP
                .AMTMPP = source.AMTMPP
                .ControlledDrug = source.ControlledDrug
                .ActiveCompName = source.ActiveCompName
                .UnusualDoseFlag = source.UnusualDoseFlag
                .ReasonForPrescription = source.ReasonForPrescription
                .PrintName = source.PrintName
                .EndEdit()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Copies the prescription item's fields into the current medication, again only when both
    ''' parts exist. processPrescriptionAdded relies on this after creating a current medication.
    ''' This direction also carries the patient across.
    ''' </summary>
    Public Sub copyPrescItemToCurrentMed()
        If mvarPrescriptionItem IsNot Nothing AndAlso mvarCurrentMedication IsNot Nothing Then
            Dim source As PrescriptionItem = mvarPrescriptionItem
            With mvarCurrentMedication
                .BeginEdit()
                ' Matches the PatientID getter on this class: the item's Parent is the preferred
                ' source of the patient, and the item's own PatientID is used only when there is
                ' no Parent.
                If Not source.Parent Is Nothing Then
                    .PatientID = source.Parent.PatientID
                Else
                    .PatientID = source.PatientID
                End If
                .ApprovalNo = source.ApprovalNo
                .AuthorityIndication = source.AuthorityIndication
                .AuthorityNo = source.AuthorityNo
                .BrandName = source.BrandName
                .Dosage = source.Dosage
                .FormulationType = source.FormulationType
                .Frequency = source.Frequency
                .Instructions = source.Instructions
                .MIMSFormulationCode = source.MIMSFormulationCode
                .MIMSPackSizeCode = source.MIMSPackSizeCode
                .MIMSProductCode = source.MIMSProductCode
                .Name = source.Name
                .PBSCat = source.PBSCat
                .PBSType = source.PBSType
                .Qty = source.Qty
                .Regulation24 = source.Regulation24
                .Repeats = source.Repeats
                .Strength = source.Strength
                .MedType = source.MedType
                .AuthorityThisSession = source.AuthorityThisSession
                .Reference = source.Reference
                .OwnRxID = source.OwnRxID
                .IsS8 = source.IsS8
                .StrLnAuthorityThisSession = source.StrLnAuthorityThisSession
                .ItemGenericName = source.ItemGenericName
                .ItemGenericIntention = source.ItemGenericIntention
                .BrandSubstitutionNotAllowed = source.BrandSubstitutionNotAllowed
                .PbsCode = source.PbsCode
                .PbsManufacturerCode = source.PbsManufacturerCode
                .UnusualQtyFlag = source.UnusualQtyFlag
                .ItemBarcode = source.ItemBarcode
                .RouteAdministration = source.RouteAdministration
                .ScheduleNumber = source.ScheduleNumber
                .IsExtemp = source.IsExtemp
                .ExtemporaneousDescription = source.ExtemporaneousDescription
                .UnlistedItemRepatAuthority = source.UnlistedItemRepatAuthority
                .RepeatInterval = source.RepeatInterval
                .DoctorNotes = source.DoctorNotes
                .ReasonForPrescription = source.ReasonForPrescription
                .AuthRefNumber = source.AuthRefNumber
                .MaxQtyAuth = source.MaxQtyAuth
                .UseType = source.UseType
                .AllowBrandSubstitution = source.AllowBrandSubstitution
                .PrintBrandName = source.PrintBrandName
                .AMTTPP = source.AMTTPP
                .AMTMPP = source.AMTMPP
                .ControlledDrug = source.ControlledDrug
                .ActiveCompName = source.ActiveCompName
                .UnusualDoseFlag = source.UnusualDoseFlag
                .ReasonForPrescription = source.ReasonForPrescription
                .PrintName = source.PrintName
                .EndEdit()
            End With
        End If
    End Sub
#End Region 'Copy methods

#Region " Repeat Formatting "
    ''' <summary>
    ''' Shows repeats only when there is at least one. Example: Repeats = 3 gives "3", while 0, or
    ''' -1 when no part exists, gives "". The concatenation with "" turns the number into text.
    ''' </summary>
    Public ReadOnly Property RepeatsStr() As String Implements IMedication.RepeatsStr
        Get
            If Repeats > 0 Then
                Return "" & Repeats
            End If
            Return ""
        End Get
    End Property

#End Region 'Repeat Formatting

#Region " Interaction "

    ''' <summary>
    ''' Interaction data comes from the preferred part's InteractionObject, or -1 when the entry has
    ''' no part.
    ''' </summary>
    Public ReadOnly Property FormulationID() As Integer Implements IInteraction.FormulationID
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.InteractionObject.FormulationID
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.InteractionObject.FormulationID
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' Delegates the interaction lookup against I2 to the preferred part's InteractionObject. The
    ''' current medication is used only when there is no prescription item, and Nothing is returned
    ''' when there is neither.
    ''' </summary>
    Public Function GetInteractions(ByVal I2 As IInteraction) As MIMSInteractions Implements IInteraction.GetInteractions
        If mvarPrescriptionItem IsNot Nothing Then
            Return mvarPrescriptionItem.InteractionObject.GetInteractions(I2)
        ElseIf mvarCurrentMedication IsNot Nothing Then
            Return mvarCurrentMedication.InteractionObject.GetInteractions(I2)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Unlike the getters, this clears the interaction object on every part that exists. Neither
    ''' part is left holding a stale one.
    ''' </summary>
    Public Sub clearInteractionObject()
        If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.clearInteractionObject()
        If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.clearInteractionObject()
    End Sub

    ''' <summary>
    ''' Same part preference as FormulationID, with Nothing when there is no part.
    ''' </summary>
    Public ReadOnly Property IADatas() As IADatas Implements IInteraction.IADatas
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.InteractionObject.IADatas
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.InteractionObject.IADatas
            Return Nothing
        End Get
    End Property

#End Region 'Interaction

#Region "        Private member variables        "

    ''' <summary>
    ''' With no parts, the entry reports MedType.Product.
    ''' </summary>
    Public Property MedType() As MedType Implements IMedication.MedType
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.MedType
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.MedType
            Return MedType.Product
        End Get

        Set(ByVal value As MedType)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.MedType = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.MedType = value
            ' Like the other setters, this marks the entry dirty, so the "All" notification
            ' follows at EndEdit.
            mIsEditableDirty = True
        End Set
    End Property

    Public Property Reference() As String Implements IMedication.Reference
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.Reference
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.Reference
            Return ""
        End Get
        Set(ByVal value As String)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Reference = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.Reference = value
            ' This also marks the entry dirty, like MedType.
            mIsEditableDirty = True
        End Set
    End Property

#End Region 'Private member variables

#Region "         Public Methods          "

    ''' <summary>
    ''' Asks the prescription item, if any, to makeNew, whether or not the entry is regular. It then
    ''' deselects the entry through the Selected setter, so that setter's rules apply to whatever
    ''' state makeNew leaves. SelectedChanged fires only if the entry was selected.
    ''' </summary>
    Public Sub freshPresription() Implements IMedication.freshPresription
        If Me.PrescriptionItem IsNot Nothing Then
            If Not IsRegular Then
                Me.PrescriptionItem.makeNew()
            Else
                Me.PrescriptionItem.makeNew()
            End If
        End If
        Me.Selected = False
    End Sub

#End Region 'Public Methods

#Region "          Selected Changed"
    ''' <summary>
    ''' Raised by the Selected setter only when the value really changes.
    ''' </summary>
    Public Event SelectedChanged As EventHandler Implements IMedication.SelectedChanged
    Protected Sub OnSelectedChanged(ByVal e As EventArgs)
        RaiseEvent SelectedChanged(Me, e)
    End Sub
#End Region 'Selected Changed

#Region "       OwnRxID         "
    ' if OwnRxID <> -1 then this prescriptionitem has already been prescribed
    Public Property OwnRxId() As Integer Implements IMedication.OwnRxId
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.OwnRxID
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.OwnRxID
            Return -1
        End Get
        Set(ByVal value As Integer)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.OwnRxID = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.OwnRxID = value
            mIsEditableDirty = True
        End Set
    End Property

#End Region 'OwnRxID

#Region "       Is S8           "

    ''' <summary>
    ''' As with the other flags, a missing part reads as False.
    ''' </summary>
    Public Property IsS8() As Boolean Implements GPC.Interfaces.IMedication.IsS8
        Get
            If mvarPrescriptionItem IsNot Nothing Then Return mvarPrescriptionItem.IsS8
            If mvarCurrentMedication IsNot Nothing Then Return mvarCurrentMedication.IsS8
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.IsS8 = value
            If mvarCurrentMedication IsNot Nothing Then mvarCurrentMedication.IsS8 = value
            mIsEditableDirty = True
        End Set
    End Property

#End Region 'Is S8

#Region "       Prn             "
    ''' <summary>
    ''' Held on the entry itself, not only on a part, so it survives when the entry has no
    ''' prescription item.
    ''' </summary>
    Private mPrn As ProblemRelatedEncounter
    ''' <summary>
    ''' The setter pushes the value to a prescription item only if one exists at that moment. An
    ''' item attached later does not receive it through this property. Setting it does not mark the
    ''' entry dirty.
    ''' </summary>
    Public Property Prn() As ProblemRelatedEncounter Implements GPC.Interfaces.IMedication.Prn
        Get
            Return mPrn
        End Get
        Set(ByVal value As ProblemRelatedEncounter)
            mPrn = value
            If mvarPrescriptionItem IsNot Nothing Then mvarPrescriptionItem.Prn = mPrn
        End Set
    End Property
#End Region 'Prn

#Region "       PromptedForName"
    ''' <summary>
    ''' A plain flag kept only on this entry and never copied into either part.
    ''' </summary>
    Private _PromptedForName As Boolean
    ''' <summary>
    ''' Changing it neither marks the entry dirty nor raises PropertyChanged.
    ''' </summary>
    Public Property PromptedForName() As Boolean Implements GPC.Interfaces.IMedication.PromptedForName
        Get
            Return _PromptedForName
        End Get
        Set(ByVal value As Boolean)
            _PromptedForName = value
        End Set
    End Property
#End Region 'PromptedForName

End Class
