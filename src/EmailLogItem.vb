' Holds one email log record as a bindable object that tracks its own edits. Every property setter
' goes through [Set] or SetNullable, which store the value only when it changed, raise
' PropertyChanged and call RowUpdated. RowUpdated moves the row state from Unchanged to Modified
' and marks the current edit dirty. The IEditableObject methods share state with these setters:
' BeginEdit copies the fields into E_ shadow fields, CancelEdit either asks the listing to drop an
' item that never completed an edit or restores those copies, and EndEdit raises EditComplete when
' something changed. AcceptChanges resets the row state once changes are stored.
Imports System.ComponentModel
Imports GPC.Application.Common
Imports System.Runtime.Serialization

Partial Public Class EmailLogItem
    Implements INotifyPropertyChanged
    Implements IEditableObject

#Region "Private Members"
    Private _EmailLogId As Integer
    Private _EmailDate As Date
    Private _PatientId As Nullable(Of Integer)
    Private _PateintName As String
    Private _StaffId As Nullable(Of Integer)
    Private _StaffName As String
    Private _EmailFromToId As Nullable(Of Integer)
    Private _EmailFromToName As String
    Private _EmailIsPrimary As Boolean
    Private _EmailDirection As EmailDirection
    Private _EmailMsgType As EmailMsgType
    Private _EmailMsgControlId As String
    Private _CorrId As Nullable(Of Integer)
    Private _EmailStatus As EmailStatus
    Private _EmailPlacerOrderNo As String
    Private _EmailFilerOrderNo As String
    Private _EmailErrorMessage As String
    Private _EmailFilePath As String
    Private _LogDeleted As Boolean
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Empty constructor, so every field starts at its type default and the row state starts at
    ''' ObjectState's default value until SetAdded, SetModified, SetDelete or RowStateWCF assigns
    ''' it.
    ''' </summary>
    Sub New()

    End Sub
#End Region

#Region " Mark Delete/Modified "
    ''' <summary>
    ''' Single change-tracking field behind RowState and RowStateWCF, changed by the Set methods, by
    ''' RowUpdated and by AcceptChanges.
    ''' </summary>
    Private _RowState As GPC.Application.Common.ObjectState

    Private _ItemsDeleted As Boolean = False
    ''' <summary>
    ''' Does the same as the ItemsDeleted setter, but as a method call; neither raises
    ''' PropertyChanged nor touches the row state.
    ''' </summary>
    Public Sub SetItemsDeleted(ByVal deleted As Boolean)
        _ItemsDeleted = deleted
    End Sub
    Public Property ItemsDeleted() As Boolean
        Get
            Return _ItemsDeleted
        End Get
        Set(ByVal value As Boolean)
            _ItemsDeleted = value
        End Set
    End Property

    Private _DeleteComplete As Boolean
    ''' <summary>
    ''' Set to True only by AcceptChanges when it finds the row in the Deleted state; nothing in
    ''' this class clears it again.
    ''' </summary>
    Public Property DeleteComplete() As Boolean
        Get
            Return _DeleteComplete
        End Get
        Set(ByVal value As Boolean)
            _DeleteComplete = value
        End Set
    End Property

    Public Sub SetDelete()
        _RowState = ObjectState.Deleted
    End Sub

    Public Sub SetModified()
        _RowState = ObjectState.Modified
    End Sub

    Public Sub SetAdded()
        _RowState = ObjectState.Added
    End Sub

    ''' <summary>
    ''' Read-only view of the row state, excluded from data-contract serialization; RowStateWCF
    ''' exposes the same field with a setter.
    ''' </summary>
    <Runtime.Serialization.IgnoreDataMember()> _
    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState
        Get
            Return _RowState
        End Get
    End Property

    ' For WCF Use
    Public Property RowStateWCF() As GPC.Application.Common.ObjectState
        Get
            Return _RowState
        End Get
        Set(ByVal value As GPC.Application.Common.ObjectState)
            ' Writes the row state directly, without the Unchanged-to-Modified rule in RowUpdated
            ' and without raising PropertyChanged.
            _RowState = value
        End Set
    End Property

    ' This is called when any property changed is updated for a row
    Protected Sub RowUpdated()
        ' Only Unchanged is promoted, so an Added or Deleted row keeps that state when properties
        ' change afterwards.
        If _RowState = ObjectState.Unchanged Then
            _RowState = ObjectState.Modified
        End If
        ' This flag is what makes EndEdit raise EditComplete; SaveState, CancelEdit and EndEdit
        ' clear it.
        _IsEditableDirty = True
    End Sub

    ' This is called after updated the database with the changes
    Public Sub AcceptChanges()
        ' A deleted row is recorded as DeleteComplete before its state is reset, so after this
        ' call it reads as Unchanged with DeleteComplete True.
        If _RowState = ObjectState.Deleted Then
            DeleteComplete = True
        End If
        _RowState = ObjectState.Unchanged
    End Sub

#Region " Property Changed Helpers "
    ''' <summary>
    ''' Generic setter for non-Nullable fields. Equality is judged by ToString text, so for a
    ''' Boolean going from False to True the strings "False" and "True" differ and the change is
    ''' applied, while two values whose text matches count as unchanged.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Both Nothing: nothing to do. For value-type fields such as Integer or Date, Is Nothing
        ' is always False, so only strings can take this exit.
        If (src Is Nothing AndAlso value Is Nothing) Then Return
        ' The ToString comparison is reached only when both sides are non-Nothing, because OrElse
        ' stops at the first True clause and the both-Nothing case has already returned.
        If (src Is Nothing AndAlso Not value Is Nothing) OrElse _
            (value Is Nothing AndAlso Not src Is Nothing) OrElse _
            (src.ToString <> value.ToString) Then

            ' Assigning through ByRef writes straight into the backing field before listeners are
            ' told, so a PropertyChanged handler that reads the property sees the new value.
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        ' Nullable.Equals treats two Nothing values as equal and a value against Nothing as
        ' different, for example PatientId going from Nothing to 5 is a change.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Overridable so a derived class can react to or extend change notification; all property
    ''' setters reach it through [Set] or SetNullable.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propName))
    End Sub
#End Region
#End Region

#Region "Public Property"
    ''' <summary>
    ''' Each property below reads its backing field directly and writes through [Set] or
    ''' SetNullable, so an assignment of an equal value raises no event and leaves the row state
    ''' alone.
    ''' </summary>
    Public Property EmailLogId() As Integer
        Get
            Return _EmailLogId
        End Get
        Set(ByVal value As Integer)
            [Set](_EmailLogId, value, "EmailLogId")
        End Set
    End Property

    Public Property EmailDate() As Date
        Get
            Return _EmailDate
        End Get
        Set(ByVal value As Date)
            [Set](_EmailDate, value, "EmailDate")
        End Set
    End Property

    Public Property PatientId() As Nullable(Of Integer)
        Get
            Return _PatientId
        End Get
        Set(ByVal value As Nullable(Of Integer))
            [SetNullable](_PatientId, value, "PatientId")
        End Set
    End Property

    Public Property PateintName() As String
        Get
            Return _PateintName
        End Get
        Set(ByVal value As String)
            [Set](_PateintName, value, "PateintName")
        End Set
    End Property

    Public Property StaffId() As Nullable(Of Integer)
        Get
            Return _StaffId
        End Get
        Set(ByVal value As Nullable(Of Integer))
            [SetNullable](_StaffId, value, "StaffId")
        End Set
    End Property

    Public Property StaffName() As String
        Get
            Return _StaffName
        End Get
        Set(ByVal value As String)
            [Set](_StaffName, value, "StaffName")
        End Set
    End Property

    Public Property EmailFromToId() As Nullable(Of Integer)
        Get
            Return _EmailFromToId
        End Get
        Set(ByVal value As Nullable(Of Integer))
            [SetNullable](_EmailFromToId, value, "EmailFromToId")
        End Set
    End Property

    Public Property EmailFromToName() As String
        Get
            Return _EmailFromToName
        End Get
        Set(ByVal value As String)
            [Set](_EmailFromToName, value, "EmailFromToName")
        End Set
    End Property

    Public Property EmailIsPrimary() As Boolean
        Get
            Return _EmailIsPrimary
        End Get
        Set(ByVal value As Boolean)
            [Set](_EmailIsPrimary, value, "EmailIsPrimary")
        End Set
    End Property

    Public Property EmailDirection() As EmailDirection
        Get
            Return _EmailDirection
        End Get
        Set(ByVal value As EmailDirection)
            [Set](_EmailDirection, value, "EmailDirection")
        End Set
    End Property

    Public Property EmailMsgType() As EmailMsgType
        Get
            Return _EmailMsgType
        End Get
        Set(ByVal value As EmailMsgType)
            [Set](_EmailMsgType, value, "EmailMsgType")
        End Set
    End Property

    Public Property EmailMsgControlId() As String
        Get
            Return _EmailMsgControlId
        End Get
        Set(ByVal value As String)
            [Set](_EmailMsgControlId, value, "EmailMsgControlId")
        End Set
    End Property

    Public Property CorrId() As Nullable(Of Integer)
        Get
            Return _CorrId
        End Get
        Set(ByVal value As Nullable(Of Integer))
            [SetNullable](_CorrId, value, "CorrId")
        End Set
    End Property

    Public Property EmailStatus() As EmailStatus
        Get
            Return _EmailStatus
        End Get
        Set(ByVal value As EmailStatus)
            [Set](_EmailStatus, value, "EmailStatus")
        End Set
    End Property

    Public Property EmailPlacerOrderNo() As String
        Get
            Return _EmailPlacerOrderNo
        End Get
        Set(ByVal value As String)
            [Set](_EmailPlacerOrderNo, value, "EmailPlacerOrderNo")
        End Set
    End Property

    Public Property EmailFilerOrderNo() As String
        Get
            Return _EmailFilerOrderNo
        End Get
        Set(ByVal value As String)
            [Set](_EmailFilerOrderNo, value, "EmailFilerOrderNo")
        End Set
    End Property

    Public Property EmailErrorMessage() As String
        Get
            Return _EmailErrorMessage
        End Get
        Set(ByVal value As String)
            [Set](_EmailErrorMessage, value, "EmailErrorMessage")
        End Set
    End Property

    Public Property EmailFilePath() As String
        Get
            Return _EmailFilePath
        End Get
        Set(ByVal value As String)
            [Set](_EmailFilePath, value, "EmailFilePath")
        End Set
    End Property

    Public Property LogDeleted() As Boolean
        Get
            Return _LogDeleted
        End Get
        Set(ByVal value As Boolean)
            [Set](_LogDeleted, value, "LogDeleted")
        End Set
    End Property

#End Region

#Region "Object Events for WCF Usability"
    ' When a Property is changed
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ' Called when the object must be removed from the listing
    Public Event RemoveMe As EventHandler

    ' Called when a Edit has been completed and the Listing must be resorted
    Public Event EditComplete As EventHandler

#End Region

#Region "Class Properties"
    ' IEditableObject private Members
    Private _IsEditing As Boolean
    ''' <summary>
    ''' Starts True, so CancelEdit on an item that has not yet finished an edit raises RemoveMe
    ''' instead of restoring values; EndEdit sets it to False.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    Private _IsEditableDirty As Boolean

    ' IEditableObject Routines
    <Runtime.Serialization.IgnoreDataMember()> _
    Private ReadOnly Property IsEditing() As Boolean
        Get
            Return _IsEditing
        End Get
    End Property

    <Runtime.Serialization.IgnoreDataMember()> _
    Private ReadOnly Property IsEditableNew() As Boolean
        Get
            Return _IsEditableNew
        End Get
    End Property

#End Region

#Region "Object Functions "

    ' Called When an Edit Starts on the Object
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A nested BeginEdit does not take a new snapshot, so CancelEdit restores the values from
        ' the first BeginEdit of the edit session.
        If Not _IsEditing Then SaveState()
        _IsEditing = True
    End Sub

    ' Called When an Edit is Cancelled on the Object
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        ' A new item is removed rather than rolled back; removing it from the listing is left to
        ' whoever handles RemoveMe.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            ' Restoring runs through the public setters, so every field that differs raises
            ' PropertyChanged and can move an Unchanged row to Modified.
            RestoreState()
            _IsEditing = False
        End If
        ' Remove Dirty Flag
        _IsEditableDirty = False
    End Sub

    ' Called When an Edit is Completed on the Object
    Public Sub EndEdit() Implements IEditableObject.EndEdit
        ' EditComplete fires only when a setter changed a value since the last SaveState, so an
        ' edit that stored only equal values does not trigger the resort.
        _IsEditing = False
        ' If Object was dirty then start EditCompleteEvent
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        ' Remove Dirty Flag
        _IsEditableDirty = False
        ' Remover New Editable Flag
        _IsEditableNew = False
    End Sub

    ' Before the Edit has Started make a copy of the Editable Members
    Private E_EmailLogId As Integer
    Private E_EmailDate As Date
    Private E_PatientId As Nullable(Of Integer)
    Private E_PateintName As String
    Private E_StaffId As Nullable(Of Integer)
    Private E_StaffName As String
    Private E_EmailFromToId As Nullable(Of Integer)
    Private E_EmailFromToName As String
    ''' <summary>
    ''' Declared as String although the field is Boolean, so SaveState stores the text True or False
    ''' and RestoreState converts it back through an implicit conversion.
    ''' </summary>
    Private E_EmailIsPrimary As String
    Private E_EmailDirection As EmailDirection
    Private E_EmailMsgType As EmailMsgType
    Private E_EmailMsgControlId As String
    Private E_CorrId As Nullable(Of Integer)
    Private E_EmailStatus As EmailStatus
    Private E_EmailPlacerOrderNo As String
    Private E_EmailFilerOrderNo As String
    Private E_EmailErrorMessage As String
    Private E_EmailFilePath As String
    Private E_LogDeleted As Boolean
    ''' <summary>
    ''' Overridable so a derived class with extra fields can save them too; it needs a matching
    ''' RestoreState override.
    ''' </summary>
    Protected Overridable Sub SaveState()
        E_EmailLogId = _EmailLogId
        E_EmailDate = _EmailDate
        E_PatientId = _PatientId
        E_PateintName = _PateintName
        E_StaffId = _StaffId
        E_StaffName = _StaffName
        E_EmailFromToId = _EmailFromToId
        E_EmailFromToName = _EmailFromToName
        E_EmailIsPrimary = _EmailIsPrimary
        E_EmailDirection = _EmailDirection
        E_EmailMsgType = _EmailMsgType
        E_EmailMsgControlId = _EmailMsgControlId
        E_CorrId = _CorrId
        E_EmailStatus = _EmailStatus
        E_EmailPlacerOrderNo = _EmailPlacerOrderNo
        E_EmailFilerOrderNo = _EmailFilerOrderNo
        E_EmailErrorMessage = _EmailErrorMessage
        E_EmailFilePath = _EmailFilePath
        E_LogDeleted = _LogDeleted
        ' Clearing the dirty flag here means only changes made after the snapshot make EndEdit
        ' raise EditComplete.
        _IsEditableDirty = False
    End Sub

    ' Restore the State from the object
    Protected Overridable Sub RestoreState()
        ' The order of the assignments doesn't matter to the values, but each one may raise its
        ' own PropertyChanged, so listeners see one notification per restored field that differs.
        EmailLogId = E_EmailLogId
        EmailDate = E_EmailDate
        PatientId = E_PatientId
        PateintName = E_PateintName
        StaffId = E_StaffId
        StaffName = E_StaffName
        EmailFromToId = E_EmailFromToId
        EmailFromToName = E_EmailFromToName
        EmailIsPrimary = E_EmailIsPrimary
        EmailDirection = E_EmailDirection
        EmailMsgType = E_EmailMsgType
        EmailMsgControlId = E_EmailMsgControlId
        CorrId = E_CorrId
        EmailStatus = E_EmailStatus
        EmailPlacerOrderNo = E_EmailPlacerOrderNo
        EmailFilerOrderNo = E_EmailFilerOrderNo
        EmailErrorMessage = E_EmailErrorMessage
        EmailFilePath = E_EmailFilePath
        LogDeleted = E_LogDeleted
        ' Cleared last because the setters above set it again through RowUpdated whenever they
        ' restored a differing value.
        _IsEditableDirty = False
    End Sub

#End Region
End Class
