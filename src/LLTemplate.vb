' Holds one bill template (ID, staff ID, name, default flag and a data string) as a bindable
' object that tracks whether it is new or changed and supports edit transactions. Each setter
' stores a value only when it differs, sets the dirty flags, and raises its own Changed event
' followed by PropertyChanged. BeginEdit snapshots every field into the m-prefixed copies.
' CancelEdit either copies them back or, on an item that has never finished an edit, raises
' RemoveMe so the owning list drops it. PropertyChanged is held back while an edit is open, and
' EndEdit replaces it with one "All" notification if anything changed.
Imports System.ComponentModel

Public Class LLTemplate
    Implements IEditableObject

    ''' <summary>
    ''' Current values: the properties return these and the setters write them.
    ''' </summary>
    Private mvarID As Integer
    Private mvarStaffID As Integer
    Private mvarTemplateName As String
    Private mvarIsDefault As Boolean
    Private mvarData As String

    ''' <summary>
    ''' Flags that callers see as IsDirty and IsNew; IsNew starts True and only clearNew or
    ''' RestoreState changes it.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Snapshot taken by SaveState at BeginEdit and copied back by RestoreState on CancelEdit; it
    ''' has no meaning outside an open edit.
    ''' </summary>
    Private mID As Integer
    Private mStaffID As Integer
    Private mTemplateName As String
    Private mIsDefault As Boolean
    Private mData As String


    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    ''' <summary>
    ''' Every setter that changes a value sets this flag, and BeginEdit and EndEdit clear it. At
    ''' EndEdit it therefore tells whether any field changed during the edit.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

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


    Public Property TemplateName() As String
        Get
            Return mvarTemplateName
        End Get
        Set(ByVal Value As String)
            ' StrComp returns -1, 0 or 1, and any nonzero result counts as True, so the body runs
            ' only on a difference. With Text the comparison ignores case, so renaming "Invoice"
            ' to "INVOICE" stores nothing and raises no event.
            If StrComp(mvarTemplateName, Value, CompareMethod.Text) Then
                mvarTemplateName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTemplateNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property IsDefault() As Boolean
        Get
            Return mvarIsDefault
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsDefault <> Value Then
                mvarIsDefault = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsDefaultChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Data() As String
        Get
            Return mvarData
        End Get
        Set(ByVal Value As String)
            ' Unlike TemplateName, this uses a Binary comparison, so a change only in case is
            ' stored and marks the object dirty.
            If StrComp(mvarData, Value, CompareMethod.Binary) Then
                mvarData = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDataChanged(EventArgs.Empty)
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

    '' DataBinding Needs
    Friend Sub clearDirty()
        ' Friend, so code outside the assembly cannot reset the flags; the data layer calls
        ' clearDirty and clearNew after loading a row and after saving.
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    'Events
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler

#Region "Event Verifiers"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' EVENTS
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected Overloads Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, PropertyChanged is suppressed but the per-property Changed events
        ' still fire; EndEdit raises a single "All" notification instead.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Overloads Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event IDChanged As EventHandler
    ''' <summary>
    ''' Each OnXChanged raises the property's own event first and then PropertyChanged with the
    ''' property's name. LLTemplates turns that into a ListChanged ItemChanged for this item.
    ''' </summary>
    Protected Overloads Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Public Event StaffIDChanged As EventHandler
    Protected Overloads Sub OnStaffIDChanged(ByVal e As EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        OnPropertyChangedMethod("StaffID")
    End Sub
    Public Event TemplateNameChanged As EventHandler
    Protected Overloads Sub OnTemplateNameChanged(ByVal e As EventArgs)
        RaiseEvent TemplateNameChanged(Me, e)
        OnPropertyChangedMethod("TemplateName")
    End Sub

    Public Event IsDefaultChanged As EventHandler
    Protected Overloads Sub OnIsDefaultChanged(ByVal e As EventArgs)
        RaiseEvent IsDefaultChanged(Me, e)
        OnPropertyChangedMethod("IsDefault")
    End Sub

    Public Event DataChanged As EventHandler
    Protected Overloads Sub OnDataChanged(ByVal e As EventArgs)
        RaiseEvent DataChanged(Me, e)
        OnPropertyChangedMethod("Data")
    End Sub

    '' Implements IEditableObject
    Private mIsEditing As Boolean
    ''' <summary>
    ''' True until the first EndEdit. A CancelEdit while it is still true means the item was never
    ''' committed, so the item asks to be removed rather than rolled back; loaded items pass through
    ''' EndEdit in populateTemplate and so are rolled back.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit is ignored, so the snapshot keeps the values from
        ' the first call.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub
    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If mIsEditing Then
            ' For a never-committed item, RemoveMe makes LLTemplates take it out of the list, and
            ' its field values are left as they are.
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' Copies the snapshot back and closes the edit without raising any change event,
                ' so bound listeners are not told of the rollback.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        ' Runs even with no open edit: it still clears the flags and raises "All" if a setter ran
        ' since the last BeginEdit or EndEdit.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
#End Region

#Region " Implements temporary object"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' Implements temporary object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub SaveState()
        ' Setting mIsEditing here opens the edit and starts the suppression of PropertyChanged.
        mIsEditing = True
        mID = mvarID
        mStaffID = mvarStaffID
        mTemplateName = mvarTemplateName
        mIsDefault = mvarIsDefault
        mData = mvarData
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        ' The dirty and new flags are restored too, so a cancelled edit leaves IsDirty as it was
        ' before BeginEdit.
        mvarID = mID
        mvarStaffID = mStaffID
        mvarTemplateName = mTemplateName
        mvarIsDefault = mIsDefault
        mvarData = mData
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub
#End Region
End Class
