' Holds one specialty's ID, name, code and code type as a bindable object that tracks its own
' changes. Every property setter goes through [Set], which stores a value only when it differs,
' then raises PropertyChanged and marks the row modified and the edit dirty. BeginEdit snapshots
' the fields. CancelEdit restores them, or asks to be removed if the object was never committed.
' EndEdit raises EditComplete only when something changed.
Imports HWSCommon
Imports System.ComponentModel
Imports GPC.Application.Common


Public Class Specialty
    Implements INotifyPropertyChanged, IEditableObject
    Implements GPC.Application.Common.IHDataObject
    Implements ISpecialty

#Region "Public properties"

    Private _ID As Int32
    Private _SpecialtyName As String
    Private _SpecialtyCode As String
    Private _SpecialtyCodeType As String

    Public Sub SetDelete() Implements GPC.Application.Common.IHDataObject.SetDelete
        _RowState = ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements GPC.Application.Common.IHDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements GPC.Application.Common.IHDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub

    Private _RowState As GPC.Application.Common.ObjectState

    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState Implements GPC.Application.Common.IHDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property
    ' // updates row state
    Protected Sub RowUpdated()
        ' Added and Deleted rows keep their state, so a new row stays Added through edits; only
        ' Unchanged becomes Modified.
        If _RowState = ObjectState.Unchanged Then
            _RowState = ObjectState.Modified
        End If
        _IsEditableDirty = True
    End Sub
    ''' <summary>
    ''' Only the row state is reset here; the edit flags and the snapshot are left as they are.
    ''' </summary>
    Public Sub AcceptChanges() Implements GPC.Application.Common.IHDataObject.AcceptChanges
        _RowState = ObjectState.Unchanged
    End Sub
    ''' <summary>
    ''' Values are compared by ToString. Setting ID to 5 over 5 does nothing, while 5 over 6 raises
    ''' PropertyChanged("ID"). A Nothing on one side only always counts as a change, and Nothing
    ''' over Nothing is ignored.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)

        If src Is Nothing Then
            If value Is Nothing Then
                Return
            Else
                src = value
                OnPropertyChanged(propName)
                RowUpdated()
            End If
        ElseIf value Is Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        Else
            If src.ToString() <> value.ToString() Then
                src = value
                OnPropertyChanged(propName)
                RowUpdated()
            End If
        End If
    End Sub


    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub


    Public Property ID() As Int32 Implements ISpecialty.ID
        Set(ByVal Value As Int32)
            [Set](Of Int32)(_ID, Value, "ID")
        End Set
        Get
            Return _ID
        End Get
    End Property

    Public Property SpecialtyName() As String Implements ISpecialty.SpecialtyName
        Set(ByVal Value As String)
            [Set](Of String)(_SpecialtyName, Value, "SpecialtyName")
        End Set
        Get
            Return _SpecialtyName
        End Get
    End Property

    Public Property SpecialtyCode() As String Implements ISpecialty.SpecialtyCode
        Set(ByVal Value As String)
            [Set](Of String)(_SpecialtyCode, Value, "SpecialtyCode")
        End Set
        Get
            Return _SpecialtyCode
        End Get
    End Property

    Public Property SpecialtyCodeType() As String Implements ISpecialty.SpecialtyCodeType
        Set(ByVal Value As String)
            [Set](Of String)(_SpecialtyCodeType, Value, "SpecialtyCodeType")
        End Set
        Get
            Return _SpecialtyCodeType
        End Get
    End Property


#End Region

#Region "HDataObject Members"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Event RemoveMe As System.EventHandler Implements GPC.Application.Common.IHDataObject.RemoveMe
    Event EditComplete As System.EventHandler Implements GPC.Application.Common.IHDataObject.EditComplete

    Private _IsEditing As Boolean
    Private ReadOnly Property IsEditing() As Boolean Implements GPC.Application.Common.IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    Private _IsEditableNew As Boolean = True
    Private ReadOnly Property IsEditableNew() As Boolean Implements GPC.Application.Common.IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    Private _IsEditableDirty As Boolean
    ' // marks object as being edited
    Public Sub BeginEdit() Implements GPC.Application.Common.IHDataObject.BeginEdit
        ' Only the first BeginEdit takes a snapshot, so repeated calls during one edit keep the
        ' state from before it began.
        If Not _IsEditing Then
            SaveState()
        End If
        _IsEditing = True
    End Sub
    ' // announces cancelation of edit
    Public Sub CancelEdit() Implements GPC.Application.Common.IHDataObject.CancelEdit
        ' _IsEditableNew starts True and is cleared only by EndEdit. Cancelling before the first
        ' EndEdit therefore raises RemoveMe and restores nothing, even if BeginEdit was never
        ' called.
        If _IsEditableNew Then
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        ElseIf _IsEditing Then
            ' RestoreState writes through the property setters, so each field that differs raises
            ' PropertyChanged and turns an Unchanged row into Modified.
            RestoreState()
            _IsEditing = False
        End If
        _IsEditableDirty = False
    End Sub
    ' // announces end of edit
    Public Sub EndEdit() Implements GPC.Application.Common.IHDataObject.EndEdit
        _IsEditing = False
        ' EditComplete fires only if a setter changed a value since the last snapshot or cancel.
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    Private E_ID As Int32
    Private E_SpecialtyName As String
    Private E_SpecialtyCode As String
    Private E_SpecialtyCodeType As String


    ' // creates a snapshot of this object's state
    Protected Overridable Sub SaveState()
        E_ID = _ID
        E_SpecialtyName = _SpecialtyName
        E_SpecialtyCode = _SpecialtyCode
        E_SpecialtyCodeType = _SpecialtyCodeType

        ' Clearing the flag here means EndEdit reports only changes made after BeginEdit.
        _IsEditableDirty = False
    End Sub
    ' // restores this object's state to previous snapshot
    Protected Overridable Sub RestoreState()
        ID = E_ID
        SpecialtyName = E_SpecialtyName
        SpecialtyCode = E_SpecialtyCode
        SpecialtyCodeType = E_SpecialtyCodeType


        _IsEditableDirty = False
    End Sub

#End Region

End Class
