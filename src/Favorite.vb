' Holds one favorite record's fields in memory, tracks whether they changed, and supports the
' begin, cancel and end edit protocol that data-binding lists call through IEditableObject. Each
' property setter writes its backing field, raises both dirty flags, and then raises
' notifications: a per-property Changed event followed by PropertyChanged, sent through
' OnPropertyChangedMethod. BeginEdit copies every backing field into a second set of m-prefixed
' fields. CancelEdit then either restores that copy or, for an object never committed by EndEdit,
' raises RemoveMe. EndEdit commits and raises one PropertyChanged named All if anything changed.
' While an edit is open, PropertyChanged is held back, but the per-property events still fire.
Option Explicit

Imports System.Data.OleDb

''' <summary>
''' Two dirty flags run side by side. mvarIsDirty lasts until clearDirty and is what callers see
''' through isDirty. mIsEditableDirty is reset by each BeginEdit and only decides whether EndEdit
''' announces a change.
''' </summary>
Public Class Favorite

    Implements ComponentModel.IEditableObject

#Region " Variable Declarations "

    'local variable(s) to hold property value(s)


    '*****************************************************************
    'These properties were created based on the underlying data fields
    '*****************************************************************
    Private mvarID As Integer = -1 'local copy

    ''' <summary>
    ''' ID starts at -1 in both the live and the saved fields. The setter does nothing when given
    ''' the value it already holds, so assigning -1 to a fresh object leaves it clean.
    ''' </summary>
    Public Property ID() As Integer
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If mvarID <> value Then
                mvarID = value
                ' Both flags are set: isDirty reports the change to callers, and EndEdit knows to
                ' raise its All notice.
                mvarIsDirty = True
                mIsEditableDirty = True
                ' Raises IDChanged and then PropertyChanged for ID; the second is dropped while an
                ' edit is open.
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarName As String 'local copy
    ''' <summary>
    ''' StrComp with Binary comparison makes the check case-sensitive, so a change of letter case
    ''' alone counts as a change and marks the object dirty.
    ''' </summary>
    Public Property Name() As String
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            Name = mvarName
        End Get
        Set(ByVal value As String)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If StrComp(mvarName, value, CompareMethod.Binary) <> 0 Then
                mvarName = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty collection, so myRequests is not Nothing on a new object unless a caller
    ''' assigns Nothing.
    ''' </summary>
    Private mvarRequests As RequestsCollection = New RequestsCollection 'local copy
    Public Property myRequests() As RequestsCollection
        Get
            '*****************************************************************
            'Get template for User defined types
            '*****************************************************************
            myRequests = mvarRequests
        End Get
        Set(ByVal value As RequestsCollection)
            '*****************************************************************
            'Set template for User defined types
            '*****************************************************************
            mvarRequests = value
            ' Unlike the scalar setters there is no equality check here, so assigning the same
            ' collection again still marks the object dirty and raises myRequestsChanged.
            mvarIsDirty = True
            mIsEditableDirty = True
            OnmyRequestsChanged(EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other two collections this field has no initializer, so it stays Nothing until a
    ''' caller assigns it.
    ''' </summary>
    Private mvarRDRequests As RDItems 'local copy
    Public Property RDRequests() As RDItems
        Get
            '*****************************************************************
            'Get template for User defined types
            '*****************************************************************
            RDRequests = mvarRDRequests
        End Get
        Set(ByVal value As RDItems)
            '*****************************************************************
            'Set template for User defined types
            '*****************************************************************
            mvarRDRequests = value
            ' No equality check, as with myRequests: every assignment marks the object dirty and
            ' raises events.
            mvarIsDirty = True
            mIsEditableDirty = True
            OnRDRequestsChanged(EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty collection, like mvarRequests.
    ''' </summary>
    Private mvarInvs As InventoryCollection = New InventoryCollection 'local copy
    Public Property myInvs() As InventoryCollection
        Get
            '*****************************************************************
            'Get template for User defined types
            '*****************************************************************
            myInvs = mvarInvs
        End Get
        Set(ByVal value As InventoryCollection)
            '*****************************************************************
            'Set template for User defined types
            '*****************************************************************
            mvarInvs = value
            ' Every assignment counts as a change, even of the same collection.
            mvarIsDirty = True
            mIsEditableDirty = True
            OnmyInvsChanged(EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Dirty flag read through isDirty; only clearDirty and RestoreState lower it.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    ''' <summary>
    ''' True until the id constructor or clearNew runs; RestoreState can also put back the value
    ''' held at BeginEdit.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    Private mvarType As String 'local copy
    ''' <summary>
    ''' Same case-sensitive change check as Name.
    ''' </summary>
    Public Property Type() As String
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            Type = mvarType
        End Get
        Set(ByVal value As String)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If StrComp(mvarType, value, CompareMethod.Binary) <> 0 Then
                mvarType = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarNotes As String 'local copy
    Public Property Notes() As String
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            Notes = mvarNotes
        End Get
        Set(ByVal value As String)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If StrComp(mvarNotes, value, CompareMethod.Binary) <> 0 Then
                mvarNotes = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    Private mvarOtherNotes As String 'local copy
    Public Property OtherNotes() As String
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            OtherNotes = mvarOtherNotes
        End Get
        Set(ByVal value As String)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If StrComp(mvarOtherNotes, value, CompareMethod.Binary) <> 0 Then
                mvarOtherNotes = value
                mvarIsDirty = True
                mIsEditableDirty = True
                ' OtherNotes has no Changed event of its own; the setter goes straight to the
                ' PropertyChanged path, so handlers of the per-property events are not told of it.
                OnPropertyChangedMethod("OtherNotes")
            End If
        End Set
    End Property

    Private mvarSavedByCode As String 'local copy
    Public Property SavedByCode() As String
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            SavedByCode = mvarSavedByCode
        End Get
        Set(ByVal value As String)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If StrComp(mvarSavedByCode, value, CompareMethod.Binary) <> 0 Then
                mvarSavedByCode = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSavedByCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarShared As Boolean 'local copy
    ''' <summary>
    ''' The property is named isShared, while the field and event drop the prefix.
    ''' </summary>
    Public Property isShared() As Boolean
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            isShared = mvarShared
        End Get
        Set(ByVal value As Boolean)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If mvarShared <> value Then
                mvarShared = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSharedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarDeleted As Boolean 'local copy
    ''' <summary>
    ''' Setting Deleted only flips the flag and raises events; nothing here takes the object out of
    ''' any list.
    ''' </summary>
    Public Property Deleted() As Boolean
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            Deleted = mvarDeleted
        End Get
        Set(ByVal value As Boolean)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If mvarDeleted <> value Then
                mvarDeleted = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDeletedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private mvarOtherSetting As String 'local copy
    Public Property OtherSetting() As String
        Get
            '*****************************************************************
            'Get template for Value types
            '*****************************************************************
            OtherSetting = mvarOtherSetting
        End Get
        Set(ByVal value As String)
            '*****************************************************************
            'Set template for Value Types
            '*****************************************************************
            If StrComp(mvarOtherSetting, value, CompareMethod.Binary) <> 0 Then
                mvarOtherSetting = value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOtherSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    '*****************************************************************
    'These events are used by the IEditableObject Interface
    'and for general notification of value changes
    '*****************************************************************

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Central gate for PropertyChanged. While mIsEditing is True the notice is dropped, not
    ''' queued, so for a whole edit the only PropertyChanged a bound list gets is EndEdit's All
    ''' notice.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Public Event RemoveMe As EventHandler
    ''' <summary>
    ''' Raised by CancelEdit when an object that has never passed through EndEdit is cancelled, so
    ''' its listener can drop it.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps the name in PropertyChangedEventArgs so each On…Changed method and the OtherNotes
    ''' setter share the same editing check.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event IDChanged As EventHandler
    ''' <summary>
    ''' Per-property events are raised even during an edit, and always before the PropertyChanged
    ''' notice for the same property.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)

        OnPropertyChangedMethod("ID")
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event NameChanged As EventHandler
    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)

        OnPropertyChangedMethod("Name")
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event TypeChanged As EventHandler
    Protected Sub OnTypeChanged(ByVal e As EventArgs)
        RaiseEvent TypeChanged(Me, e)

        OnPropertyChangedMethod("Type")
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event NotesChanged As EventHandler
    Protected Sub OnNotesChanged(ByVal e As EventArgs)
        RaiseEvent NotesChanged(Me, e)

        OnPropertyChangedMethod("Notes")
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event SavedByCodeChanged As EventHandler
    Protected Sub OnSavedByCodeChanged(ByVal e As EventArgs)
        RaiseEvent SavedByCodeChanged(Me, e)

        OnPropertyChangedMethod("SavedByCode")
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event SharedChanged As EventHandler
    Protected Sub OnSharedChanged(ByVal e As EventArgs)
        RaiseEvent SharedChanged(Me, e)

        ' Reports the public property name isShared rather than the field name, so a binding that
        ' looks the property up by this name finds it.
        OnPropertyChangedMethod("isShared")
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event DeletedChanged As EventHandler
    Protected Sub OnDeletedChanged(ByVal e As EventArgs)
        RaiseEvent DeletedChanged(Me, e)

        OnPropertyChangedMethod("Deleted")
    End Sub
    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event myRequestsChanged As EventHandler
    Protected Sub OnmyRequestsChanged(ByVal e As EventArgs)
        RaiseEvent myRequestsChanged(Me, e)

        OnPropertyChangedMethod("myRequests")
    End Sub
    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event myInvsChanged As EventHandler
    Protected Sub OnmyInvsChanged(ByVal e As EventArgs)
        RaiseEvent myInvsChanged(Me, e)

        OnPropertyChangedMethod("myInvs")
    End Sub

    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event RDRequestsChanged As EventHandler
    Protected Sub OnRDRequestsChanged(ByVal e As EventArgs)
        RaiseEvent RDRequestsChanged(Me, e)

        OnPropertyChangedMethod("RDRequests")
    End Sub
    '*****************************************************************
    'Originaly created from the local variable statement
    '*****************************************************************
    Public Event OtherSettingChanged As EventHandler
    Protected Sub OnOtherSettingChanged(ByVal e As EventArgs)
        RaiseEvent OtherSettingChanged(Me, e)

        OnPropertyChangedMethod("OtherSetting")
    End Sub

#Region "Local variables for maintaining object state for IEditableObject"
    ''' <summary>
    ''' True between BeginEdit and the end of the edit. SaveState sets it; RestoreState,
    ''' CancelEdit's new-object branch and EndEdit clear it.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Starts True and only EndEdit clears it. It tells CancelEdit whether this object was ever
    ''' committed, independently of mvarIsNew.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' Per-edit change flag: reset at BeginEdit, set by every setter, and read by EndEdit.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    ''' <summary>
    ''' Copy of the backing fields, taken by SaveState and written back by RestoreState; outside an
    ''' edit it holds the last values taken.
    ''' </summary>
    Private mID As Integer = -1
    Private mName As String
    Private mType As String
    Private mNotes As String
    Private mSavedByCode As String
    Private mShared As Boolean
    Private mDeleted As Boolean
    ''' <summary>
    ''' SaveState replaces these starting collections on the first BeginEdit. RestoreState runs only
    ''' from CancelEdit after mIsEditing was set by SaveState, so these initial values are never
    ''' written back.
    ''' </summary>
    Private mRequests As New RequestsCollection
    Private mInvs As New InventoryCollection
    Private mIsDirty As Boolean = False
    Private mIsNew As Boolean = True
    Private mRDRequests As RDItems
    Private mOtherSetting As String
    Private mOtherNotes As String

#End Region

#End Region

#Region "IEditableObject Interface"
    ''' <summary>
    ''' A second BeginEdit during an open edit is ignored, so the copy from the first call is kept
    ''' and a cancel returns to that state.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            ' Cleared after the copy is taken, so only changes made during this edit decide
            ' whether EndEdit raises its notice.
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing outside an edit.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Example: create with New(), call BeginEdit, set Name to "A", then CancelEdit.
            ' mIsEditableNew is still True, so RemoveMe is raised and Name keeps "A" instead of
            ' being restored.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                ' Editing is closed by hand here because this branch skips RestoreState, which
                ' normally closes it.
                mIsEditing = False
            Else
                ' RestoreState writes the backing fields directly, so no Changed or
                ' PropertyChanged events are raised for the restored values.
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears mIsEditing before raising, and that order matters: OnPropertyChanged drops notices
    ''' while editing, so raising first would lose the All notice. Runs even when no edit is open.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        ' From here on, CancelEdit restores state instead of raising RemoveMe.
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' One notice named All stands in for the per-property PropertyChanged notices dropped
            ' during the edit.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
    End Sub

    ''' <summary>
    ''' Takes every backing field, including the dirty and new flags, so a cancel returns isDirty
    ''' and isNew to their values at BeginEdit.
    ''' </summary>
    Private Sub SaveState()
        ' Setting this first is what makes OnPropertyChanged start dropping notices and lets
        ' CancelEdit act.
        mIsEditing = True
        mID = mvarID
        mName = mvarName
        mType = mvarType
        mNotes = mvarNotes
        mSavedByCode = mvarSavedByCode
        mShared = mvarShared
        mDeleted = mvarDeleted
        ' The collections are copied by assignment, so a restore brings back whichever collection
        ' the field held at BeginEdit if a caller replaced it through the setter.
        mRequests = mvarRequests
        mInvs = mvarInvs
        mRDRequests = mvarRDRequests
        mOtherSetting = mvarOtherSetting
        mOtherNotes = mvarOtherNotes
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

    End Sub

    ''' <summary>
    ''' Mirror of SaveState, field for field, and it ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarName = mName
        mvarType = mType
        mvarNotes = mNotes
        mvarSavedByCode = mSavedByCode
        mvarShared = mShared
        mvarDeleted = mDeleted
        mvarRequests = mRequests
        mvarInvs = mInvs
        mvarIsDirty = mIsDirty
        mvarRDRequests = mRDRequests
        mvarOtherSetting = mOtherSetting
        mvarOtherNotes = mOtherNotes
        mvarIsNew = mIsNew

        mIsEditing = False
    End Sub

    '*****************************************************************
    'The most common method for creating a reference to a new object
    '*****************************************************************
    Public Sub New()
        ' Blank object: ID stays -1, and the object counts as new and not dirty.
        mvarIsNew = True
    End Sub

    Public Sub New(ByVal id As Integer)
        ' Goes through the ID setter, so any id other than -1 marks the object dirty. Example:
        ' New(5) gives isNew False and isDirty True, while New(-1) leaves isDirty False. No
        ' handler can be attached yet, so the IDChanged raised here reaches no one.
        Me.ID = id
        ' Set after the ID assignment, so the object is treated as existing rather than new.
        mvarIsNew = False
    End Sub

#End Region

#Region "Public Methods"
    '*****************************************************************
    'These routines will probably tend to be very specific to the
    'client / project.  However, following are several I have found
    'useful in Interface Programming.
    '*****************************************************************
    Public ReadOnly Property isNew() As Boolean
        Get
            isNew = mvarIsNew
        End Get
    End Property

    Public ReadOnly Property isDirty() As Boolean
        Get
            isDirty = mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Lowers only mvarIsNew. mIsEditableNew, which CancelEdit checks, is untouched, and only
    ''' EndEdit clears it.
    ''' </summary>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Resets only the dirty flag behind isDirty; mIsEditableDirty, which EndEdit uses, is left as
    ''' is.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub
#End Region

End Class
