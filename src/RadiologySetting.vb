''' <summary>
''' Print layout of the request form of one radiology provider (an RD_RADIOLOGY_PRINT row, keyed
''' by RadiologyID): for each printed block its vertical position, its left offset and, for the
''' longer blocks, its number of lines. Radiology.RepSettings holds one.
''' </summary>
Public Class RadiologySetting
    Implements System.ComponentModel.IEditableObject

#Region " Protected Storage "
    ''' <summary>
    ''' Storage behind the properties below. Every layout field starts at zero or False, which is
    ''' exactly the state IsEmpty reports as empty; mvarIsNew is the one field that starts True.
    ''' </summary>
    Private mvarRadiologyID As Integer
    ''' <summary>
    ''' Each block has a position field here and a matching ...Left offset further down, paired by
    ''' prefix. Requests pairs with RequestLeft and Notes with NotesLeft.
    ''' </summary>
    Private mvarPatientName As Integer
    Private mvarPatientAddress As Integer
    Private mvarPatientDOB As Integer
    Private mvarPatientSex As Integer
    Private mvarPatientMedicare As Integer
    Private mvarDatePrinted As Integer
    Private mvarDoctorName As Integer
    Private mvarDoctorAddress As Integer
    Private mvarDoctorProvider As Integer
    Private mvarDoctorPhone As Integer
    Private mvarCopyTo As Integer
    Private mvarRequests As Integer
    Private mvarNotes As Integer
    ''' <summary>
    ''' These line counts are Integers like the positions. IsEmpty also compares them with zero, so
    ''' a non-zero count alone makes the setting worth a row.
    ''' </summary>
    Private mvarRequestLines As Integer
    Private mvarNotesLines As Integer
    Private mvarPatientNameLeft As Integer
    Private mvarPatientAddressLeft As Integer
    Private mvarPatientDOBLeft As Integer
    Private mvarPatientSexLeft As Integer
    Private mvarPatientMedicareLeft As Integer
    Private mvarDatePrintedLeft As Integer
    Private mvarDoctorNameLeft As Integer
    Private mvarDoctorAddressLeft As Integer
    Private mvarDoctorProviderLeft As Integer
    Private mvarDoctorPhoneLeft As Integer
    Private mvarCopyToLeft As Integer
    Private mvarRequestLeft As Integer
    Private mvarNotesLeft As Integer
    ''' <summary>
    ''' The patient phone pair sits after the offsets rather than beside the other patient fields.
    ''' SaveState, RestoreState and IsEmpty walk the fields in this same order, so a new field must
    ''' be kept in step across all three.
    ''' </summary>
    Private mvarPatientPhone As Integer
    Private mvarPatientPhoneLeft As Integer
    Private mvarPatientAddressLines As Integer
    Private mvarDoctorAddressLines As Integer
    ''' <summary>
    ''' CopyWidth has no Left partner, and it is the last Integer that IsEmpty checks.
    ''' </summary>
    Private mvarCopyWidth As Integer
    ''' <summary>
    ''' The only Boolean layout value. IsEmpty tests it first, so a setting with printing switched
    ''' on is never empty, whatever its positions are.
    ''' </summary>
    Private mvarIsPrinted As Boolean
    ''' <summary>
    ''' Set by any setter that really changes a value. It is cleared only by clearDirty, or by
    ''' RestoreState putting back the flag held in the snapshot.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    ''' <summary>
    ''' Starts True, so a freshly built setting counts as unsaved until the data layer calls
    ''' clearNew. It is separate from mIsEditableNew, which tracks only the binding edit cycle.
    ''' </summary>
    Private mvarIsNew As Boolean = True
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its default, so a new instance has IsNew True, IsDirty False and
    ''' IsEmpty True.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' The provider key. Unlike every other value it is not part of IsEmpty, so a setting with
    ''' RadiologyID 7 and nothing else set still counts as empty.
    ''' </summary>
    Public Property RadiologyID() As Integer
        Get
            Return mvarRadiologyID
        End Get
        Set(ByVal Value As Integer)
            ' Every setter in this class has this shape. An equal value is ignored with no flags
            ' or events; otherwise the field is stored, both dirty flags are raised, and the named
            ' Changed event fires followed by PropertyChanged.
            If mvarRadiologyID <> Value Then
                mvarRadiologyID = Value
                mvarIsDirty = True
                ' Marks the current binding edit as changed, so EndEdit knows to send its single
                ' "All" notice. It is set even when no edit is open.
                mIsEditableDirty = True
                ' RadiologyIDChanged is raised even inside an edit. Only the PropertyChanged that
                ' follows it is held back, by OnPropertyChanged.
                OnRadiologyIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientName() As Integer
        Get
            Return mvarPatientName
        End Get
        Set(ByVal Value As Integer)
            ' Worked case: with PatientName at 100, assigning 100 changes nothing. Assigning 120
            ' stores it, sets IsDirty and raises PatientNameChanged, then
            ' PropertyChanged("PatientName") unless an edit is open.
            If mvarPatientName <> Value Then
                mvarPatientName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientAddress() As Integer
        Get
            Return mvarPatientAddress
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientAddress <> Value Then
                mvarPatientAddress = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientAddressChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientDOB() As Integer
        Get
            Return mvarPatientDOB
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientDOB <> Value Then
                mvarPatientDOB = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientDOBChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientSex() As Integer
        Get
            Return mvarPatientSex
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientSex <> Value Then
                mvarPatientSex = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientSexChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientMedicare() As Integer
        Get
            Return mvarPatientMedicare
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientMedicare <> Value Then
                mvarPatientMedicare = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientMedicareChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DatePrinted() As Integer
        Get
            Return mvarDatePrinted
        End Get
        Set(ByVal Value As Integer)
            If mvarDatePrinted <> Value Then
                mvarDatePrinted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDatePrintedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorName() As Integer
        Get
            Return mvarDoctorName
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorName <> Value Then
                mvarDoctorName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorAddress() As Integer
        Get
            Return mvarDoctorAddress
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorAddress <> Value Then
                mvarDoctorAddress = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorAddressChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorProvider() As Integer
        Get
            Return mvarDoctorProvider
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorProvider <> Value Then
                mvarDoctorProvider = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorProviderChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorPhone() As Integer
        Get
            Return mvarDoctorPhone
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorPhone <> Value Then
                mvarDoctorPhone = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorPhoneChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CopyTo() As Integer
        Get
            Return mvarCopyTo
        End Get
        Set(ByVal Value As Integer)
            If mvarCopyTo <> Value Then
                mvarCopyTo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCopyToChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Note the plural here against the singular RequestLeft. Bindings and the PropertyChanged
    ''' names use these spellings exactly as written.
    ''' </summary>
    Public Property Requests() As Integer
        Get
            Return mvarRequests
        End Get
        Set(ByVal Value As Integer)
            If mvarRequests <> Value Then
                mvarRequests = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRequestsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Notes() As Integer
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As Integer)
            If mvarNotes <> Value Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' RequestLines and NotesLines count lines rather than place a block, yet IsEmpty treats them
    ''' like the positions: any non-zero count makes the setting non-empty.
    ''' </summary>
    Public Property RequestLines() As Integer
        Get
            Return mvarRequestLines
        End Get
        Set(ByVal Value As Integer)
            If mvarRequestLines <> Value Then
                mvarRequestLines = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRequestLinesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NotesLines() As Integer
        Get
            Return mvarNotesLines
        End Get
        Set(ByVal Value As Integer)
            If mvarNotesLines <> Value Then
                mvarNotesLines = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesLinesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ...Left properties from here on mirror the position properties one for one. A change to
    ''' one never touches its partner, so moving a block both across and down raises two separate
    ''' sets of notices.
    ''' </summary>
    Public Property PatientNameLeft() As Integer
        Get
            Return mvarPatientNameLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientNameLeft <> Value Then
                mvarPatientNameLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientNameLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientAddressLeft() As Integer
        Get
            Return mvarPatientAddressLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientAddressLeft <> Value Then
                mvarPatientAddressLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientAddressLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientDOBLeft() As Integer
        Get
            Return mvarPatientDOBLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientDOBLeft <> Value Then
                mvarPatientDOBLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientDOBLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientSexLeft() As Integer
        Get
            Return mvarPatientSexLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientSexLeft <> Value Then
                mvarPatientSexLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientSexLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientMedicareLeft() As Integer
        Get
            Return mvarPatientMedicareLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientMedicareLeft <> Value Then
                mvarPatientMedicareLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientMedicareLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DatePrintedLeft() As Integer
        Get
            Return mvarDatePrintedLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarDatePrintedLeft <> Value Then
                mvarDatePrintedLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDatePrintedLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorNameLeft() As Integer
        Get
            Return mvarDoctorNameLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorNameLeft <> Value Then
                mvarDoctorNameLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorNameLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorAddressLeft() As Integer
        Get
            Return mvarDoctorAddressLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorAddressLeft <> Value Then
                mvarDoctorAddressLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorAddressLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorProviderLeft() As Integer
        Get
            Return mvarDoctorProviderLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorProviderLeft <> Value Then
                mvarDoctorProviderLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorProviderLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorPhoneLeft() As Integer
        Get
            Return mvarDoctorPhoneLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorPhoneLeft <> Value Then
                mvarDoctorPhoneLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorPhoneLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CopyToLeft() As Integer
        Get
            Return mvarCopyToLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarCopyToLeft <> Value Then
                mvarCopyToLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCopyToLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Named RequestLeft, singular, while its position property is Requests. The name passed on
    ''' with PropertyChanged is "RequestLeft".
    ''' </summary>
    Public Property RequestLeft() As Integer
        Get
            Return mvarRequestLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarRequestLeft <> Value Then
                mvarRequestLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRequestLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NotesLeft() As Integer
        Get
            Return mvarNotesLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarNotesLeft <> Value Then
                mvarNotesLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' PatientPhone and PatientPhoneLeft behave like every other position and offset pair, even
    ''' though their storage is declared later.
    ''' </summary>
    Public Property PatientPhone() As Integer
        Get
            Return mvarPatientPhone
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientPhone <> Value Then
                mvarPatientPhone = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientPhoneChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientPhoneLeft() As Integer
        Get
            Return mvarPatientPhoneLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientPhoneLeft <> Value Then
                mvarPatientPhoneLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientPhoneLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A change to either address line count makes IsEmpty False, just as a position would.
    ''' </summary>
    Public Property PatientAddressLines() As Integer
        Get
            Return mvarPatientAddressLines
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientAddressLines <> Value Then
                mvarPatientAddressLines = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientAddressLinesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DoctorAddressLines() As Integer
        Get
            Return mvarDoctorAddressLines
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorAddressLines <> Value Then
                mvarDoctorAddressLines = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorAddressLinesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' CopyWidth follows the same setter shape but has no matching offset or line count.
    ''' </summary>
    Public Property CopyWidth() As Integer
        Get
            Return mvarCopyWidth
        End Get
        Set(ByVal Value As Integer)
            If mvarCopyWidth <> Value Then
                mvarCopyWidth = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCopyWidthChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Switching IsPrinted on is enough by itself to make IsEmpty False. Switching it back off
    ''' restores emptiness only if every Integer is still zero.
    ''' </summary>
    Public Property IsPrinted() As Boolean
        Get
            Return mvarIsPrinted
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsPrinted <> Value Then
                mvarIsPrinted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsPrintedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only to callers. Only clearNew sets it False, and RestoreState puts True back if
    ''' clearNew ran during an edit that is then cancelled.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Turns True on any real value change and back to False through clearDirty. A cancelled edit
    ''' restores whatever value it had at BeginEdit.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
#End Region

    ''' <summary>
    ''' True while no position, offset, line count or width is set and printing is off: such a new
    ''' setting is not worth a row (RadiologySettingDBLayer.Save skips it).
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' AndAlso stops at the first non-zero value, so the order here only affects how soon
            ' the answer is found. RadiologyID and the IsDirty and IsNew flags take no part in the
            ' test.
            Return Not mvarIsPrinted AndAlso _
                mvarPatientName = 0 AndAlso mvarPatientAddress = 0 AndAlso mvarPatientDOB = 0 AndAlso mvarPatientSex = 0 AndAlso _
                mvarPatientMedicare = 0 AndAlso mvarDatePrinted = 0 AndAlso mvarDoctorName = 0 AndAlso mvarDoctorAddress = 0 AndAlso _
                mvarDoctorProvider = 0 AndAlso mvarDoctorPhone = 0 AndAlso mvarCopyTo = 0 AndAlso mvarRequests = 0 AndAlso _
                mvarNotes = 0 AndAlso mvarRequestLines = 0 AndAlso mvarNotesLines = 0 AndAlso mvarPatientNameLeft = 0 AndAlso _
                mvarPatientAddressLeft = 0 AndAlso mvarPatientDOBLeft = 0 AndAlso mvarPatientSexLeft = 0 AndAlso mvarPatientMedicareLeft = 0 AndAlso _
                mvarDatePrintedLeft = 0 AndAlso mvarDoctorNameLeft = 0 AndAlso mvarDoctorAddressLeft = 0 AndAlso mvarDoctorProviderLeft = 0 AndAlso _
                mvarDoctorPhoneLeft = 0 AndAlso mvarCopyToLeft = 0 AndAlso mvarRequestLeft = 0 AndAlso mvarNotesLeft = 0 AndAlso _
                mvarPatientPhone = 0 AndAlso mvarPatientPhoneLeft = 0 AndAlso mvarPatientAddressLines = 0 AndAlso mvarDoctorAddressLines = 0 AndAlso _
                mvarCopyWidth = 0
        End Get
    End Property

#Region " Property Changed Events "
    ''' <summary>
    ''' Carries the changed property's name, or "All" after an edit. The per-property events below
    ''' fire alongside it for listeners interested in one value only.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only by CancelEdit on a setting that has never completed an edit, asking whoever
    ''' holds the setting to drop it.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    Public Event RadiologyIDChanged As EventHandler
    Public Event PatientNameChanged As EventHandler
    Public Event PatientAddressChanged As EventHandler
    Public Event PatientDOBChanged As EventHandler
    Public Event PatientSexChanged As EventHandler
    Public Event PatientMedicareChanged As EventHandler
    Public Event DatePrintedChanged As EventHandler
    Public Event DoctorNameChanged As EventHandler
    Public Event DoctorAddressChanged As EventHandler
    Public Event DoctorProviderChanged As EventHandler
    Public Event DoctorPhoneChanged As EventHandler
    Public Event CopyToChanged As EventHandler
    Public Event RequestsChanged As EventHandler
    Public Event NotesChanged As EventHandler
    Public Event RequestLinesChanged As EventHandler
    Public Event NotesLinesChanged As EventHandler
    Public Event PatientNameLeftChanged As EventHandler
    Public Event PatientAddressLeftChanged As EventHandler
    Public Event PatientDOBLeftChanged As EventHandler
    Public Event PatientSexLeftChanged As EventHandler
    Public Event PatientMedicareLeftChanged As EventHandler
    Public Event DatePrintedLeftChanged As EventHandler
    Public Event DoctorNameLeftChanged As EventHandler
    Public Event DoctorAddressLeftChanged As EventHandler
    Public Event DoctorProviderLeftChanged As EventHandler
    Public Event DoctorPhoneLeftChanged As EventHandler
    Public Event CopyToLeftChanged As EventHandler
    Public Event RequestLeftChanged As EventHandler
    Public Event NotesLeftChanged As EventHandler
    Public Event PatientPhoneChanged As EventHandler
    Public Event PatientPhoneLeftChanged As EventHandler
    Public Event PatientAddressLinesChanged As EventHandler
    Public Event DoctorAddressLinesChanged As EventHandler
    Public Event CopyWidthChanged As EventHandler
    Public Event IsPrintedChanged As EventHandler

    ''' <summary>
    ''' Protected, so a subclass raising its own notice through here is held back the same way
    ''' during an edit.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, per-property notices are held back; EndEdit sends one "All".
        If Not mIsEditing Then
            ' Outside an edit, each real property change reaches listeners here immediately, one
            ' notice per changed property.
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Called only from CancelEdit in this class.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' The string passed must match the property name exactly, since listeners see only this
    ''' string.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Every On...Changed method here raises the specific event first and then the general
    ''' PropertyChanged, so a listener to both sees the specific one earlier.
    ''' </summary>
    Protected Sub OnRadiologyIDChanged(ByVal e As EventArgs)
        RaiseEvent RadiologyIDChanged(Me, e)
        OnPropertyChangedMethod("RadiologyID")
    End Sub

    Protected Sub OnPatientNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientNameChanged(Me, e)
        OnPropertyChangedMethod("PatientName")
    End Sub

    Protected Sub OnPatientAddressChanged(ByVal e As EventArgs)
        RaiseEvent PatientAddressChanged(Me, e)
        OnPropertyChangedMethod("PatientAddress")
    End Sub

    Protected Sub OnPatientDOBChanged(ByVal e As EventArgs)
        RaiseEvent PatientDOBChanged(Me, e)
        OnPropertyChangedMethod("PatientDOB")
    End Sub

    Protected Sub OnPatientSexChanged(ByVal e As EventArgs)
        RaiseEvent PatientSexChanged(Me, e)
        OnPropertyChangedMethod("PatientSex")
    End Sub

    Protected Sub OnPatientMedicareChanged(ByVal e As EventArgs)
        RaiseEvent PatientMedicareChanged(Me, e)
        OnPropertyChangedMethod("PatientMedicare")
    End Sub

    Protected Sub OnDatePrintedChanged(ByVal e As EventArgs)
        RaiseEvent DatePrintedChanged(Me, e)
        OnPropertyChangedMethod("DatePrinted")
    End Sub

    Protected Sub OnDoctorNameChanged(ByVal e As EventArgs)
        RaiseEvent DoctorNameChanged(Me, e)
        OnPropertyChangedMethod("DoctorName")
    End Sub

    Protected Sub OnDoctorAddressChanged(ByVal e As EventArgs)
        RaiseEvent DoctorAddressChanged(Me, e)
        OnPropertyChangedMethod("DoctorAddress")
    End Sub

    Protected Sub OnDoctorProviderChanged(ByVal e As EventArgs)
        RaiseEvent DoctorProviderChanged(Me, e)
        OnPropertyChangedMethod("DoctorProvider")
    End Sub

    Protected Sub OnDoctorPhoneChanged(ByVal e As EventArgs)
        RaiseEvent DoctorPhoneChanged(Me, e)
        OnPropertyChangedMethod("DoctorPhone")
    End Sub

    Protected Sub OnCopyToChanged(ByVal e As EventArgs)
        RaiseEvent CopyToChanged(Me, e)
        OnPropertyChangedMethod("CopyTo")
    End Sub

    Protected Sub OnRequestsChanged(ByVal e As EventArgs)
        RaiseEvent RequestsChanged(Me, e)
        OnPropertyChangedMethod("Requests")
    End Sub

    Protected Sub OnNotesChanged(ByVal e As EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub

    Protected Sub OnRequestLinesChanged(ByVal e As EventArgs)
        RaiseEvent RequestLinesChanged(Me, e)
        OnPropertyChangedMethod("RequestLines")
    End Sub

    Protected Sub OnNotesLinesChanged(ByVal e As EventArgs)
        RaiseEvent NotesLinesChanged(Me, e)
        OnPropertyChangedMethod("NotesLines")
    End Sub

    Protected Sub OnPatientNameLeftChanged(ByVal e As EventArgs)
        RaiseEvent PatientNameLeftChanged(Me, e)
        OnPropertyChangedMethod("PatientNameLeft")
    End Sub

    Protected Sub OnPatientAddressLeftChanged(ByVal e As EventArgs)
        RaiseEvent PatientAddressLeftChanged(Me, e)
        OnPropertyChangedMethod("PatientAddressLeft")
    End Sub

    Protected Sub OnPatientDOBLeftChanged(ByVal e As EventArgs)
        RaiseEvent PatientDOBLeftChanged(Me, e)
        OnPropertyChangedMethod("PatientDOBLeft")
    End Sub

    Protected Sub OnPatientSexLeftChanged(ByVal e As EventArgs)
        RaiseEvent PatientSexLeftChanged(Me, e)
        OnPropertyChangedMethod("PatientSexLeft")
    End Sub

    Protected Sub OnPatientMedicareLeftChanged(ByVal e As EventArgs)
        RaiseEvent PatientMedicareLeftChanged(Me, e)
        OnPropertyChangedMethod("PatientMedicareLeft")
    End Sub

    Protected Sub OnDatePrintedLeftChanged(ByVal e As EventArgs)
        RaiseEvent DatePrintedLeftChanged(Me, e)
        OnPropertyChangedMethod("DatePrintedLeft")
    End Sub

    Protected Sub OnDoctorNameLeftChanged(ByVal e As EventArgs)
        RaiseEvent DoctorNameLeftChanged(Me, e)
        OnPropertyChangedMethod("DoctorNameLeft")
    End Sub

    Protected Sub OnDoctorAddressLeftChanged(ByVal e As EventArgs)
        RaiseEvent DoctorAddressLeftChanged(Me, e)
        OnPropertyChangedMethod("DoctorAddressLeft")
    End Sub

    Protected Sub OnDoctorProviderLeftChanged(ByVal e As EventArgs)
        RaiseEvent DoctorProviderLeftChanged(Me, e)
        OnPropertyChangedMethod("DoctorProviderLeft")
    End Sub

    Protected Sub OnDoctorPhoneLeftChanged(ByVal e As EventArgs)
        RaiseEvent DoctorPhoneLeftChanged(Me, e)
        OnPropertyChangedMethod("DoctorPhoneLeft")
    End Sub

    Protected Sub OnCopyToLeftChanged(ByVal e As EventArgs)
        RaiseEvent CopyToLeftChanged(Me, e)
        OnPropertyChangedMethod("CopyToLeft")
    End Sub

    Protected Sub OnRequestLeftChanged(ByVal e As EventArgs)
        RaiseEvent RequestLeftChanged(Me, e)
        OnPropertyChangedMethod("RequestLeft")
    End Sub

    Protected Sub OnNotesLeftChanged(ByVal e As EventArgs)
        RaiseEvent NotesLeftChanged(Me, e)
        OnPropertyChangedMethod("NotesLeft")
    End Sub

    Protected Sub OnPatientPhoneChanged(ByVal e As EventArgs)
        RaiseEvent PatientPhoneChanged(Me, e)
        OnPropertyChangedMethod("PatientPhone")
    End Sub

    Protected Sub OnPatientPhoneLeftChanged(ByVal e As EventArgs)
        RaiseEvent PatientPhoneLeftChanged(Me, e)
        OnPropertyChangedMethod("PatientPhoneLeft")
    End Sub

    Protected Sub OnPatientAddressLinesChanged(ByVal e As EventArgs)
        RaiseEvent PatientAddressLinesChanged(Me, e)
        OnPropertyChangedMethod("PatientAddressLines")
    End Sub

    Protected Sub OnDoctorAddressLinesChanged(ByVal e As EventArgs)
        RaiseEvent DoctorAddressLinesChanged(Me, e)
        OnPropertyChangedMethod("DoctorAddressLines")
    End Sub

    Protected Sub OnCopyWidthChanged(ByVal e As EventArgs)
        RaiseEvent CopyWidthChanged(Me, e)
        OnPropertyChangedMethod("CopyWidth")
    End Sub

    ''' <summary>
    ''' Last of the per-property raisers. A new property needs its own event and raiser added in
    ''' this same two-step shape.
    ''' </summary>
    Protected Sub OnIsPrintedChanged(ByVal e As EventArgs)
        RaiseEvent IsPrintedChanged(Me, e)
        OnPropertyChangedMethod("IsPrinted")
    End Sub

#End Region

#Region " Commands "
    ''' <summary>
    ''' Called by the data layer once the values it read or wrote are the stored state.
    ''' </summary>
    Public Sub clearDirty()
        ' Only the persistent flag is cleared. mIsEditableDirty is left alone, so an open edit
        ' still sends its "All" notice at EndEdit.
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        ' If this is called during an edit that is later cancelled, RestoreState undoes it,
        ' because the snapshot still holds the earlier True.
        mvarIsNew = False
    End Sub
#End Region

#Region " IEditableObject "
    ''' <summary>
    ''' True between BeginEdit and either EndEdit or CancelEdit. While True, PropertyChanged notices
    ''' are suppressed and further BeginEdit calls are ignored.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Records whether any setter changed a value since the last BeginEdit or EndEdit. Setters set
    ''' it outside edits as well.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. While it is True, CancelEdit removes the object from its
    ''' list instead of restoring values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A nested BeginEdit is ignored so the first snapshot is kept.
        If Not mIsEditing Then
            ' SaveState itself sets mIsEditing True, so this branch runs once per edit and the
            ' guard above depends on it.
            SaveState()
            ' Cleared after the snapshot, so only changes made inside this edit can trigger
            ' EndEdit's notice.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' Without an open edit this does nothing, so a stray cancel neither removes nor restores.
        If mIsEditing Then
            ' For a setting never committed by EndEdit, values are not put back. The edited values
            ' stay, and RemoveMe asks for removal.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                ' Cleared only after RemoveMe has been raised, so handlers run while
                ' PropertyChanged is still held back. mIsEditableNew stays True.
                mIsEditing = False
            Else
                ' RestoreState ends the edit itself. No Changed event or PropertyChanged is raised
                ' for the values it puts back, and mIsEditableDirty is left as it was.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Editing must end before the notice below is raised, or OnPropertyChanged would suppress
        ' it.
        mIsEditing = False
        ' Cleared even when no BeginEdit came first. From here on, CancelEdit restores values
        ' instead of raising RemoveMe.
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' Worked case: BeginEdit, then PatientName 100 to 120 and back to 100, still leaves
            ' the edit flag set. One "All" notice goes out even though the value ends unchanged.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Snapshot taken by SaveState, one field per storage field above, including the dirty and new
    ''' flags. It is meaningful only between SaveState and RestoreState.
    ''' </summary>
    Private mRadiologyID As Integer
    Private mPatientName As Integer
    Private mPatientAddress As Integer
    Private mPatientDOB As Integer
    Private mPatientSex As Integer
    Private mPatientMedicare As Integer
    Private mDatePrinted As Integer
    Private mDoctorName As Integer
    Private mDoctorAddress As Integer
    Private mDoctorProvider As Integer
    Private mDoctorPhone As Integer
    Private mCopyTo As Integer
    Private mRequests As Integer
    Private mNotes As Integer
    Private mRequestLines As Integer
    Private mNotesLines As Integer
    Private mPatientNameLeft As Integer
    Private mPatientAddressLeft As Integer
    Private mPatientDOBLeft As Integer
    Private mPatientSexLeft As Integer
    Private mPatientMedicareLeft As Integer
    Private mDatePrintedLeft As Integer
    Private mDoctorNameLeft As Integer
    Private mDoctorAddressLeft As Integer
    Private mDoctorProviderLeft As Integer
    Private mDoctorPhoneLeft As Integer
    Private mCopyToLeft As Integer
    Private mRequestLeft As Integer
    Private mNotesLeft As Integer
    Private mPatientPhone As Integer
    Private mPatientPhoneLeft As Integer
    Private mPatientAddressLines As Integer
    Private mDoctorAddressLines As Integer
    Private mCopyWidth As Integer
    Private mIsPrinted As Boolean
    ''' <summary>
    ''' Keeping IsDirty and IsNew in the snapshot means that a setting which was clean and saved at
    ''' BeginEdit is still clean and saved after a cancel.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    ''' <summary>
    ''' Copies every storage field in declaration order. A field added to storage must also be added
    ''' here, to the snapshot fields and to RestoreState, or a cancel will not put it back.
    ''' </summary>
    Private Sub SaveState()
        ' Setting the flag here rather than in BeginEdit makes SaveState the single place an edit
        ' opens.
        mIsEditing = True
        mRadiologyID = mvarRadiologyID
        mPatientName = mvarPatientName
        mPatientAddress = mvarPatientAddress
        mPatientDOB = mvarPatientDOB
        mPatientSex = mvarPatientSex
        mPatientMedicare = mvarPatientMedicare
        mDatePrinted = mvarDatePrinted
        mDoctorName = mvarDoctorName
        mDoctorAddress = mvarDoctorAddress
        mDoctorProvider = mvarDoctorProvider
        mDoctorPhone = mvarDoctorPhone
        mCopyTo = mvarCopyTo
        mRequests = mvarRequests
        mNotes = mvarNotes
        mRequestLines = mvarRequestLines
        mNotesLines = mvarNotesLines
        mPatientNameLeft = mvarPatientNameLeft
        mPatientAddressLeft = mvarPatientAddressLeft
        mPatientDOBLeft = mvarPatientDOBLeft
        mPatientSexLeft = mvarPatientSexLeft
        mPatientMedicareLeft = mvarPatientMedicareLeft
        mDatePrintedLeft = mvarDatePrintedLeft
        mDoctorNameLeft = mvarDoctorNameLeft
        mDoctorAddressLeft = mvarDoctorAddressLeft
        mDoctorProviderLeft = mvarDoctorProviderLeft
        mDoctorPhoneLeft = mvarDoctorPhoneLeft
        mCopyToLeft = mvarCopyToLeft
        mRequestLeft = mvarRequestLeft
        mNotesLeft = mvarNotesLeft
        mPatientPhone = mvarPatientPhone
        mPatientPhoneLeft = mvarPatientPhoneLeft
        mPatientAddressLines = mvarPatientAddressLines
        mDoctorAddressLines = mvarDoctorAddressLines
        mCopyWidth = mvarCopyWidth
        mIsPrinted = mvarIsPrinted
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Puts back the snapshot silently and ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        ' Writes the fields directly rather than through the properties. That is why a restore
        ' raises no Changed events and marks nothing dirty.
        mvarRadiologyID = mRadiologyID
        mvarPatientName = mPatientName
        mvarPatientAddress = mPatientAddress
        mvarPatientDOB = mPatientDOB
        mvarPatientSex = mPatientSex
        mvarPatientMedicare = mPatientMedicare
        mvarDatePrinted = mDatePrinted
        mvarDoctorName = mDoctorName
        mvarDoctorAddress = mDoctorAddress
        mvarDoctorProvider = mDoctorProvider
        mvarDoctorPhone = mDoctorPhone
        mvarCopyTo = mCopyTo
        mvarRequests = mRequests
        mvarNotes = mNotes
        mvarRequestLines = mRequestLines
        mvarNotesLines = mNotesLines
        mvarPatientNameLeft = mPatientNameLeft
        mvarPatientAddressLeft = mPatientAddressLeft
        mvarPatientDOBLeft = mPatientDOBLeft
        mvarPatientSexLeft = mPatientSexLeft
        mvarPatientMedicareLeft = mPatientMedicareLeft
        mvarDatePrintedLeft = mDatePrintedLeft
        mvarDoctorNameLeft = mDoctorNameLeft
        mvarDoctorAddressLeft = mDoctorAddressLeft
        mvarDoctorProviderLeft = mDoctorProviderLeft
        mvarDoctorPhoneLeft = mDoctorPhoneLeft
        mvarCopyToLeft = mCopyToLeft
        mvarRequestLeft = mRequestLeft
        mvarNotesLeft = mNotesLeft
        mvarPatientPhone = mPatientPhone
        mvarPatientPhoneLeft = mPatientPhoneLeft
        mvarPatientAddressLines = mPatientAddressLines
        mvarDoctorAddressLines = mDoctorAddressLines
        mvarCopyWidth = mCopyWidth
        mvarIsPrinted = mIsPrinted
        ' The dirty flag is restored too, so an IsDirty set by setters inside the cancelled edit
        ' disappears.
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' CancelEdit relies on this line to end the edit on the restoring path, since it does not
        ' clear mIsEditing itself there.
        mIsEditing = False
    End Sub
#End Region
End Class
