' Represents a staff member's named link (URL, name, shared flag) that can be edited with change
' tracking. Each setter acts only when the value really changes: it sets both the persistent dirty
' flag and the edit-session dirty flag, then raises the property's own Changed event followed by
' PropertyChanged. BeginEdit snapshots every field, and PropertyChanged is held back while the
' edit is open. EndEdit commits with a single "All" notification if anything changed. CancelEdit
' either raises RemoveMe for an item that was never committed or puts the snapshot back.
' clearDirty and clearNew let code in the same assembly reset the flags.
Imports HWSCommon
Imports System.ComponentModel

Public Class ResourceLink
    Implements IEditableObject

#Region "Members"
    Private mvarID As Integer
    Private mvarStaffID As Integer
    Private mvarURL As String
    Private mvarName As String
    Private mvarIsShared As Boolean
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True and is cleared only through clearNew.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Snapshot copies filled by SaveState and written back by RestoreState.
    ''' </summary>
    Private mID As Integer
    Private mStaffID As Integer
    Private mURL As String
    Private mName As String
    Private mIsShared As Boolean
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    ''' <summary>
    ''' Records changes within the current edit session only; BeginEdit and EndEdit reset it, while
    ''' mvarIsDirty stays set until clearDirty.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Public Event PropertyChanged As PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event StaffIDChanged As EventHandler
    Public Event URLChanged As EventHandler
    Public Event NameChanged As EventHandler
    Public Event IsSharedChanged As EventHandler

    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, which decides whether CancelEdit removes the item or
    ''' restores it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

#End Region

#Region "Constructor"
#End Region

#Region "Properties"
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get

        Set(ByVal Value As Integer)
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property StaffID() As Integer
        Get
            Return mvarStaffID
        End Get

        Set(ByVal Value As Integer)
            If mvarStaffID <> Value Then
                mvarStaffID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffIDChanged(EventArgs.Empty)

            End If

        End Set
    End Property

    Public Property URL() As String
        Get
            Return mvarURL
        End Get

        Set(ByVal Value As String)
            ' VB string comparison treats Nothing as equal to "", so replacing Nothing with ""
            ' does not mark the link dirty.
            If mvarURL <> Value Then
                mvarURL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnURLChanged(EventArgs.Empty)

            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get

        Set(ByVal Value As String)
            If mvarName <> Value Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public Property IsShared() As Boolean
        Get
            Return mvarIsShared
        End Get

        Set(ByVal Value As Boolean)
            If mvarIsShared <> Value Then
                mvarIsShared = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsSharedChanged(EventArgs.Empty)
            End If

        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get

    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get

    End Property

#End Region

#Region "Event Firing"
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' Only the general notification is suppressed during an edit; the per-property events such
        ' as URLChanged still fire.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "Property Changed Events"

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnStaffIDChanged(ByVal e As EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        OnPropertyChangedMethod("StaffID")
    End Sub

    Protected Sub OnURLChanged(ByVal e As EventArgs)
        RaiseEvent URLChanged(Me, e)
        OnPropertyChangedMethod("URL")
    End Sub

    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Protected Sub OnIsSharedChanged(ByVal e As EventArgs)
        RaiseEvent IsSharedChanged(Me, e)
        OnPropertyChangedMethod("IsShared")
    End Sub


#End Region

#End Region

    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#Region "IEditableObject Interface"
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A repeated BeginEdit while editing is ignored, so the snapshot from the first call is
        ' kept.
        If Not mIsEditing Then
            ' Save this object's current state.
            SaveState()

            ' Start tracking changes.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' CancelEdit with no open edit does nothing.
        If mIsEditing Then
            ' A never-committed item is discarded through its owner instead of being restored, so
            ' its field values are left as they are.
            If mIsEditableNew Then
                ' Fire the RemoveMe event so the collection removes this object.
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' Restore the object's state to what it was when BeginEdit was called.
                RestoreState()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears the editing and new flags even if BeginEdit was never called.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' One "All" notification stands in for every change held back during the edit.
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True

        mID = mvarID
        mStaffID = mvarStaffID
        mURL = mvarURL
        mName = mvarName
        mIsShared = mvarIsShared
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

    End Sub

    ''' <summary>
    ''' Writes fields directly, so restoring raises no Changed events.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarStaffID = mStaffID
        mvarURL = mURL
        mvarName = mName
        mvarIsShared = mIsShared
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region

    ''' <summary>
    ''' Declared without a return type, so the Boolean comes back boxed as Object. A valid link
    ''' needs a non-blank name and URL (Trim turns Nothing into "") and a StaffID above zero;
    ''' StaffID 0, for example, fails.
    ''' </summary>
    Public Function IsValid()
        Dim ret As Boolean = True
        If Trim(Me.Name) = "" Then
            ret = False
        End If
        If Trim(Me.URL) = "" Then
            ret = False
        End If
        If Me.StaffID <= 0 Then
            ret = False
        End If
        Return ret
    End Function

End Class
