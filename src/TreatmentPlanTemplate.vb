' Holds one template treatment plan's fields along with the bookkeeping a data-bound object needs.
' Setters go through [Set] or SetNullable, which raise PropertyChanged and call RowUpdated only
' when the value actually changes, and RowUpdated moves a Clean row to Modified. BeginEdit
' snapshots the scalar fields into the E_ fields. CancelEdit either restores that snapshot or, for
' an object never committed by EndEdit, raises RemoveMe; EndEdit raises EditComplete when
' something changed during the edit.
Imports GPC.Application.Common
Imports System.ComponentModel

Partial Public Class TreatmentPlanTemplate
    Implements INotifyPropertyChanged, IEditableObject, GPC.Application.Common.IHDataObject

#Region "Private Members"
    Private _ID As Integer
    Private _Name As String
    Private _CreateDate As Nullable(Of DateTime)
    Private _Deleted As Boolean
    Private _Visits As HList(Of VisitTemplate) = New HList(Of VisitTemplate)()

#End Region


#Region "RowState Behavior"
    Public Sub SetDelete() Implements IHDataObject.SetDelete
        _RowState = ObjectState.Deleted
    End Sub
    
    Public Sub SetModified() Implements IHDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub
    
    Public Sub SetAdded() Implements IHDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub
    
    Private _RowState As ObjectState
    Public ReadOnly Property RowState() As ObjectState Implements IHDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property
    
    ''' <summary>
    ''' Added and Deleted stay as they are; only Clean becomes Modified. The dirty flag is set every
    ''' time, so the next EndEdit raises EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()
        If Me._RowState = ObjectState.Clean Then 
            Me._RowState = ObjectState.Modified
        End If
        Me._IsEditableDirty = True
    End Sub
    
    Public Sub AcceptChanges() Implements IHDataObject.AcceptChanges
        Me._RowState = ObjectState.Clean
    End Sub
#End Region

#Region "Set Behavior"
    ''' <summary>
    ''' Compares by ToString, so for value types the Nothing branches never match, and setting ID
    ''' from 5 to 5 raises nothing. For strings, Nothing and "" count as different: src Nothing with
    ''' value "" takes the second branch and marks the row changed.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal [value] As TField, ByVal propName As String)
        If src Is Nothing AndAlso [value] Is Nothing Then

        ElseIf src Is Nothing AndAlso [value] IsNot Nothing Then
            src = [value]
            OnPropertyChanged(propName)
            RowUpdated()
        
        ElseIf [value] Is Nothing AndAlso src IsNot Nothing Then
            src = [value]
            OnPropertyChanged(propName)
            RowUpdated()
        
        ElseIf [src].ToString <> [value].ToString Then
            src = [value]
            OnPropertyChanged(propName)
            RowUpdated()
        
        End If
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

#End Region

#Region "Object Properties"
    
    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal [Value] As Integer)
            [Set](Of Integer)(_ID, [Value], "ID")
        End Set
    End Property
    
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal [Value] As String)
            [Set](Of String)(_Name, [Value], "Name")
        End Set
    End Property
    
    ''' <summary>
    ''' The &amp; operator treats a Nothing Name as an empty string, giving just "Treatment: ".
    ''' </summary>
    Public ReadOnly Property GridName() As String
        Get
            Return "Treatment: " & Me.Name
        End Get
    End Property

    Public Property CreateDate() As Nullable(Of DateTime)
        Get
            Return _CreateDate
        End Get
        Set(ByVal [Value] As Nullable(Of DateTime))
            [SetNullable](Of DateTime)(_CreateDate, [Value], "CreateDate")
        End Set
    End Property

    Public Property Deleted() As Boolean
        Get
            Return _Deleted
        End Get
        Set(ByVal [Value] As Boolean)
            [Set](Of Boolean)(_Deleted, [Value], "Deleted")
        End Set
    End Property

#End Region

#Region "Exposed Events"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event RemoveMe As EventHandler Implements IHDataObject.RemoveMe
    Public Event EditComplete As EventHandler Implements IHDataObject.EditComplete

#End Region

#Region "IEditableObject Implementation"
    Private _IsEditing As Boolean
    Private _IsEditableNew As Boolean = True
    Private _IsEditableDirty As Boolean
    Private ReadOnly Property IsEditing() As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property
    Private ReadOnly Property IsEditableNew() As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property
    
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' Only the first BeginEdit takes a snapshot, so nested calls keep the values from before
        ' the outer edit began.
        If (Not Me._IsEditing) Then
            SaveState()
        End If
        Me._IsEditing = True
    End Sub
    
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        ' A new object is not rolled back; instead RemoveMe asks listeners to drop it.
        ' _IsEditableNew starts True, and only EndEdit clears it.
        If Me._IsEditableNew Then
            raiseEvent RemoveMe(me, EventArgs.Empty)
        ElseIf Me._IsEditing Then
            RestoreState()
            Me._IsEditing = False
        End If
        Me._IsEditableDirty = False
    End Sub
    
    Public Sub EndEdit() Implements IEditableObject.EndEdit
        Me._IsEditing = False
        If Me._IsEditableDirty Then
            raiseEvent EditComplete(me, EventArgs.Empty)
        End If
        Me._IsEditableDirty = False
        ' After the first EndEdit, later cancels restore the snapshot instead of raising RemoveMe.
        Me._IsEditableNew = False
    End Sub
    
    
    Dim E_ID As Integer
    Dim E_Name As String
    Dim E_CreateDate As Nullable(Of DateTime)
    Dim E_Deleted As Boolean
    
    Protected Overridable Sub SaveState()
        E_ID = Me._ID
        E_Name = Me._Name
        E_CreateDate = Me._CreateDate
        E_Deleted = Me._Deleted
        Me._IsEditableDirty = False
    End Sub
    
    ''' <summary>
    ''' Restores through the properties rather than the fields, so each value that differs from the
    ''' snapshot raises PropertyChanged and goes through RowUpdated, which can turn a Clean row
    ''' Modified. Visits are not part of the snapshot.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        ID = E_ID
        Name = E_Name
        CreateDate = E_CreateDate
        Deleted = E_Deleted
        Me._IsEditableDirty = False
    End Sub
#End Region

#Region "Child Collections Exposed As IList And specific SubClass"

    ''' <summary>
    ''' Visits and VisitsList return the same list instance, so a change made through either one is
    ''' seen through both.
    ''' </summary>
    Public ReadOnly Property Visits() As System.Collections.IList
        Get
            Return _Visits
        End Get
    End Property

    Public ReadOnly Property VisitsList() As HList(Of VisitTemplate)
        Get
            Return _Visits
        End Get
    End Property
#End Region
    

#Region "Child Collections Dirty Tracking"
    Private _VisitsDirty As Boolean
    ''' <summary>
    ''' Plain flag: setting it raises no PropertyChanged and leaves RowState unchanged.
    ''' </summary>
    Public Property VisitsDirty() as Boolean
        Get
            Return _VisitsDirty
        End Get
        Set
            _VisitsDirty = value
        End Set
    End Property
#End Region
End Class
