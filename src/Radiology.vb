' Holds one radiology record (ID, code, name, postal address, phone, fax, email, website, and
' deleted and default flags) and tracks changes to it for data binding. Each setter stores only a
' differing value, marks the record dirty, and raises that property's own changed event followed
' by PropertyChanged. The IEditableObject members wrap edits in a session: BeginEdit snapshots
' every field, CancelEdit either rolls back to the snapshot or raises RemoveMe for a
' never-committed record, and EndEdit commits and sends one combined notification. PropertyChanged
' is held back while a session is open. Search support is handed to a fresh RadiologyDBLayer.
Imports SearchObject

Public Class Radiology
    Implements System.ComponentModel.IEditableObject, SearchObject.ISearchableObjectProvider

#Region " Property declarations "
    ''' <summary>
    ''' Live field values. The m-prefixed copies further down hold the BeginEdit snapshot of each
    ''' one.
    ''' </summary>
    Private mvarID As Int32
    Private mvarCode As String
    Private mvarName As String
    Private mvarAddress1 As String
    Private mvarAddress2 As String
    Private mvarSuburb As String
    Private mvarState As String
    Private mvarPCode As String
    Private mvarCountry As String
    Private mvarPhone1 As String
    Private mvarPhone2 As String
    Private mvarFax As String
    Private mvarEmail As String
    Private mvarWebsite As String
    Private mvarDeleted As Boolean
    Private mvarIsDefault As Boolean

    ''' <summary>
    ''' Record-level dirty flag. Any setter that stores a change sets it, and only clearDirty clears
    ''' it, unlike mIsEditableDirty, which covers just the current edit session.
    ''' </summary>
    Private mvarIsDirty As Boolean
        ''' <summary>
        ''' Starts True for a newly constructed object. Only clearNew turns it off, apart from
        ''' RestoreState putting back a snapshot.
        ''' </summary>
        Private mvarIsNew As Boolean = True
        ''' <summary>
        ''' Created with the object, so RepSettings never returns Nothing. SaveState does not copy
        ''' it, so CancelEdit leaves it untouched.
        ''' </summary>
        Private mvarRepSettings As New RadiologySetting
        ''' <summary>
        ''' Changed only through SettingsLoaded. Setting it marks nothing dirty and raises no event.
        ''' </summary>
        Private mvarSettingsLoaded As Boolean

#End Region

#Region " Property Accessors "
    ''' <summary>
    ''' Every setter in this region follows one pattern: an equal value is ignored; otherwise the
    ''' field is stored, both dirty flags are set, and the matching On...Changed method raises the
    ''' specific event and then PropertyChanged.
    ''' </summary>
    Public Property ID() As Int32
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Int32)
            ' Numeric and Boolean setters compare exactly with <>.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case and treats Nothing as an empty string.
            ' So changing Code from "ab" to "AB", or from Nothing to "", keeps the old value, sets
            ' no dirty flag and raises no events. All the string setters behave this way.
            If StrComp(mvarCode, Value, CompareMethod.Text) <> 0 Then
                mvarCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return mvarAddress1
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAddress1, Value, CompareMethod.Text) <> 0 Then
                mvarAddress1 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnAddress1Changed(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Address2() As String
        Get
            Return mvarAddress2
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAddress2, Value, CompareMethod.Text) <> 0 Then
                mvarAddress2 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnAddress2Changed(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Suburb() As String
        Get
            Return mvarSuburb
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSuburb, Value, CompareMethod.Text) <> 0 Then
                mvarSuburb = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnSuburbChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property State() As String
        Get
            Return mvarState
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarState, Value, CompareMethod.Text) <> 0 Then
                mvarState = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnStateChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PCode() As String
        Get
            Return mvarPCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPCode, Value, CompareMethod.Text) <> 0 Then
                mvarPCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Country() As String
        Get
            Return mvarCountry
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarCountry, Value, CompareMethod.Text) <> 0 Then
                mvarCountry = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnCountryChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Phone1() As String
        Get
            Return mvarPhone1
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPhone1, Value, CompareMethod.Text) <> 0 Then
                mvarPhone1 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPhone1Changed(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Phone2() As String
        Get
            Return mvarPhone2
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPhone2, Value, CompareMethod.Text) <> 0 Then
                mvarPhone2 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnPhone2Changed(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return mvarFax
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFax, Value, CompareMethod.Text) <> 0 Then
                mvarFax = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnFaxChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Email() As String
        Get
            Return mvarEmail
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarEmail, Value, CompareMethod.Text) <> 0 Then
                mvarEmail = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnEmailChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Website() As String
        Get
            Return mvarWebsite
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWebsite, Value, CompareMethod.Text) <> 0 Then
                mvarWebsite = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnWebsiteChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Deleted() As Boolean
        Get
            Return mvarDeleted
        End Get
        Set(ByVal Value As Boolean)
            If mvarDeleted <> Value Then
                mvarDeleted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                Me.OnDeletedChanged(EventArgs.Empty)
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
                Me.OnIsDefaultChanged(EventArgs.Empty)
            End If
        End Set
    End Property
        ''' <summary>
        ''' Stays True until clearNew is called.
        ''' </summary>
        Public ReadOnly Property IsNew() As Boolean
            Get
                Return mvarIsNew
            End Get
        End Property
    ''' <summary>
    ''' Reports only mvarIsDirty. A cancelled session puts this flag back to its value at BeginEdit.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
        ''' <summary>
        ''' Read-only reference, so callers cannot replace the settings object through this
        ''' property.
        ''' </summary>
        Public ReadOnly Property RepSettings() As RadiologySetting
            Get
                Return mvarRepSettings
            End Get
        End Property
        Public Property SettingsLoaded() As Boolean
            Get
                Return mvarSettingsLoaded
            End Get
            Set(ByVal Value As Boolean)
                mvarSettingsLoaded = Value
            End Set
        End Property
#End Region

#Region " Events and Event Firers "
    ''' <summary>
    ''' Suppressed while an edit session is open (see OnPropertyChanged). The per-property events
    ''' below still fire during a session.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit when the record has never been through EndEdit, so a listener can
    ''' discard it.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler
    Public Event IDChanged As System.EventHandler
    Public Event CodeChanged As System.EventHandler
    Public Event NameChanged As System.EventHandler
    Public Event Address1Changed As System.EventHandler
    Public Event Address2Changed As System.EventHandler
    Public Event SuburbChanged As System.EventHandler
    Public Event StateChanged As System.EventHandler
    Public Event PCodeChanged As System.EventHandler
    Public Event CountryChanged As System.EventHandler
    Public Event Phone1Changed As System.EventHandler
    Public Event Phone2Changed As System.EventHandler
    Public Event FaxChanged As System.EventHandler
    Public Event EmailChanged As System.EventHandler
    Public Event WebsiteChanged As System.EventHandler
    Public Event DeletedChanged As System.EventHandler
    Public Event IsDefaultChanged As System.EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' mIsEditing is set in SaveState and cleared by EndEdit, RestoreState or a cancelled new
        ' record. While it is True, notifications are dropped rather than queued, and EndEdit
        ' sends a single "All" notification in their place.
        If mIsEditing = False Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps a property name in PropertyChangedEventArgs, so each On...Changed method needs only
    ''' one extra line.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Each firer raises the specific event first and the general PropertyChanged second, so
    ''' specific handlers always run before binding is notified.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnCodeChanged(ByVal e As EventArgs)
        RaiseEvent CodeChanged(Me, e)
        OnPropertyChangedMethod("Code")
    End Sub
    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub
    Protected Sub OnAddress1Changed(ByVal e As EventArgs)
        RaiseEvent Address1Changed(Me, e)
        OnPropertyChangedMethod("Address1")
    End Sub
    Protected Sub OnAddress2Changed(ByVal e As EventArgs)
        RaiseEvent Address2Changed(Me, e)
        OnPropertyChangedMethod("Address2")
    End Sub
    Protected Sub OnSuburbChanged(ByVal e As EventArgs)
        RaiseEvent SuburbChanged(Me, e)
        OnPropertyChangedMethod("Suburb")
    End Sub
    Protected Sub OnStateChanged(ByVal e As EventArgs)
        RaiseEvent StateChanged(Me, e)
        OnPropertyChangedMethod("State")
    End Sub
    Protected Sub OnPCodeChanged(ByVal e As EventArgs)
        RaiseEvent PCodeChanged(Me, e)
        OnPropertyChangedMethod("PCode")
    End Sub
    Protected Sub OnCountryChanged(ByVal e As EventArgs)
        RaiseEvent CountryChanged(Me, e)
        OnPropertyChangedMethod("Country")
    End Sub
    Protected Sub OnPhone1Changed(ByVal e As EventArgs)
        RaiseEvent Phone1Changed(Me, e)
        OnPropertyChangedMethod("Phone1")
    End Sub
    Protected Sub OnPhone2Changed(ByVal e As EventArgs)
        RaiseEvent Phone2Changed(Me, e)
        OnPropertyChangedMethod("Phone2")
    End Sub
    Protected Sub OnFaxChanged(ByVal e As EventArgs)
        RaiseEvent FaxChanged(Me, e)
        OnPropertyChangedMethod("Fax")
    End Sub
    Protected Sub OnEmailChanged(ByVal e As EventArgs)
        RaiseEvent EmailChanged(Me, e)
        OnPropertyChangedMethod("Email")
    End Sub
    Protected Sub OnWebsiteChanged(ByVal e As EventArgs)
        RaiseEvent WebsiteChanged(Me, e)
        OnPropertyChangedMethod("Website")
    End Sub
    Protected Sub OnDeletedChanged(ByVal e As EventArgs)
        RaiseEvent DeletedChanged(Me, e)
        OnPropertyChangedMethod("Deleted")
    End Sub
    Protected Sub OnIsDefaultChanged(ByVal e As EventArgs)
        RaiseEvent IsDefaultChanged(Me, e)
        OnPropertyChangedMethod("IsDefault")
    End Sub
#End Region

    ''' <summary>
    ''' Declared Friend, so only code in this assembly can mark the record clean. No setter ever
    ''' resets this flag.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
        ''' <summary>
        ''' Friend counterpart for IsNew.
        ''' </summary>
        Friend Sub clearNew()
            mvarIsNew = False
        End Sub


#Region " Backup / Restore / Dirty Fields "
    ''' <summary>
    ''' Snapshot copies that SaveState fills and RestoreState writes back. They mean something only
    ''' between BeginEdit and the end of that session.
    ''' </summary>
    Private mID As Int32
    Private mCode As String
    Private mName As String
    Private mAddress1 As String
    Private mAddress2 As String
    Private mSuburb As String
    Private mState As String
    Private mPCode As String
    Private mCountry As String
    Private mPhone1 As String
    Private mPhone2 As String
    Private mFax As String
    Private mEmail As String
    Private mWebsite As String
    Private mDeleted As Boolean
    Private mIsDefault As Boolean

    Private mIsDirty As Boolean
        Private mIsNew As Boolean
        ''' <summary>
        ''' Set by every setter that stores a change, and cleared at BeginEdit and EndEdit. EndEdit
        ''' reads it to decide whether to send the "All" notification.
        ''' </summary>
        Private mIsEditableDirty As Boolean = False
        ''' <summary>
        ''' True while an edit session is open.
        ''' </summary>
        Private mIsEditing As Boolean = False
        ''' <summary>
        ''' True until the first EndEdit. It decides whether CancelEdit removes the record or
        ''' restores it.
        ''' </summary>
        Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit within one session is ignored, so the first snapshot survives. For
        ' example, BeginEdit, set Name, BeginEdit again, then CancelEdit still restores the
        ' original Name on a committed record.
        If mIsEditing = False Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A record that has never been committed is not restored. RemoveMe is raised instead,
            ' and the edited values stay on the object.
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs())
                mIsEditing = False
            Else
                ' RestoreState assigns fields directly, so no changed events or PropertyChanged
                ' are raised for the rolled-back values.
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs without checking mIsEditing, so calling it outside a session still marks the record as
    ''' committed.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        ' After this, a later CancelEdit restores the snapshot instead of raising RemoveMe.
        mIsEditableNew = False
        ' Trace: BeginEdit, set Phone1 and Fax, then EndEdit. Phone1Changed and FaxChanged fire
        ' immediately and their PropertyChanged calls are dropped. One PropertyChanged named "All"
        ' follows here, and it gets through because mIsEditing was cleared above.
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub


    ''' <summary>
    ''' Sets mIsEditing before copying. Only BeginEdit calls it.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mCode = mvarCode
        mName = mvarName
        mAddress1 = mvarAddress1
        mAddress2 = mvarAddress2
        mSuburb = mvarSuburb
        mState = mvarState
        mPCode = mvarPCode
        mCountry = mvarCountry
        mPhone1 = mvarPhone1
        mPhone2 = mvarPhone2
        mFax = mvarFax
        mEmail = mvarEmail
        mWebsite = mvarWebsite
        mDeleted = mvarDeleted
        mIsDefault = mvarIsDefault

        ' The record-level flags are saved as well, so a cancelled edit also undoes a clearDirty
        ' or clearNew call made during the session.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarCode = mCode
        mvarName = mName
        mvarAddress1 = mAddress1
        mvarAddress2 = mAddress2
        mvarSuburb = mSuburb
        mvarState = mState
        mvarPCode = mPCode
        mvarCountry = mCountry
        mvarPhone1 = mPhone1
        mvarPhone2 = mPhone2
        mvarFax = mFax
        mvarEmail = mEmail
        mvarWebsite = mWebsite
        mvarDeleted = mDeleted
        mvarIsDefault = mIsDefault

        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew

        ' Ends the session but leaves mIsEditableNew alone, so the record still counts as
        ' committed in later sessions.
        mIsEditing = False
    End Sub
#End Region

#Region " ISearchableObjectProvider Members "

    ''' <summary>
    ''' The typ argument is not used. Each call returns a new RadiologyDBLayer instance.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Return New RadiologyDBLayer
    End Function

#End Region
End Class
