' Holds one locomotor examination record: a normal/abnormal value and free-text notes for each
' body region, straight-leg-raise numbers for each side, ids, and either a stored image name or
' annotation bytes. A setter that really changes a value marks the record dirty, sets a per-edit
' dirty flag, and raises a region-specific event followed by PropertyChanged. BeginEdit,
' CancelEdit and EndEdit implement IEditableObject. They copy the mvar fields into a parallel set
' of m fields and copy them back on cancel, and PropertyChanged is held back until EndEdit. The
' Str properties turn sentinel values into Nothing. IsEmpty and GetXML build on them, and GetXML
' returns Nothing for an empty record or else one string of concatenated ToXml fragments.
Imports HWSCommon

''' <summary>
''' Implements IEditableObject so callers can open, cancel and commit an edit on one object; an
''' object that has never finished an edit asks to be removed through RemoveMe when its edit is
''' cancelled.
''' </summary>
Public Class ExamLocomotor
    Implements ComponentModel.IEditableObject

    ''' <summary>
    ''' Current stored image file name; GetImg appends it to the image directory path, and it is
    ''' kept apart from the annotation bytes in mvarimg.
    ''' </summary>
    Private mvardbImg As String
    ''' <summary>
    ''' Current annotation bytes; when non-empty, GetImg drops the stored image name and GetXML
    ''' writes these bytes in addition to the fields.
    ''' </summary>
    Private mvarimg() As Byte


    ''' <summary>
    ''' Picks the default image file for a gender: "m" and "M" both give LCM_IMG_M1, and every other
    ''' value, such as "F", an empty string or an unknown code, falls through to LCM_IMG_F1.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String

        Get

            ' Upper-casing makes the "M" test below case-insensitive; the parameter is ByVal, so
            ' the caller's string is left as it was.
            gender = UCase(gender)


            If gender = "M" Then

                Return LCM_IMG_M1

            Else

                Return LCM_IMG_F1

            End If

        End Get

    End Property

    ''' <summary>
    ''' Unlike the other setters, this one has no equality check. Assigning even the same array
    ''' marks the record dirty and raises ImgChanged and PropertyChanged each time. The array is
    ''' held by reference, so bytes changed inside it later never pass through this setter.
    ''' </summary>
    Public Property Annotation() As Byte()
        Get
            Return mvarimg
        End Get
        Set(ByVal Value As Byte())
            mvarimg = Value
            mvarIsDirty = True

            mIsEditableDirty = True
            OnImgChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property DBImg() As String
        Get
            Return mvardbImg
        End Get

        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' counts as no change and raises nothing.
            If mvardbImg <> value Then
                mvardbImg = value

                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(System.EventArgs.Empty)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Gender last used to pick a default image in GetImg; it stays Nothing until GetImg assigns a
    ''' default file, and a later read with a different gender makes GetImg pick again.
    ''' </summary>
    Private _tempgender As String
    ''' <summary>
    ''' Default indexed property, so exam("M") reads it. The getter has side effects: it may assign
    ''' DBImg, which marks the record dirty and raises DBImgChanged and PropertyChanged.
    ''' </summary>
    Default Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' The image is picked again when the gender differs from the last one used, or when no
            ' image name is stored. Example: for a new record without annotation, a read with "m"
            ' stores "m" and sets DBImg to ImgFile("m"). A later read with "F" differs from "m",
            ' so DBImg is replaced by the female default.
            If (Not _tempgender Is Nothing AndAlso _tempgender <> gender) OrElse Me.DBImg Is Nothing OrElse Me.DBImg = "" Then
               ' An annotation wins over a default picture, so the image name is cleared instead
               ' of filled in; _tempgender is not updated in this branch.
               If Me.Annotation IsNot Nothing AndAlso Me.Annotation.Length > 0 Then
                  DBImg = Nothing
                Else
                    _tempgender = gender
                    Me.DBImg = ImgFile(gender)
                End If
            End If
            ' Nothing and "" both count as empty here, so after the annotation branch cleared
            ' DBImg the result is Nothing rather than a bare directory path.
            If DBImg <> "" Then
                ' The stored name is appended directly to whatever GetPath returns for
                ' LCM_IMG_DIR; no separator is added here.
                Return HWSCommon.MdlCommon.GetPath(HWSCommon.MdlCommon.Paths.LCM_IMG_DIR) & DBImg
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Each stored value has its own change event; its OnXxxChanged method raises it before
    ''' requesting the matching PropertyChanged notification.
    ''' </summary>
    Public Event ImgChanged As System.EventHandler
    Public Event DBImgChanged As System.EventHandler

    ''' <summary>
    ''' Raised with the property name after each single change, or once with "All" from EndEdit;
    ''' never raised while an edit is open.
    ''' </summary>
    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler

    ''' <summary>
    ''' Raised only by CancelEdit, when an edit on an object that has not yet been through EndEdit
    ''' is cancelled, so the owner can drop the object.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    Public Event IDChanged As System.EventHandler
    Public Event EncounterIDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event CervicalChanged As System.EventHandler
    Public Event CervicalNotesChanged As System.EventHandler
    Public Event ThoracicChanged As System.EventHandler
    Public Event ThoracicNotesChanged As System.EventHandler
    Public Event LumbarChanged As System.EventHandler
    Public Event LumbarNotesChanged As System.EventHandler
    Public Event ShoulderChanged As System.EventHandler
    Public Event ShoulderNotesChanged As System.EventHandler
    Public Event ElbowChanged As System.EventHandler
    Public Event ElbowNotesChanged As System.EventHandler
    Public Event WristChanged As System.EventHandler
    Public Event WristNotesChanged As System.EventHandler
    Public Event HandChanged As System.EventHandler
    Public Event HandNotesChanged As System.EventHandler
    Public Event HipChanged As System.EventHandler
    Public Event HipNotesChanged As System.EventHandler
    Public Event KneeChanged As System.EventHandler
    Public Event KneeNotesChanged As System.EventHandler
    Public Event AnkleChanged As System.EventHandler
    Public Event AnkleNotesChanged As System.EventHandler
    Public Event UpperOtherNotesChanged As System.EventHandler
    Public Event LowerOtherNotesChanged As System.EventHandler
    Public Event ROMChanged As System.EventHandler
    Public Event FootChanged As System.EventHandler
    Public Event FootNotesChanged As System.EventHandler
    Public Event SLRRightChanged As System.EventHandler
    Public Event SLRLeftChanged As System.EventHandler


    ''' <summary>
    ''' Pattern shared by every OnXxxChanged method: the specific event always fires first, then
    ''' PropertyChanged is requested with the public property name, which OnPropertyChanged may
    ''' discard during an edit.
    ''' </summary>
    Protected Sub OnDBImgChanged(ByVal e As System.EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")
    End Sub

    Protected Sub OnImgChanged(ByVal e As System.EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub

    ''' <summary>
    ''' Gate for all PropertyChanged notifications. While an edit is open, per-property
    ''' notifications are discarded rather than queued. EndEdit then raises a single "All"
    ''' notification if anything changed.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As ComponentModel.PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' The name passed must match the public property name, for example "Annotation" for mvarimg,
    ''' since listeners receive it as given.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' ID, EncounterID and PatientID follow the same change pattern, although GetXML never writes
    ''' them.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnEncounterIDChanged(ByVal e As System.EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnCervicalChanged(ByVal e As System.EventArgs)
        RaiseEvent CervicalChanged(Me, e)
        OnPropertyChangedMethod("Cervical")
    End Sub

    Protected Sub OnCervicalNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent CervicalNotesChanged(Me, e)
        OnPropertyChangedMethod("CervicalNotes")
    End Sub

    Protected Sub OnThoracicChanged(ByVal e As System.EventArgs)
        RaiseEvent ThoracicChanged(Me, e)
        OnPropertyChangedMethod("Thoracic")
    End Sub

    Protected Sub OnThoracicNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent ThoracicNotesChanged(Me, e)
        OnPropertyChangedMethod("ThoracicNotes")
    End Sub

    Protected Sub OnLumbarChanged(ByVal e As System.EventArgs)
        RaiseEvent LumbarChanged(Me, e)
        OnPropertyChangedMethod("Lumbar")
    End Sub

    Protected Sub OnLumbarNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent LumbarNotesChanged(Me, e)
        OnPropertyChangedMethod("LumbarNotes")
    End Sub

    Protected Sub OnShoulderChanged(ByVal e As System.EventArgs)
        RaiseEvent ShoulderChanged(Me, e)
        OnPropertyChangedMethod("Shoulder")
    End Sub

    Protected Sub OnShoulderNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent ShoulderNotesChanged(Me, e)
        OnPropertyChangedMethod("ShoulderNotes")
    End Sub

    Protected Sub OnElbowChanged(ByVal e As System.EventArgs)
        RaiseEvent ElbowChanged(Me, e)
        OnPropertyChangedMethod("Elbow")
    End Sub

    Protected Sub OnElbowNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent ElbowNotesChanged(Me, e)
        OnPropertyChangedMethod("ElbowNotes")
    End Sub

    Protected Sub OnWristChanged(ByVal e As System.EventArgs)
        RaiseEvent WristChanged(Me, e)
        OnPropertyChangedMethod("Wrist")
    End Sub

    Protected Sub OnWristNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent WristNotesChanged(Me, e)
        OnPropertyChangedMethod("WristNotes")
    End Sub

    Protected Sub OnHandChanged(ByVal e As System.EventArgs)
        RaiseEvent HandChanged(Me, e)
        OnPropertyChangedMethod("Hand")
    End Sub

    Protected Sub OnHandNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent HandNotesChanged(Me, e)
        OnPropertyChangedMethod("HandNotes")
    End Sub

    Protected Sub OnHipChanged(ByVal e As System.EventArgs)
        RaiseEvent HipChanged(Me, e)
        OnPropertyChangedMethod("Hip")
    End Sub

    Protected Sub OnHipNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent HipNotesChanged(Me, e)
        OnPropertyChangedMethod("HipNotes")
    End Sub

    Protected Sub OnKneeChanged(ByVal e As System.EventArgs)
        RaiseEvent KneeChanged(Me, e)
        OnPropertyChangedMethod("Knee")
    End Sub

    Protected Sub OnKneeNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent KneeNotesChanged(Me, e)
        OnPropertyChangedMethod("KneeNotes")
    End Sub

    Protected Sub OnAnkleChanged(ByVal e As System.EventArgs)
        RaiseEvent AnkleChanged(Me, e)
        OnPropertyChangedMethod("Ankle")
    End Sub

    Protected Sub OnAnkleNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent AnkleNotesChanged(Me, e)
        OnPropertyChangedMethod("AnkleNotes")
    End Sub

    ''' <summary>
    ''' The two other-notes values have no matching normal/abnormal field, only text.
    ''' </summary>
    Protected Sub OnUpperOtherNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent UpperOtherNotesChanged(Me, e)
        OnPropertyChangedMethod("UpperOtherNotes")
    End Sub

    Protected Sub OnLowerOtherNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent LowerOtherNotesChanged(Me, e)
        OnPropertyChangedMethod("LowerOtherNotes")
    End Sub

    Protected Sub OnROMChanged(ByVal e As System.EventArgs)
        RaiseEvent ROMChanged(Me, e)
        OnPropertyChangedMethod("ROM")
    End Sub

    Protected Sub OnFootChanged(ByVal e As System.EventArgs)
        RaiseEvent FootChanged(Me, e)
        OnPropertyChangedMethod("Foot")
    End Sub

    Protected Sub OnFootNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent FootNotesChanged(Me, e)
        OnPropertyChangedMethod("FootNotes")
    End Sub

    ''' <summary>
    ''' SLRRight and SLRLeft hold plain integers rather than enum values, but notify in the same
    ''' way.
    ''' </summary>
    Protected Sub OnSLRRightChanged(ByVal e As System.EventArgs)
        RaiseEvent SLRRightChanged(Me, e)
        OnPropertyChangedMethod("SLRRight")
    End Sub

    Protected Sub OnSLRLeftChanged(ByVal e As System.EventArgs)
        RaiseEvent SLRLeftChanged(Me, e)
        OnPropertyChangedMethod("SLRLeft")
    End Sub

    ''' <summary>
    ''' Root element name for callers; GetXML does not use it and returns only the inner fragments.
    ''' </summary>
    Public Const XML_ROOT As String = "examlocomotor"

    ''' <summary>
    ''' Prefix placed before the StrImg output of the annotation in GetXML, which closes it with
    ''' "}". As a Shared field rather than a constant, it is one value for all instances and can be
    ''' reassigned.
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationLCM"


    ''' <summary>
    ''' Current values read and written by the public properties; -1 in the id and SLR fields and 0
    ''' in the enum fields mean not set, as the Str properties interpret them.
    ''' </summary>
    Private mvarID As Integer
    Private mvarEncounterID As Integer
    Private mvarPatientID As Integer
    Private mvarCervical As Enums.NormalAbnormal
    Private mvarCervicalNotes As String
    Private mvarThoracic As Enums.NormalAbnormal
    Private mvarThoracicNotes As String
    Private mvarLumbar As Enums.NormalAbnormal
    Private mvarLumbarNotes As String
    Private mvarShoulder As Enums.NormalAbnormal
    Private mvarShoulderNotes As String
    Private mvarElbow As Enums.NormalAbnormal
    Private mvarElbowNotes As String
    Private mvarWrist As Enums.NormalAbnormal
    Private mvarWristNotes As String
    Private mvarHand As Enums.NormalAbnormal
    Private mvarHandNotes As String
    Private mvarHip As Enums.NormalAbnormal
    Private mvarHipNotes As String
    Private mvarKnee As Enums.NormalAbnormal
    Private mvarKneeNotes As String
    Private mvarAnkle As Enums.NormalAbnormal
    Private mvarAnkleNotes As String
    ''' <summary>
    ''' These two fields and mvarROM are text only, with no matching enum value.
    ''' </summary>
    Private mvarUpperOtherNotes As String
    Private mvarLowerOtherNotes As String
    Private mvarROM As String
    ''' <summary>
    ''' Persistent dirty flag: each effective change sets it, and it is cleared only through
    ''' clearDirty or when RestoreState brings back a saved False.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean
    ''' <summary>
    ''' Dirty flag for the current edit only: BeginEdit and EndEdit reset it, and EndEdit uses it to
    ''' decide whether to raise PropertyChanged("All").
    ''' </summary>
    Private mIsEditableDirty As Boolean
    Private mvarFoot As Enums.NormalAbnormal
    Private mvarFootNotes As String
    Private mvarSLRRight As Integer
    Private mvarSLRLeft As Integer
    ''' <summary>
    ''' True from SaveState until EndEdit, RestoreState or the new-object branch of CancelEdit; it
    ''' keeps repeated BeginEdit calls from overwriting the snapshot and blocks PropertyChanged.
    ''' </summary>
    Private mIsEditing As Boolean
    ''' <summary>
    ''' True until the first EndEdit; while set, CancelEdit asks for removal instead of restoring.
    ''' It is not part of the snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean


    ''' <summary>
    ''' Snapshot fields filled by SaveState and copied back by RestoreState; each m field mirrors
    ''' the mvar field of the same name, and mimg keeps only the array reference.
    ''' </summary>
    Private mdbImg As String
    Private mimg() As Byte
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mCervical As Enums.NormalAbnormal
    Private mCervicalNotes As String
    Private mThoracic As Enums.NormalAbnormal
    Private mThoracicNotes As String
    Private mLumbar As Enums.NormalAbnormal
    Private mLumbarNotes As String
    Private mShoulder As Enums.NormalAbnormal
    Private mShoulderNotes As String
    Private mElbow As Enums.NormalAbnormal
    Private mElbowNotes As String
    Private mWrist As Enums.NormalAbnormal
    Private mWristNotes As String
    Private mHand As Enums.NormalAbnormal
    Private mHandNotes As String
    Private mHip As Enums.NormalAbnormal
    Private mHipNotes As String
    Private mKnee As Enums.NormalAbnormal
    Private mKneeNotes As String
    Private mAnkle As Enums.NormalAbnormal
    Private mAnkleNotes As String
    Private mUpperOtherNotes As String
    Private mLowerOtherNotes As String
    Private mROM As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mFoot As Enums.NormalAbnormal
    Private mFootNotes As String
    Private mSLRRight As Integer
    Private mSLRLeft As Integer
    ''' <summary>
    ''' Starts ids and SLR values at the -1 sentinel so the Str properties return Nothing and
    ''' IsEmpty holds for a fresh object; the enum fields keep their default of 0, which also reads
    ''' as unset.
    ''' </summary>
    Public Sub New()
        mvarIsNew = True
        mvarID = -1
        mvarEncounterID = -1
        mvarPatientID = -1
        mvarSLRRight = -1
        mvarSLRLeft = -1
        mIsEditableDirty = False
        mIsEditing = False
        mIsEditableNew = True
    End Sub




    ''' <summary>
    ''' Setters only ever set mvarIsDirty to True, so this Friend method is how code in the same
    ''' assembly resets it.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' mvarIsNew starts True in the constructor; apart from this method, only RestoreState bringing
    ''' back a saved False changes it.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' A second call while an edit is open does nothing, so CancelEdit restores the first snapshot.
    ''' SaveState sets mIsEditing, which suppresses PropertyChanged from here on.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless an edit is open. For an object that has never been through EndEdit, it
    ''' raises RemoveMe and leaves the current values as they are. Otherwise it copies the snapshot
    ''' back without raising any change events.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs())
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub
    ''' <summary>
    ''' mIsEditing must be cleared before the "All" notification, because OnPropertyChanged drops
    ''' notifications while it is set. Calling this without BeginEdit still clears mIsEditableNew,
    ''' so a later cancel restores instead of removing.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    ''' <summary>
    ''' Must copy every mvar field a setter can change; a field added to the class but missing here
    ''' and in RestoreState would keep its edited value after CancelEdit.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mCervical = mvarCervical
        mCervicalNotes = mvarCervicalNotes
        mThoracic = mvarThoracic
        mThoracicNotes = mvarThoracicNotes
        mLumbar = mvarLumbar
        mLumbarNotes = mvarLumbarNotes
        mShoulder = mvarShoulder
        mShoulderNotes = mvarShoulderNotes
        mElbow = mvarElbow
        mElbowNotes = mvarElbowNotes
        mWrist = mvarWrist
        mWristNotes = mvarWristNotes
        mHand = mvarHand
        mHandNotes = mvarHandNotes
        mHip = mvarHip
        mHipNotes = mvarHipNotes
        mKnee = mvarKnee
        mKneeNotes = mvarKneeNotes
        mAnkle = mvarAnkle
        mAnkleNotes = mvarAnkleNotes
        mUpperOtherNotes = mvarUpperOtherNotes
        mLowerOtherNotes = mvarLowerOtherNotes
        mROM = mvarROM
        mFoot = mvarFoot
        mFootNotes = mvarFootNotes
        mSLRRight = mvarSLRRight
        mSLRLeft = mvarSLRLeft
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mdbImg = mvardbImg
        ' Copies the array reference only, so bytes changed in place during the edit are not
        ' undone; replacing the array through Annotation is undone.
        mimg = mvarimg
    End Sub

    ''' <summary>
    ''' Writes the fields directly rather than through the properties, so reverting raises no change
    ''' events. It also brings mvarIsDirty and mvarIsNew back to their saved values.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarCervical = mCervical
        mvarCervicalNotes = mCervicalNotes
        mvarThoracic = mThoracic
        mvarThoracicNotes = mThoracicNotes
        mvarLumbar = mLumbar
        mvarLumbarNotes = mLumbarNotes
        mvarShoulder = mShoulder
        mvarShoulderNotes = mShoulderNotes
        mvarElbow = mElbow
        mvarElbowNotes = mElbowNotes
        mvarWrist = mWrist
        mvarWristNotes = mWristNotes
        mvarHand = mHand
        mvarHandNotes = mHandNotes
        mvarHip = mHip
        mvarHipNotes = mHipNotes
        mvarKnee = mKnee
        mvarKneeNotes = mKneeNotes
        mvarAnkle = mAnkle
        mvarAnkleNotes = mAnkleNotes
        mvarUpperOtherNotes = mUpperOtherNotes
        mvarLowerOtherNotes = mLowerOtherNotes
        mvarROM = mROM
        mvarIsDirty = mIsDirty
        mvarFoot = mFoot
        mvarFootNotes = mFootNotes
        mvarSLRRight = mSLRRight
        mvarSLRLeft = mSLRLeft
        mvarIsNew = mIsNew
        mvardbImg = mdbImg
        mvarimg = mimg
        ' Ends the edit so later changes notify again; mIsEditableDirty keeps whatever the
        ' cancelled edit set until the next BeginEdit or EndEdit.
        mIsEditing = False
    End Sub

    ''' <summary>
    ''' Returns Nothing for the -1 sentinel and otherwise the integer converted implicitly to text:
    ''' ID 42 gives "42", and 0 is a real value that gives "0".
    ''' </summary>
    Public ReadOnly Property StrID() As String
        Get
            If ID = -1 Then Return Nothing
            Return ID
        End Get
    End Property

    Public ReadOnly Property StrEncounterID() As String
        Get
            If EncounterID = -1 Then Return Nothing
            Return EncounterID
        End Get
    End Property


    Public ReadOnly Property StrPatientID() As String
        Get
            If PatientID = -1 Then Return Nothing
            Return PatientID
        End Get
    End Property

    ''' <summary>
    ''' 0 means unset and gives Nothing; any other value gives its member name from Enum.GetName,
    ''' which is Nothing for a value the enum does not define.
    ''' </summary>
    Public ReadOnly Property StrCervical() As String
        Get
            If Cervical = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Cervical)
        End Get
    End Property

    Public ReadOnly Property StrThoracic() As String
        Get
            If Thoracic = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Thoracic)
        End Get
    End Property

    Public ReadOnly Property StrLumbar() As String
        Get
            If Lumbar = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Lumbar)
        End Get
    End Property

    Public ReadOnly Property StrShoulder() As String
        Get
            If Shoulder = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Shoulder)
        End Get
    End Property

    Public ReadOnly Property StrElbow() As String
        Get
            If Elbow = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Elbow)
        End Get
    End Property

    Public ReadOnly Property StrWrist() As String
        Get
            If Wrist = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Wrist)
        End Get
    End Property

    Public ReadOnly Property StrHand() As String
        Get
            If Hand = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Hand)
        End Get
    End Property

    Public ReadOnly Property StrHip() As String
        Get
            If Hip = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Hip)
        End Get
    End Property

    Public ReadOnly Property StrKnee() As String
        Get
            If Knee = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Knee)
        End Get
    End Property

    Public ReadOnly Property StrAnkle() As String
        Get
            If Ankle = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Ankle)
        End Get
    End Property

    Public ReadOnly Property StrFoot() As String
        Get
            If Foot = 0 Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Foot)
        End Get
    End Property

    ''' <summary>
    ''' Only -1 means unset, so a recorded 0 becomes "0" and makes the record non-empty.
    ''' </summary>
    Public ReadOnly Property StrSLRRight() As String
        Get
            If SLRRight = -1 Then Return Nothing
            Return SLRRight
        End Get
    End Property

    Public ReadOnly Property StrSLRLeft() As String
        Get
            If SLRLeft = -1 Then Return Nothing
            Return SLRLeft
        End Get
    End Property

    ''' <summary>
    ''' Returns False at the first field holding data and True only when nothing is set. VB's Trim
    ''' turns Nothing into an empty string, so missing notes and notes of only spaces both count as
    ''' blank. A record whose id is anything but -1, such as a loaded one, is never empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If Cervical <> 0 Then Return False
            If Trim(CervicalNotes) <> "" Then Return False
            If Thoracic <> 0 Then Return False
            If Trim(ThoracicNotes) <> "" Then Return False
            If Lumbar <> 0 Then Return False
            If Trim(LumbarNotes) <> "" Then Return False
            If Shoulder <> 0 Then Return False
            If Trim(ShoulderNotes) <> "" Then Return False
            If Elbow <> 0 Then Return False
            If Trim(ElbowNotes) <> "" Then Return False
            If Wrist <> 0 Then Return False
            If Trim(WristNotes) <> "" Then Return False
            If Hand <> 0 Then Return False
            If Trim(HandNotes) <> "" Then Return False
            If Hip <> 0 Then Return False
            If Trim(HipNotes) <> "" Then Return False
            If Knee <> 0 Then Return False
            If Trim(KneeNotes) <> "" Then Return False
            If Ankle <> 0 Then Return False
            If Trim(AnkleNotes) <> "" Then Return False
            If Trim(UpperOtherNotes) <> "" Then Return False
            If Trim(LowerOtherNotes) <> "" Then Return False
            If Trim(ROM) <> "" Then Return False
            If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False
            If Trim(StrCervical) <> "" Then Return False
            If Trim(StrThoracic) <> "" Then Return False
            If Trim(StrLumbar) <> "" Then Return False
            If Trim(StrShoulder) <> "" Then Return False
            If Trim(StrElbow) <> "" Then Return False
            If Trim(StrWrist) <> "" Then Return False
            If Trim(StrHand) <> "" Then Return False
            If Trim(StrHip) <> "" Then Return False
            If Trim(StrKnee) <> "" Then Return False
            If Trim(StrAnkle) <> "" Then Return False
            If Trim(StrFoot) <> "" Then Return False
            If Trim(FootNotes) <> "" Then Return False
            If Trim(StrSLRRight) <> "" Then Return False
            If Trim(StrSLRLeft) <> "" Then Return False

            ' Annotation bytes or a stored image name alone make the record non-empty, so a record
            ' holding only a picture is still written by GetXML.
            If Me.Annotation IsNot Nothing AndAlso Me.Annotation.Length > 0 Then
                Return False
            End If

            If Me.DBImg IsNot Nothing AndAlso Me.DBImg.Length > 0 Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Setter pattern used by all integer and enum properties. A real change stores the value, sets
    ''' both dirty flags, and raises the specific event and PropertyChanged. Assigning the current
    ''' value does nothing.
    ''' </summary>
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


    Public Property EncounterID() As Integer
        Get
            Return mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If mvarEncounterID <> Value Then
                mvarEncounterID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEncounterIDChanged(System.EventArgs.Empty)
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
                OnPatientIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Cervical() As Enums.NormalAbnormal
        Get
            Return mvarCervical
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarCervical <> Value Then
                mvarCervical = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCervicalChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property CervicalNotes() As String
        Get
            Return mvarCervicalNotes
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case and treats Nothing like an empty
            ' string. Changing "Pain" to "pain", or Nothing to "", is therefore not a change: the
            ' old text stays and no event fires. Every notes setter and ROM behave this way.
            If StrComp(mvarCervicalNotes, Value, CompareMethod.Text) <> 0 Then
                mvarCervicalNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCervicalNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Thoracic() As Enums.NormalAbnormal
        Get
            Return mvarThoracic
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarThoracic <> Value Then
                mvarThoracic = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnThoracicChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property ThoracicNotes() As String
        Get
            Return mvarThoracicNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarThoracicNotes, Value, CompareMethod.Text) <> 0 Then
                mvarThoracicNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnThoracicNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Lumbar() As Enums.NormalAbnormal
        Get
            Return mvarLumbar
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarLumbar <> Value Then
                mvarLumbar = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLumbarChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property LumbarNotes() As String
        Get
            Return mvarLumbarNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLumbarNotes, Value, CompareMethod.Text) <> 0 Then
                mvarLumbarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLumbarNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Shoulder() As Enums.NormalAbnormal
        Get
            Return mvarShoulder
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarShoulder <> Value Then
                mvarShoulder = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnShoulderChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property ShoulderNotes() As String
        Get
            Return mvarShoulderNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarShoulderNotes, Value, CompareMethod.Text) <> 0 Then
                mvarShoulderNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnShoulderNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Elbow() As Enums.NormalAbnormal
        Get
            Return mvarElbow
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarElbow <> Value Then
                mvarElbow = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnElbowChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property ElbowNotes() As String
        Get
            Return mvarElbowNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarElbowNotes, Value, CompareMethod.Text) <> 0 Then
                mvarElbowNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnElbowNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Wrist() As Enums.NormalAbnormal
        Get
            Return mvarWrist
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarWrist <> Value Then
                mvarWrist = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWristChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property WristNotes() As String
        Get
            Return mvarWristNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWristNotes, Value, CompareMethod.Text) <> 0 Then
                mvarWristNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWristNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Hand() As Enums.NormalAbnormal
        Get
            Return mvarHand
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarHand <> Value Then
                mvarHand = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHandChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property HandNotes() As String
        Get
            Return mvarHandNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHandNotes, Value, CompareMethod.Text) <> 0 Then
                mvarHandNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHandNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Hip() As Enums.NormalAbnormal
        Get
            Return mvarHip
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarHip <> Value Then
                mvarHip = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHipChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property HipNotes() As String
        Get
            Return mvarHipNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHipNotes, Value, CompareMethod.Text) <> 0 Then
                mvarHipNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHipNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Knee() As Enums.NormalAbnormal
        Get
            Return mvarKnee
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarKnee <> Value Then
                mvarKnee = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnKneeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property KneeNotes() As String
        Get
            Return mvarKneeNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarKneeNotes, Value, CompareMethod.Text) <> 0 Then
                mvarKneeNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnKneeNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Ankle() As Enums.NormalAbnormal
        Get
            Return mvarAnkle
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarAnkle <> Value Then
                mvarAnkle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAnkleChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property AnkleNotes() As String
        Get
            Return mvarAnkleNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAnkleNotes, Value, CompareMethod.Text) <> 0 Then
                mvarAnkleNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAnkleNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property UpperOtherNotes() As String
        Get
            Return mvarUpperOtherNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarUpperOtherNotes, Value, CompareMethod.Text) <> 0 Then
                mvarUpperOtherNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUpperOtherNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property LowerOtherNotes() As String
        Get
            Return mvarLowerOtherNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLowerOtherNotes, Value, CompareMethod.Text) <> 0 Then
                mvarLowerOtherNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLowerOtherNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' ROM is free text compared the same case-insensitive way, and GetXML writes it under the tag
    ''' "rom ".
    ''' </summary>
    Public Property ROM() As String
        Get
            Return mvarROM
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarROM, Value, CompareMethod.Text) <> 0 Then
                mvarROM = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnROMChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property


    ''' <summary>
    ''' Reflects mvarIsDirty, which survives EndEdit and is only reset by clearDirty or a restore.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property


    Public Property Foot() As Enums.NormalAbnormal
        Get
            Return mvarFoot
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarFoot <> Value Then
                mvarFoot = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFootChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property FootNotes() As String
        Get
            Return mvarFootNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFootNotes, Value, CompareMethod.Text) <> 0 Then
                mvarFootNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFootNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' -1 is the unset value set by the constructor; assigning -1 again after a real value makes
    ''' StrSLRRight return Nothing.
    ''' </summary>
    Public Property SLRRight() As Integer
        Get
            Return mvarSLRRight
        End Get
        Set(ByVal Value As Integer)
            If mvarSLRRight <> Value Then
                mvarSLRRight = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSLRRightChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property SLRLeft() As Integer
        Get
            Return mvarSLRLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarSLRLeft <> Value Then
                mvarSLRLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSLRLeftChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing for an empty record. Otherwise it joins ToXml fragments in a fixed order:
    ''' all notes, the region values, the SLR values, the image name, then the annotation when
    ''' present. ID, EncounterID and PatientID are not written.
    ''' </summary>
    Public Function GetXML() As String
        'Creates snippet to insert

        If IsEmpty Then Return Nothing

        ' ret starts as Nothing; VB string concatenation treats Nothing as empty, so the first +=
        ' works and the result is the ToXml outputs joined in order.
        Dim ret As String
        ' Tag names are passed exactly as written, most with a trailing space and the hip fields
        ' as "lochip", so anything reading this output depends on these literal strings.
        ret += ToXml("cervicalnotes ", CervicalNotes)
        ret += ToXml("thoracicnotes ", ThoracicNotes)
        ret += ToXml("lumbarnotes ", LumbarNotes)
        ret += ToXml("shouldernotes ", ShoulderNotes)
        ret += ToXml("elbownotes ", ElbowNotes)
        ret += ToXml("wristnotes ", WristNotes)
        ret += ToXml("handnotes ", HandNotes)
        ret += ToXml("lochipnotes ", HipNotes)
        ret += ToXml("kneenotes ", KneeNotes)
        ret += ToXml("anklenotes ", AnkleNotes)
        ret += ToXml("upperothernotes ", UpperOtherNotes)
        ret += ToXml("lowerothernotes ", LowerOtherNotes)
        ret += ToXml("rom ", ROM)
        ret += ToXml("footnotes ", FootNotes)
        ' Region values go through the Str properties, so an unset region passes Nothing to ToXml
        ' rather than 0.
        ret += ToXml("cervical ", StrCervical)
        ret += ToXml("thoracic ", StrThoracic)
        ret += ToXml("lumbar ", StrLumbar)
        ret += ToXml("shoulder ", StrShoulder)
        ret += ToXml("elbow ", StrElbow)
        ret += ToXml("wrist ", StrWrist)
        ret += ToXml("hand ", StrHand)
        ret += ToXml("lochip ", StrHip)
        ret += ToXml("knee ", StrKnee)
        ret += ToXml("ankle ", StrAnkle)
        ret += ToXml("foot ", StrFoot)
        ret += ToXml("slrright ", StrSLRRight)
        ret += ToXml("slrleft ", StrSLRLeft)
        ' Unlike most tags, this one has no trailing space; the name is written whether or not an
        ' annotation follows.
        ret += ToXml("dbimg", Me.DBImg)

        If Me.Annotation IsNot Nothing AndAlso Me.Annotation.Length > 0 Then
            ' The value is ImgTag, then StrImg's text for the bytes, then "}", so it opens with
            ' "{AnnotationLCM" and ends with a closing brace.
            ret += ToXml("annotation", ImgTag + StrImg(Me.Annotation) + "}")
        End If


        Return ret
    End Function

End Class
