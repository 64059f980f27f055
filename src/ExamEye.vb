Imports HWSCommon.MdlCommon
''' <summary>
''' Holds one eye examination as text values plus record IDs, tracks whether it is new or changed
''' for the save code, raises a per-property event and a PropertyChanged for each stored change, and
''' buffers edits through IEditableObject so a bound grid can begin, cancel or commit a row.
''' </summary>
Public Class ExamEye
    Implements System.ComponentModel.IEditableObject
#Region "SYS"
    Public Const XML_ROOT As String = "exameye"
    ''' <summary>
    ''' GetXML wraps the annotation text between this prefix and a closing brace, as
    ''' "{AnnotationEye" &amp; StrImg(bytes) &amp; "}".
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationEye"
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            ' UCase makes the test case-insensitive, so "m" and "M" both give EYE_IMG_M1, while
            ' any other value, including an empty string or Nothing, falls through to EYE_IMG_F1.
            gender = UCase(gender)
            If gender = "M" Then Return EYE_IMG_M1
            Return EYE_IMG_F1
        End Get
    End Property

#Region " GETXML"
    ''' <summary>
    ''' Returns Nothing for an empty examination so callers can leave the section out; otherwise
    ''' returns a run of ToXml fragments with no enclosing root element.
    ''' </summary>
    Public Function GetXML() As String
        If Me.IsEmpty Then Return Nothing
        ' strXml starts as Nothing, which the & operator treats as an empty string, so the first
        ' append needs no initial value.
        Dim strXml As String
        strXml &= ToXml("withglassr ", Me.WithGlassR)
        strXml &= ToXml("withglassl ", Me.WithGlassL)
        strXml &= ToXml("withoutglassr ", Me.WithoutGlassR)
        strXml &= ToXml("withoutglassl ", Me.WithoutGlassL)
        strXml &= ToXml("nearwithglassr ", Me.NearWithGlassR)
        strXml &= ToXml("nearwithglassl ", Me.NearWithGlassL)
        strXml &= ToXml("nearwithoutglassr ", Me.NearWithoutGlassR)
        strXml &= ToXml("nearwithoutglassl ", Me.NearWithoutGlassL)
        strXml &= ToXml("pressurel ", Me.PressureL)
        strXml &= ToXml("pressurer ", Me.PressureR)
        strXml &= ToXml("retinal ", Me.RetinaL)
        strXml &= ToXml("retinar ", Me.RetinaR)
        strXml &= ToXml("observation ", Me.Observation)
        ' The image name is always appended, even when it is Nothing, while the annotation below
        ' is appended only when it holds at least one byte.
        strXml &= ToXml("dbimg", Me.DBImg)
        If Not Me.Annotation Is Nothing AndAlso Me.Annotation.Length > 0 Then
            strXml &= ToXml("annotation", ExamEye.ImgTag & StrImg(Me.Annotation) & "}")
        End If
        Return strXml
    End Function

#End Region

#End Region

#Region "Property"
    Private mvarimg As Byte()
    Private mvardbImg As String
    ''' <summary>
    ''' SaveState and RestoreState read and write these backing fields directly, which bypasses the
    ''' setters and their events.
    ''' </summary>
    Private mvarID As Integer
    Private mvarEncounterID As Integer
    Private mvarPatientID As Integer
    Private mvarWithGlassR As String
    Private mvarWithGlassL As String
    Private mvarWithoutGlassR As String
    Private mvarWithoutGlassL As String
    Private mvarNearWithGlassR As String
    Private mvarNearWithGlassL As String
    Private mvarNearWithoutGlassR As String
    Private mvarNearWithoutGlassL As String
    Private mvarPressureL As String
    Private mvarPressureR As String
    Private mvarRetinaL As String
    Private mvarRetinaR As String
    Private mvarObservation As String
    ''' <summary>
    ''' Set by each stored change and cleared only by clearDirty or RestoreState; Save in
    ''' ExamEyeDbLayer skips the update of an existing record while it is False.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True so a new instance is inserted by Save; clearNew, called after a load or a
    ''' successful save, switches later saves to the update procedure.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    Public Property Annotation() As Byte()
        Get
            Return mvarimg
        End Get
        Set(ByVal Value As Byte())
            ' This setter has no equality check, so every assignment, even of the same array,
            ' marks the object dirty and raises ImgChanged and PropertyChanged.
            mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnImgChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property DBImg() As String
        Get
            Return mvardbImg
        End Get
        Set(ByVal Value As String)
            ' VB's <> treats Nothing and an empty string as equal, so replacing one with the other
            ' changes nothing and raises no event.
            If mvardbImg <> Value Then
                mvardbImg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gender used the last time GetImg chose a default picture; it stays Nothing until then, so an
    ''' image name loaded from the database is kept on the first read.
    ''' </summary>
    Private _tempgender As String

    ''' <summary>
    ''' Reading this property can change state: choosing a default picture assigns DBImg, which
    ''' marks the object dirty and raises DBImgChanged and PropertyChanged.
    ''' </summary>
    Public Default ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' The picture is chosen again when the gender differs from the one used last time or
            ' when no name is stored; the comparison is case-sensitive, so "f" after "F" triggers
            ' a new choice even though ImgFile yields the same file.
            If (Not _tempgender Is Nothing AndAlso _tempgender <> gender) OrElse DBImg Is Nothing OrElse DBImg = "" Then
                ' When a drawing is present the stored name is cleared instead, so the method
                ' returns Nothing and no template path is offered while the drawing exists.
                If Not Me.Annotation Is Nothing AndAlso Me.Annotation.Length > 0 Then
                    DBImg = Nothing
                Else
                    ' Example: a first read with "F" and no stored name sets _tempgender to "F"
                    ' and DBImg to EYE_IMG_F1; a later read with "M" finds "F" <> "M" and switches
                    ' DBImg to EYE_IMG_M1.
                    _tempgender = gender
                    DBImg = ImgFile(gender)
                End If
            End If
            If DBImg <> "" Then
                ' The stored name is joined directly onto the folder returned by GetPath, and no
                ' separator is added here.
                Return GetPath(Paths.ExamImagePath) & DBImg
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' The integer setters compare by value, so assigning the current number raises nothing
            ' and leaves both dirty flags unchanged.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property EncounterID() As Integer
        Get
            Return mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If mvarEncounterID <> Value Then
                mvarEncounterID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEncounterIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property WithGlassR() As String
        Get
            Return mvarWithGlassR
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text is case-insensitive and treats Nothing like an empty
            ' string, so changing "normal" to "Normal" is ignored: the old casing stays stored and
            ' no event is raised. All the text setters below behave the same way.
            If StrComp(mvarWithGlassR, Value, CompareMethod.Text) <> 0 Then
                mvarWithGlassR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWithGlassRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property WithGlassL() As String
        Get
            Return mvarWithGlassL
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWithGlassL, Value, CompareMethod.Text) <> 0 Then
                mvarWithGlassL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWithGlassLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property WithoutGlassR() As String
        Get
            Return mvarWithoutGlassR
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWithoutGlassR, Value, CompareMethod.Text) <> 0 Then
                mvarWithoutGlassR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWithoutGlassRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property WithoutGlassL() As String
        Get
            Return mvarWithoutGlassL
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWithoutGlassL, Value, CompareMethod.Text) <> 0 Then
                mvarWithoutGlassL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWithoutGlassLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NearWithGlassR() As String
        Get
            Return mvarNearWithGlassR
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNearWithGlassR, Value, CompareMethod.Text) <> 0 Then
                mvarNearWithGlassR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNearWithGlassRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NearWithGlassL() As String
        Get
            Return mvarNearWithGlassL
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNearWithGlassL, Value, CompareMethod.Text) <> 0 Then
                mvarNearWithGlassL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNearWithGlassLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NearWithoutGlassR() As String
        Get
            Return mvarNearWithoutGlassR
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNearWithoutGlassR, Value, CompareMethod.Text) <> 0 Then
                mvarNearWithoutGlassR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNearWithoutGlassRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NearWithoutGlassL() As String
        Get
            Return mvarNearWithoutGlassL
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNearWithoutGlassL, Value, CompareMethod.Text) <> 0 Then
                mvarNearWithoutGlassL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNearWithoutGlassLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PressureL() As String
        Get
            Return mvarPressureL
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPressureL, Value, CompareMethod.Text) <> 0 Then
                mvarPressureL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPressureLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PressureR() As String
        Get
            Return mvarPressureR
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPressureR, Value, CompareMethod.Text) <> 0 Then
                mvarPressureR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPressureRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RetinaL() As String
        Get
            Return mvarRetinaL
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRetinaL, Value, CompareMethod.Text) <> 0 Then
                mvarRetinaL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRetinaLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RetinaR() As String
        Get
            Return mvarRetinaR
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRetinaR, Value, CompareMethod.Text) <> 0 Then
                mvarRetinaR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRetinaRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Observation() As String
        Get
            Return mvarObservation
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarObservation, Value, CompareMethod.Text) <> 0 Then
                mvarObservation = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnObservationChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Callers can only read this flag; clearNew and RestoreState are the only code that changes
    ''' it.
    ''' </summary>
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

#Region "Event"
    Public Event ImgChanged As System.EventHandler
    Public Event DBImgChanged As System.EventHandler
    ''' <summary>
    ''' PropertyChanged is declared directly rather than through INotifyPropertyChanged, so only
    ''' code that handles this class's event by name, such as ExamEyes, receives it.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit for an item that has never been committed; ExamEyes responds by
    ''' removing the item from its list.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler
    Public Event IDChanged As System.EventHandler
    Public Event EncounterIDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event WithGlassRChanged As System.EventHandler
    Public Event WithGlassLChanged As System.EventHandler
    Public Event WithoutGlassRChanged As System.EventHandler
    Public Event WithoutGlassLChanged As System.EventHandler
    Public Event NearWithGlassRChanged As System.EventHandler
    Public Event NearWithGlassLChanged As System.EventHandler
    Public Event NearWithoutGlassRChanged As System.EventHandler
    Public Event NearWithoutGlassLChanged As System.EventHandler
    Public Event PressureLChanged As System.EventHandler
    Public Event PressureRChanged As System.EventHandler
    Public Event RetinaLChanged As System.EventHandler
    Public Event RetinaRChanged As System.EventHandler
    Public Event ObservationChanged As System.EventHandler
#End Region

#Region "Event Method"
    Protected Sub OnDBImgChanged(ByVal e As System.EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        Me.OnPropertyChangedMethod("DBImg")
    End Sub
    Protected Sub OnImgChanged(ByVal e As System.EventArgs)
        RaiseEvent ImgChanged(Me, e)
        Me.OnPropertyChangedMethod("Annotation")
    End Sub
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open the notification is held back, and EndEdit sends one "All"
        ' notification in its place if anything changed. The per-property events such as
        ' WithGlassRChanged still fire during the edit.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub
    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
    ''' <summary>
    ''' Wraps the property name so each On...Changed method reports through the same suppression
    ''' check.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        Me.OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        Me.OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnEncounterIDChanged(ByVal e As System.EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        Me.OnPropertyChangedMethod("EncounterID")
    End Sub
    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        Me.OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnWithGlassRChanged(ByVal e As System.EventArgs)
        RaiseEvent WithGlassRChanged(Me, e)
        Me.OnPropertyChangedMethod("WithGlassR")
    End Sub
    Protected Sub OnWithGlassLChanged(ByVal e As System.EventArgs)
        RaiseEvent WithGlassLChanged(Me, e)
        Me.OnPropertyChangedMethod("WithGlassL")
    End Sub
    Protected Sub OnWithoutGlassRChanged(ByVal e As System.EventArgs)
        RaiseEvent WithoutGlassRChanged(Me, e)
        Me.OnPropertyChangedMethod("WithoutGlassR")
    End Sub
    Protected Sub OnWithoutGlassLChanged(ByVal e As System.EventArgs)
        RaiseEvent WithoutGlassLChanged(Me, e)
        Me.OnPropertyChangedMethod("WithoutGlassL")
    End Sub
    Protected Sub OnNearWithGlassRChanged(ByVal e As System.EventArgs)
        RaiseEvent NearWithGlassRChanged(Me, e)
        Me.OnPropertyChangedMethod("NearWithGlassR")
    End Sub
    Protected Sub OnNearWithGlassLChanged(ByVal e As System.EventArgs)
        RaiseEvent NearWithGlassLChanged(Me, e)
        Me.OnPropertyChangedMethod("NearWithGlassL")
    End Sub
    Protected Sub OnNearWithoutGlassRChanged(ByVal e As System.EventArgs)
        RaiseEvent NearWithoutGlassRChanged(Me, e)
        Me.OnPropertyChangedMethod("NearWithoutGlassR")
    End Sub
    Protected Sub OnNearWithoutGlassLChanged(ByVal e As System.EventArgs)
        RaiseEvent NearWithoutGlassLChanged(Me, e)
        Me.OnPropertyChangedMethod("NearWithoutGlassL")
    End Sub
    Protected Sub OnPressureLChanged(ByVal e As System.EventArgs)
        RaiseEvent PressureLChanged(Me, e)
        Me.OnPropertyChangedMethod("PressureL")
    End Sub
    Protected Sub OnPressureRChanged(ByVal e As System.EventArgs)
        RaiseEvent PressureRChanged(Me, e)
        Me.OnPropertyChangedMethod("PressureR")
    End Sub
    Protected Sub OnRetinaLChanged(ByVal e As System.EventArgs)
        RaiseEvent RetinaLChanged(Me, e)
        Me.OnPropertyChangedMethod("RetinaL")
    End Sub
    Protected Sub OnRetinaRChanged(ByVal e As System.EventArgs)
        RaiseEvent RetinaRChanged(Me, e)
        Me.OnPropertyChangedMethod("RetinaR")
    End Sub
    Protected Sub OnObservationChanged(ByVal e As System.EventArgs)
        RaiseEvent ObservationChanged(Me, e)
        Me.OnPropertyChangedMethod("Observation")
    End Sub
#End Region

#Region "Helper"
    ''' <summary>
    ''' Called by ExamEyeDbLayer after loading and after a successful save, so the object no longer
    ''' counts as changed.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub


#End Region

#Region "IEditableObject"
    ''' <summary>
    ''' True between BeginEdit and the end of the edit; while it is set, PropertyChanged is held
    ''' back.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Set by each stored change and reset by BeginEdit and EndEdit, so it records whether anything
    ''' changed during the current edit rather than since the last save.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    ''' <summary>
    ''' Snapshot fields that SaveState fills and RestoreState writes back.
    ''' </summary>
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mWithGlassR As String
    Private mWithGlassL As String
    Private mWithoutGlassR As String
    Private mWithoutGlassL As String
    Private mNearWithGlassR As String
    Private mNearWithGlassL As String
    Private mNearWithoutGlassR As String
    Private mNearWithoutGlassL As String
    Private mPressureL As String
    Private mPressureR As String
    Private mRetinaL As String
    Private mRetinaR As String
    Private mObservation As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mdbImg As String
    ''' <summary>
    ''' True until the first EndEdit; while it is True, CancelEdit treats the object as a row that
    ''' was never committed and asks to be removed rather than restored.
    ''' </summary>
    Private mIsEditableNew As Boolean = True


    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit is ignored, so the snapshot from the first call
        ' is kept.
        If Not mIsEditing Then
            Me.SaveState()
            ' Reset after the snapshot so that only changes made within this edit trigger the
            ' "All" notification in EndEdit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' Outside an edit the call does nothing.
        If mIsEditing Then
            If mIsEditableNew Then
                ' The new item's values are not restored; raising RemoveMe lets the owning
                ' ExamEyes list drop it, and editing ends so that notifications flow again.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState writes the backing fields directly, so the reverted values raise no
                ' per-property or PropertyChanged events.
                Me.RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing must be cleared before the notification below, or OnPropertyChanged would
        ' suppress it. This runs even without a prior BeginEdit, and any EndEdit marks the object
        ' as committed for later cancels.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' "All" is sent as the property name; ExamEyes turns any PropertyChanged into an
            ' ItemChanged for the sender's row.
            Me.OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    Private Sub SaveState()
        ' Setting the flag here is what opens the edit, and the check in BeginEdit relies on it.
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mWithGlassR = mvarWithGlassR
        mWithGlassL = mvarWithGlassL
        mWithoutGlassR = mvarWithoutGlassR
        mWithoutGlassL = mvarWithoutGlassL
        mNearWithGlassR = mvarNearWithGlassR
        mNearWithGlassL = mvarNearWithGlassL
        mNearWithoutGlassR = mvarNearWithoutGlassR
        mNearWithoutGlassL = mvarNearWithoutGlassL
        mPressureL = mvarPressureL
        mPressureR = mvarPressureR
        mRetinaL = mvarRetinaL
        mRetinaR = mvarRetinaR
        mObservation = mvarObservation
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mdbImg = mvardbImg
    End Sub
    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarWithGlassR = mWithGlassR
        mvarWithGlassL = mWithGlassL
        mvarWithoutGlassR = mWithoutGlassR
        mvarWithoutGlassL = mWithoutGlassL
        mvarNearWithGlassR = mNearWithGlassR
        mvarNearWithGlassL = mNearWithGlassL
        mvarNearWithoutGlassR = mNearWithoutGlassR
        mvarNearWithoutGlassL = mNearWithoutGlassL
        mvarPressureL = mPressureL
        mvarPressureR = mPressureR
        mvarRetinaL = mRetinaL
        mvarRetinaR = mRetinaR
        mvarObservation = mObservation
        ' Restoring the flags undoes the dirty marking caused by the cancelled changes: a saved
        ' record that was not dirty, edited and then cancelled, is not dirty again.
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mvardbImg = mdbImg
        ' Ends the edit so that PropertyChanged is raised again.
        mIsEditing = False
    End Sub

#End Region

    Public ReadOnly Property StrID() As String
        Get
            ' -1 maps to Nothing; any other number, including 0, comes back as its text, so 42
            ' gives "42".
            If Me.ID = -1 Then Return Nothing
            Return Me.ID
        End Get
    End Property
    Public ReadOnly Property StrEncounterID() As String
        Get
            If Me.EncounterID = -1 Then Return Nothing
            Return Me.EncounterID
        End Get
    End Property
    Public ReadOnly Property StrPatientID() As String
        Get
            If Me.PatientID = -1 Then Return Nothing
            Return Me.PatientID
        End Get
    End Property

    ''' <summary>
    ''' Only the examination values and images count here; the IDs are ignored, so a record with IDs
    ''' but no findings is still empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' Trim also turns Nothing into an empty string, so values that are unset or hold only
            ' whitespace count as blank.
            If Trim(Me.WithGlassR) <> "" Then Return False
            If Trim(Me.WithGlassL) <> "" Then Return False
            If Trim(Me.WithoutGlassR) <> "" Then Return False
            If Trim(Me.WithoutGlassL) <> "" Then Return False
            If Trim(Me.NearWithGlassR) <> "" Then Return False
            If Trim(Me.NearWithGlassL) <> "" Then Return False
            If Trim(Me.NearWithoutGlassR) <> "" Then Return False
            If Trim(Me.NearWithoutGlassL) <> "" Then Return False
            If Trim(Me.PressureL) <> "" Then Return False
            If Trim(Me.PressureR) <> "" Then Return False
            If Trim(Me.RetinaL) <> "" Then Return False
            If Trim(Me.RetinaR) <> "" Then Return False
            If Trim(Me.Observation) <> "" Then Return False
            If Not Me.Annotation Is Nothing AndAlso Me.Annotation.Length > 0 Then Return False
            ' A stored image name alone makes the object non-empty. Because reading GetImg can
            ' assign a default name, an otherwise blank examination stops being empty after that
            ' read, and GetXML then returns output.
            If Not Me.DBImg Is Nothing AndAlso Me.DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property
End Class
