Option Strict On
Option Explicit On 

Imports System.ComponentModel

''' <summary>
''' One address-book recipient of a copy of a request. The mvar fields hold the live values, and the
''' matching m fields hold the snapshot taken at BeginEdit for CancelEdit to restore.
''' </summary>
Public Class RequestCopy
    Implements IEditableObject

    Private mvarID As Integer = -1  'local copy
    Private mvarRequestID As Integer = -1  'local copy
    Private mvarAddBookID As Integer = -1 'local copy
    Private mvarDisplay As String 'local copy
    Private mvarIsDirty As Boolean = False  'local copy
    Private mvarIsNew As Boolean = True  'local copy

    ' primary key data
    Private mID As Integer = -1

    ' non key data
    Private mRequestID As Integer = -1
    Private mAddBookID As Integer = -1
    Private mDisplay As String
    Private mIsDirty As Boolean = False
    Private mIsNew As Boolean = True
    ' this flag indicates that changes have been made since BeginEdit
    Private mIsEditableDirty As Boolean = False
    Public Event PropertyChanged As PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    ' your business events, raised by public properties below
    Public Event IDChanged As EventHandler
    Public Event RequestIDChanged As EventHandler
    Public Event AddBookIDChanged As EventHandler
    Public Event DisplayNameChanged As EventHandler

    ' allow object to do BeginEdit...CancelEdit on itself
    'Syncronisation code to store object state at beginning of edit
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. While it is True, CancelEdit removes the object from its
    ''' list instead of restoring values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RequestID() As Integer
        Get
            Return mvarRequestID
        End Get
        Set(ByVal Value As Integer)
            If mvarRequestID <> Value Then
                mvarRequestID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRequestIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property DisplayName() As String
        Get
            Return mvarDisplay
        End Get
        Set(ByVal Value As String)
            ' This setter has no equality check, unlike the others, so assigning the same name
            ' still marks the object dirty and raises change events.
            mvarDisplay = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnDisplayNameChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property AddBookID() As Integer
        Get
            Return mvarAddBookID
        End Get
        Set(ByVal Value As Integer)
            If mvarAddBookID <> Value Then
                mvarAddBookID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAddBookIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    'Constructor
    Public Sub New()
    End Sub

    ''' <summary>
    ''' For a recipient that already exists: it keeps the given ID and is not new. The field is set
    ''' directly, so the object stays clean and no events are raised.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        Me.mvarID = id
        mvarIsNew = False
    End Sub

    'raise property changed event
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' While an edit is open, per-property notices are held back. EndEdit sends a single one
        ' for all properties instead.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    'raise a remove me event
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ' raise PropertyChanged for the named property
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    ' each business property event has its own protected 'raise' method
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnRequestIDChanged(ByVal e As EventArgs)
        RaiseEvent RequestIDChanged(Me, e)
        OnPropertyChangedMethod("RequestID")
    End Sub

    Protected Sub OnDisplayNameChanged(ByVal e As EventArgs)
        RaiseEvent DisplayNameChanged(Me, e)
        OnPropertyChangedMethod("DisplayName")
    End Sub

    Protected Sub OnAddBookIDChanged(ByVal e As EventArgs)
        RaiseEvent AddBookIDChanged(Me, e)
        OnPropertyChangedMethod("AddBookID")
    End Sub

    'make dirty
    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub

    Public Sub makeNew()
        mvarIsNew = True
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public ReadOnly Property isNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Changes the ID without marking the object dirty or raising events.
    ''' </summary>
    Friend Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub

#Region " IEditableObject Members "

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Repeated BeginEdit calls are ignored, so the snapshot from the first call is kept until
        ' EndEdit or CancelEdit.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A new object that was never committed is removed through RemoveMe rather than
            ' restored, and its fields keep the edited values.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs())
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Once mIsEditableNew is cleared, a later CancelEdit restores values instead of removing
        ' the object.
        mIsEditing = False
        mIsEditableNew = False

        ' raise event for grid binding
        If mIsEditableDirty Then
            ' send a default property changed event
            ' this affects all bound controls!
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Setting mIsEditing here also holds back PropertyChanged until the edit ends.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True

        ' Save the object state
        mID = mvarID
        mRequestID = mvarRequestID
        mAddBookID = mvarAddBookID
        mDisplay = mvarDisplay
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        ' their are no child records created in this object ever
        ' but if there are you need to save each child records state using
        ' a method on the child to save their state
    End Sub

    ''' <summary>
    ''' Puts back the snapshot and ends the edit. No change events are raised for the restored
    ''' values.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarRequestID = mRequestID
        mvarAddBookID = mAddBookID
        mvarDisplay = mDisplay
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
        ' their are no child records created in this object ever
        ' but if there are you need to restore each child records state using
        ' a method on the child
    End Sub

#End Region

End Class
