''' <summary>
''' Holds one examination record: normal/abnormal ratings, each paired with free-text notes, GCS and
''' MSQ scores, left and right reflex grades, and either an annotation drawing or a stored image
''' name. Every setter that stores a value marks the record dirty and raises its own Changed event,
''' then PropertyChanged, but PropertyChanged is held back while an IEditableObject edit is open.
''' BeginEdit snapshots all backing fields. CancelEdit rolls them back, or raises RemoveMe for a
''' record that has never been committed, and EndEdit sends one "All" notice if anything changed.
''' The Str properties turn raw values and sentinels into display text, which IsEmpty and GetXML
''' both read.
''' </summary>
Public Class ExamCns
    Implements System.ComponentModel.IEditableObject

#Region " Constants "
    ''' <summary>
    ''' Root element name for this record's XML. GetXML below returns only the field fragments and
    ''' never writes this name itself.
    ''' </summary>
    Public Const XML_ROOT As String = "examcns"

    ''' <summary>
    ''' Start marker for the annotation value that GetXML writes, which is closed by "}". It is a
    ''' shared field rather than a constant, so a change here affects every instance.
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationCNS"
    ''' <summary>
    ''' Chooses the default image name by gender. GetImg uses it when the record has neither a
    ''' stored image name nor annotation bytes.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            ' Upper-casing makes "m" and "M" pick the same image. "F", an empty string or any
            ' other text all take the Else branch.
            gender = UCase(gender)
            If gender = "M" Then
                ImgFile = CNS_IMG_M1
            Else
                ImgFile = CNS_IMG_F1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Remembers the gender for which GetImg last filled in a default image. After that, calls with
    ''' a different gender skip the fallback.
    ''' </summary>
    Private _tempgender As String

    ''' <summary>
    ''' Name of the image file, not a full path. GetImg joins it to the CNS folder returned by
    ''' GetPath.
    ''' </summary>
    Private mvardbImg As String
    ''' <summary>
    ''' -1 means "not set" for the ID fields. StrID, StrEncounterID and StrPatientID turn -1 into
    ''' Nothing.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarEncounterID As Integer = -1
    Private mvarPatientID As Integer = -1
    ''' <summary>
    ''' The rating fields start at the enum's zero value. The Str properties and IsEmpty treat zero
    ''' as "not recorded".
    ''' </summary>
    Private mvarCranial As HWSCommon.Enums.NormalAbnormal
    Private mvarCranialNotes As String
    Private mvarMotor As HWSCommon.Enums.NormalAbnormal
    Private mvarMotorNotes As String
    Private mvarSensation As HWSCommon.Enums.NormalAbnormal
    Private mvarSensationNotes As String
    Private mvarTone As HWSCommon.Enums.NormalAbnormal
    Private mvarToneNotes As String
    Private mvarTremor As HWSCommon.Enums.NormalAbnormal
    Private mvarTremorNotes As String
    Private mvarCoordination As HWSCommon.Enums.NormalAbnormal
    Private mvarCoordinationNotes As String
    Private mvarGait As HWSCommon.Enums.NormalAbnormal
    Private mvarGaitNotes As String
    Private mvarRomberg As HWSCommon.Enums.NormalAbnormal
    Private mvarRombergNotes As String
    ''' <summary>
    ''' -1 means "no score". StrGCS and StrMSQ return Nothing for it, so a score of 0 is still
    ''' written out as "0".
    ''' </summary>
    Private mvarGCS As Integer = -1
    Private mvarMSQ As Integer = -1
    ''' <summary>
    ''' Persistent change flag. Setters only ever set it, and it is cleared from outside through
    ''' clearDirty or rolled back by RestoreState.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' True until clearNew is called. This is separate from mIsEditableNew, which EndEdit clears.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Annotation drawing bytes. When present, they stop GetImg from assigning a default image.
    ''' </summary>
    Private mvarimg As Byte()

    ''' <summary>
    ''' Raw annotation drawing. A non-empty array makes the record non-empty and adds an annotation
    ''' element to GetXML.
    ''' </summary>
    Public Property Annotation() As Byte()
        Get
            Annotation = mvarimg
        End Get
        Set(ByVal Value As Byte())
            ' Unlike the other setters there is no equality check, so assigning the same array
            ' again still dirties the record and raises ImgChanged.
            mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            ' The PropertyChanged notice for this setter carries the name "Annotation", but the
            ' specific event is ImgChanged.
            OnImgChanged(System.EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Stored image file name. GetImg may fill it in with a gender default, so reading the indexer
    ''' can change it.
    ''' </summary>
    Public Property DBImg() As String
        Get
            DBImg = mvardbImg
        End Get
        Set(ByVal Value As String)

            ' VB string inequality treats Nothing and "" as equal, so switching between them is
            ' not a change and raises nothing.
            If mvardbImg <> Value Then
                mvardbImg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default indexer that returns the image path for a gender, filling in a default image name
    ''' first if the record has none. A read can therefore set DBImg, mark the record dirty and
    ''' raise DBImgChanged and PropertyChanged("DBImg").
    ''' </summary>
    Default Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' The fallback runs only on the first call, or when the gender matches the one already
            ' recorded. For example, GetImg("m") followed by GetImg("F") keeps the "m" default and
            ' returns that path again.
            If _tempgender Is Nothing OrElse _tempgender = gender Then
                If DBImg Is Nothing OrElse DBImg = "" Then
                    ' When a drawing exists, no default image is assigned, so the annotation stays
                    ' the record's picture.
                    If (Annotation IsNot Nothing AndAlso Annotation.Length > 0) Then
                        ' Because of the Nothing/"" rule in the DBImg setter, this assignment
                        ' changes nothing when DBImg is already empty, and no event fires.
                        DBImg = Nothing
                    Else
                        ' The gender is stored before DBImg is set. Later calls for another gender
                        ' then fall straight through to the return.
                        _tempgender = gender
                        ' This goes through the property setter, so the default image name counts
                        ' as a real change: IsDirty becomes True and IsEmpty becomes False.
                        DBImg = ImgFile(gender)
                    End If
                End If
            End If

            ' An empty or Nothing DBImg compares equal to "" here, so the caller gets Nothing
            ' instead of a bare folder path.
            If DBImg <> "" Then Return HWSCommon.MdlCommon.GetPath(HWSCommon.MdlCommon.Paths.CNS) + DBImg Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Record key. -1 means "not set", and StrID reports that as Nothing.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the value already held returns at once, so no flag changes and no event
            ' fires.
            If mvarID = Value Then Return
            mvarID = Value
            ' Both flags are raised. mvarIsDirty lasts until clearDirty, while mIsEditableDirty
            ' only tells EndEdit whether to send its "All" notice.
            mvarIsDirty = True
            mIsEditableDirty = True
            ' The specific event is raised before PropertyChanged, because OnIDChanged raises
            ' IDChanged first and then calls OnPropertyChangedMethod.
            OnIDChanged(System.EventArgs.Empty)

        End Set
    End Property

    ''' <summary>
    ''' Link to the owning encounter. -1 means "not set" and StrEncounterID returns Nothing for it.
    ''' </summary>
    Public Property EncounterID() As Integer
        Get
            EncounterID = mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If mvarEncounterID = Value Then Return
            mvarEncounterID = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnEncounterIDChanged(System.EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Link to the patient. -1 means "not set" and StrPatientID returns Nothing for it.
    ''' </summary>
    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientID = Value Then Return
            mvarPatientID = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnPatientIDChanged(System.EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Rating for this finding. The zero enum value means "not recorded" to StrCranial and IsEmpty.
    ''' </summary>
    Public Property Cranial() As HWSCommon.Enums.NormalAbnormal
        Get
            Cranial = mvarCranial
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarCranial = Value Then Return
            mvarCranial = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnCranialChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property CranialNotes() As String
        Get
            CranialNotes = mvarCranialNotes
        End Get
        Set(ByVal Value As String)
            ' StrComp in Text mode ignores case and treats Nothing as "". For example, "weak" to
            ' "WEAK", or Nothing to "", is not stored and raises no event.
            If StrComp(mvarCranialNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarCranialNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnCranialNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property Motor() As HWSCommon.Enums.NormalAbnormal
        Get
            Motor = mvarMotor
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarMotor = Value Then Return
            mvarMotor = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnMotorChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property MotorNotes() As String
        Get
            MotorNotes = mvarMotorNotes
        End Get
        Set(ByVal Value As String)
            ' The same case-insensitive rule as CranialNotes applies: an edit that only changes
            ' letter case is silently dropped.
            If StrComp(mvarMotorNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarMotorNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnMotorNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property Sensation() As HWSCommon.Enums.NormalAbnormal
        Get
            Sensation = mvarSensation
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarSensation = Value Then Return
            mvarSensation = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnSensationChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property SensationNotes() As String
        Get
            SensationNotes = mvarSensationNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSensationNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarSensationNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnSensationNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property Tone() As HWSCommon.Enums.NormalAbnormal
        Get
            Tone = mvarTone
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarTone = Value Then Return
            mvarTone = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnToneChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ToneNotes() As String
        Get
            ToneNotes = mvarToneNotes
        End Get
        Set(ByVal Value As String)
            ' As with the other notes, a case-only change is not stored.
            If StrComp(mvarToneNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarToneNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnToneNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property Tremor() As HWSCommon.Enums.NormalAbnormal
        Get
            Tremor = mvarTremor
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarTremor = Value Then Return
            mvarTremor = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnTremorChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property TremorNotes() As String
        Get
            TremorNotes = mvarTremorNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTremorNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarTremorNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnTremorNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property Coordination() As HWSCommon.Enums.NormalAbnormal
        Get
            Coordination = mvarCoordination
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarCoordination = Value Then Return
            mvarCoordination = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnCoordinationChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property CoordinationNotes() As String
        Get
            CoordinationNotes = mvarCoordinationNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarCoordinationNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarCoordinationNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnCoordinationNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property Gait() As HWSCommon.Enums.NormalAbnormal
        Get
            Gait = mvarGait
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarGait = Value Then Return
            mvarGait = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnGaitChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property GaitNotes() As String
        Get
            GaitNotes = mvarGaitNotes
        End Get
        Set(ByVal Value As String)
            ' As with the other notes, a case-only change is not stored.
            If StrComp(mvarGaitNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarGaitNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnGaitNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property Romberg() As HWSCommon.Enums.NormalAbnormal
        Get
            Romberg = mvarRomberg
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarRomberg = Value Then Return
            mvarRomberg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnRombergChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property RombergNotes() As String
        Get
            RombergNotes = mvarRombergNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRombergNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarRombergNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnRombergNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Score in which -1 means "none". Any other value, including 0, is written out by StrGCS.
    ''' </summary>
    Public Property GCS() As Integer
        Get
            GCS = mvarGCS
        End Get
        Set(ByVal Value As Integer)
            If mvarGCS = Value Then Return
            mvarGCS = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnGCSChanged(System.EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Score with the same -1 "none" rule as GCS.
    ''' </summary>
    Public Property MSQ() As Integer
        Get
            MSQ = mvarMSQ
        End Get
        Set(ByVal Value As Integer)
            If mvarMSQ = Value Then Return
            mvarMSQ = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnMSQChanged(System.EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Reports mvarIsNew, which stays True until clearNew runs. No setter changes it.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Reports mvarIsDirty. It stays True after any stored change until clearDirty runs or a
    ''' cancelled edit restores the earlier flag.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property


    ''' <summary>
    ''' Overall reflex rating. Zero means "not recorded", as with the other ratings.
    ''' </summary>
    Private mvarReflexes As HWSCommon.Enums.NormalAbnormal
    ''' <summary>
    ''' Reflex grades use -1 for "not recorded" and 0 for absent. Any other value is shown as that
    ''' number followed by "+".
    ''' </summary>
    Private mvarReflexSjLeft As Integer = -1
    Private mvarReflexSjRight As Integer = -1
    Private mvarReflexBjLeft As Integer = -1
    Private mvarReflexBjRight As Integer = -1
    Private mvarReflexTjLeft As Integer = -1
    Private mvarReflexTjRight As Integer = -1
    Private mvarReflexKjLeft As Integer = -1
    Private mvarReflexKjRight As Integer = -1
    Private mvarReflexAjLeft As Integer = -1
    Private mvarReflexAjRight As Integer = -1
    ''' <summary>
    ''' Plantar values use their own coding: 1, 2 and 3 map to "Up", "Absent" and "Down", and 0 and
    ''' -1 both mean nothing to show.
    ''' </summary>
    Private mvarReflexPlantarsLeft As Integer = -1
    Private mvarReflexPlantarsRight As Integer = -1
    ''' <summary>
    ''' General free-text notes for the whole examination.
    ''' </summary>
    Private mvarCNSNotes As String

    Public Property Reflexes() As HWSCommon.Enums.NormalAbnormal
        Get
            Reflexes = mvarReflexes
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarReflexes = Value Then Return
            mvarReflexes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexesChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexSjLeft() As Integer
        Get
            ReflexSjLeft = mvarReflexSjLeft
        End Get
        Set(ByVal Value As Integer)
            ' Same guard as the other integer setters: storing the current grade is a no-op.
            If mvarReflexSjLeft = Value Then Return
            mvarReflexSjLeft = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexSjLeftChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexSjRight() As Integer
        Get
            ReflexSjRight = mvarReflexSjRight
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexSjRight = Value Then Return
            mvarReflexSjRight = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexSjRightChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexBjLeft() As Integer
        Get
            ReflexBjLeft = mvarReflexBjLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexBjLeft = Value Then Return
            mvarReflexBjLeft = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexBjLeftChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexBjRight() As Integer
        Get
            ReflexBjRight = mvarReflexBjRight
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexBjRight = Value Then Return
            mvarReflexBjRight = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexBjRightChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexTjLeft() As Integer
        Get
            ReflexTjLeft = mvarReflexTjLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexTjLeft = Value Then Return
            mvarReflexTjLeft = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexTjLeftChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexTjRight() As Integer
        Get
            ReflexTjRight = mvarReflexTjRight
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexTjRight = Value Then Return
            mvarReflexTjRight = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexTjRightChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexKjLeft() As Integer
        Get
            ReflexKjLeft = mvarReflexKjLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexKjLeft = Value Then Return
            mvarReflexKjLeft = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexKjLeftChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexKjRight() As Integer
        Get
            ReflexKjRight = mvarReflexKjRight
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexKjRight = Value Then Return
            mvarReflexKjRight = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexKjRightChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexAjLeft() As Integer
        Get
            ReflexAjLeft = mvarReflexAjLeft
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexAjLeft = Value Then Return
            mvarReflexAjLeft = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexAjLeftChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexAjRight() As Integer
        Get
            ReflexAjRight = mvarReflexAjRight
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexAjRight = Value Then Return
            mvarReflexAjRight = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexAjRightChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexPlantarsLeft() As Integer
        Get
            ReflexPlantarsLeft = mvarReflexPlantarsLeft
        End Get
        Set(ByVal Value As Integer)
            ' Plantar values are stored as given. Only StrReflexPlantarsLeft limits which ones are
            ' shown.
            If mvarReflexPlantarsLeft = Value Then Return
            mvarReflexPlantarsLeft = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexPlantarsLeftChanged(System.EventArgs.Empty)
        End Set
    End Property

    Public Property ReflexPlantarsRight() As Integer
        Get
            ReflexPlantarsRight = mvarReflexPlantarsRight
        End Get
        Set(ByVal Value As Integer)
            If mvarReflexPlantarsRight = Value Then Return
            mvarReflexPlantarsRight = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnReflexPlantarsRightChanged(System.EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' General notes follow the same case-insensitive no-change rule as the other notes.
    ''' </summary>
    Public Property CNSNotes() As String
        Get
            CNSNotes = mvarCNSNotes
        End Get
        Set(ByVal Value As String)
            ' Same StrComp Text rule as the other notes: a case-only edit is dropped.
            If StrComp(mvarCNSNotes, Value, CompareMethod.Text) = 0 Then Return
            mvarCNSNotes = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnCNSNotesChanged(System.EventArgs.Empty)
        End Set
    End Property

#End Region

#Region " Public RaiseEvents "
    ''' <summary>
    ''' Raised after each specific Changed event with the property name, except while an edit is
    ''' open. EndEdit also raises it with "All".
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit for a record that has never been through EndEdit, so the owner can act
    ''' on the abandoned record.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler
    ''' <summary>
    ''' The per-property events below are raised even during an edit session, unlike
    ''' PropertyChanged.
    ''' </summary>
    Public Event IDChanged As System.EventHandler
    Public Event DBImgChanged As System.EventHandler
    ''' <summary>
    ''' Paired with the PropertyChanged name "Annotation" rather than "Img".
    ''' </summary>
    Public Event ImgChanged As System.EventHandler
    Public Event EncounterIDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event CranialChanged As System.EventHandler
    Public Event CranialNotesChanged As System.EventHandler
    Public Event MotorChanged As System.EventHandler
    Public Event MotorNotesChanged As System.EventHandler
    Public Event SensationChanged As System.EventHandler
    Public Event SensationNotesChanged As System.EventHandler
    Public Event ToneChanged As System.EventHandler
    Public Event ToneNotesChanged As System.EventHandler
    Public Event TremorChanged As System.EventHandler
    Public Event TremorNotesChanged As System.EventHandler
    Public Event CoordinationChanged As System.EventHandler
    Public Event CoordinationNotesChanged As System.EventHandler
    Public Event GaitChanged As System.EventHandler
    Public Event GaitNotesChanged As System.EventHandler
    Public Event RombergChanged As System.EventHandler
    Public Event RombergNotesChanged As System.EventHandler
    Public Event GCSChanged As System.EventHandler
    Public Event MSQChanged As System.EventHandler
    Public Event ReflexesChanged As System.EventHandler
    Public Event ReflexSjLeftChanged As System.EventHandler
    Public Event ReflexSjRightChanged As System.EventHandler
    Public Event ReflexBjLeftChanged As System.EventHandler
    Public Event ReflexBjRightChanged As System.EventHandler
    Public Event ReflexTjLeftChanged As System.EventHandler
    Public Event ReflexTjRightChanged As System.EventHandler
    Public Event ReflexKjLeftChanged As System.EventHandler
    Public Event ReflexKjRightChanged As System.EventHandler
    Public Event ReflexAjLeftChanged As System.EventHandler
    Public Event ReflexAjRightChanged As System.EventHandler
    Public Event ReflexPlantarsLeftChanged As System.EventHandler
    Public Event ReflexPlantarsRightChanged As System.EventHandler
    Public Event CNSNotesChanged As System.EventHandler
#End Region

#Region " Protected RaiseEvents "
    ''' <summary>
    ''' Single gate for PropertyChanged. Every per-property notice and the EndEdit "All" notice pass
    ''' through here.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While BeginEdit's snapshot is active, property notices are dropped. EndEdit then sends a
        ' single "All" notice in their place.
        If mIsEditing Then Return
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Unlike OnPropertyChanged, this is not blocked by mIsEditing, so CancelEdit can raise
    ''' RemoveMe while the edit is still open.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
    ''' <summary>
    ''' Wraps a property name in event args. The name strings below must match the property names
    ''' for binding listeners.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Same order as every On...Changed handler here: the specific event first, then the named
    ''' PropertyChanged.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnDBImgChanged(ByVal e As System.EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")
    End Sub
    ''' <summary>
    ''' Raises ImgChanged and reports the change under the name "Annotation".
    ''' </summary>
    Protected Sub OnImgChanged(ByVal e As System.EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub
    Protected Sub OnEncounterIDChanged(ByVal e As System.EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub
    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnCranialChanged(ByVal e As System.EventArgs)
        RaiseEvent CranialChanged(Me, e)
        OnPropertyChangedMethod("Cranial")
    End Sub
    Protected Sub OnCranialNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent CranialNotesChanged(Me, e)
        OnPropertyChangedMethod("CranialNotes")
    End Sub
    Protected Sub OnMotorChanged(ByVal e As System.EventArgs)
        RaiseEvent MotorChanged(Me, e)
        OnPropertyChangedMethod("Motor")
    End Sub
    Protected Sub OnMotorNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent MotorNotesChanged(Me, e)
        OnPropertyChangedMethod("MotorNotes")
    End Sub
    Protected Sub OnSensationChanged(ByVal e As System.EventArgs)
        RaiseEvent SensationChanged(Me, e)
        OnPropertyChangedMethod("Sensation")
    End Sub
    Protected Sub OnSensationNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent SensationNotesChanged(Me, e)
        OnPropertyChangedMethod("SensationNotes")
    End Sub
    Protected Sub OnToneChanged(ByVal e As System.EventArgs)
        RaiseEvent ToneChanged(Me, e)
        OnPropertyChangedMethod("Tone")
    End Sub
    Protected Sub OnToneNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent ToneNotesChanged(Me, e)
        OnPropertyChangedMethod("ToneNotes")
    End Sub
    Protected Sub OnTremorChanged(ByVal e As System.EventArgs)
        RaiseEvent TremorChanged(Me, e)
        OnPropertyChangedMethod("Tremor")
    End Sub
    Protected Sub OnTremorNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent TremorNotesChanged(Me, e)
        OnPropertyChangedMethod("TremorNotes")
    End Sub
    Protected Sub OnCoordinationChanged(ByVal e As System.EventArgs)
        RaiseEvent CoordinationChanged(Me, e)
        OnPropertyChangedMethod("Coordination")
    End Sub
    Protected Sub OnCoordinationNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent CoordinationNotesChanged(Me, e)
        OnPropertyChangedMethod("CoordinationNotes")
    End Sub
    Protected Sub OnGaitChanged(ByVal e As System.EventArgs)
        RaiseEvent GaitChanged(Me, e)
        OnPropertyChangedMethod("Gait")
    End Sub
    Protected Sub OnGaitNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent GaitNotesChanged(Me, e)
        OnPropertyChangedMethod("GaitNotes")
    End Sub
    Protected Sub OnRombergChanged(ByVal e As System.EventArgs)
        RaiseEvent RombergChanged(Me, e)
        OnPropertyChangedMethod("Romberg")
    End Sub
    Protected Sub OnRombergNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent RombergNotesChanged(Me, e)
        OnPropertyChangedMethod("RombergNotes")
    End Sub
    Protected Sub OnGCSChanged(ByVal e As System.EventArgs)
        RaiseEvent GCSChanged(Me, e)
        OnPropertyChangedMethod("GCS")
    End Sub
    Protected Sub OnMSQChanged(ByVal e As System.EventArgs)
        RaiseEvent MSQChanged(Me, e)
        OnPropertyChangedMethod("MSQ")
    End Sub
    Protected Sub OnReflexesChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexesChanged(Me, e)
        OnPropertyChangedMethod("Reflexes")
    End Sub
    Protected Sub OnReflexSjLeftChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexSjLeftChanged(Me, e)
        OnPropertyChangedMethod("ReflexSjLeft")
    End Sub
    Protected Sub OnReflexSjRightChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexSjRightChanged(Me, e)
        OnPropertyChangedMethod("ReflexSjRight")
    End Sub
    Protected Sub OnReflexBjLeftChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexBjLeftChanged(Me, e)
        OnPropertyChangedMethod("ReflexBjLeft")
    End Sub
    Protected Sub OnReflexBjRightChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexBjRightChanged(Me, e)
        OnPropertyChangedMethod("ReflexBjRight")
    End Sub
    Protected Sub OnReflexTjLeftChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexTjLeftChanged(Me, e)
        OnPropertyChangedMethod("ReflexTjLeft")
    End Sub
    Protected Sub OnReflexTjRightChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexTjRightChanged(Me, e)
        OnPropertyChangedMethod("ReflexTjRight")
    End Sub
    Protected Sub OnReflexKjLeftChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexKjLeftChanged(Me, e)
        OnPropertyChangedMethod("ReflexKjLeft")
    End Sub
    Protected Sub OnReflexKjRightChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexKjRightChanged(Me, e)
        OnPropertyChangedMethod("ReflexKjRight")
    End Sub
    Protected Sub OnReflexAjLeftChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexAjLeftChanged(Me, e)
        OnPropertyChangedMethod("ReflexAjLeft")
    End Sub
    Protected Sub OnReflexAjRightChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexAjRightChanged(Me, e)
        OnPropertyChangedMethod("ReflexAjRight")
    End Sub
    Protected Sub OnReflexPlantarsLeftChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexPlantarsLeftChanged(Me, e)
        OnPropertyChangedMethod("ReflexPlantarsLeft")
    End Sub
    Protected Sub OnReflexPlantarsRightChanged(ByVal e As System.EventArgs)
        RaiseEvent ReflexPlantarsRightChanged(Me, e)
        OnPropertyChangedMethod("ReflexPlantarsRight")
    End Sub
    Protected Sub OnCNSNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent CNSNotesChanged(Me, e)
        OnPropertyChangedMethod("CNSNotes")
    End Sub
#End Region

#Region " Internal Friend subs "
    ''' <summary>
    ''' Only code in the same assembly can reset the persistent flag. Setters never clear it.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' Marks the record as no longer new. Only code in the same assembly can call it, and nothing
    ''' in this class does.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#End Region

#Region " Object State Functionality "
#Region " Private Variables "

    ''' <summary>
    ''' True between SaveState and EndEdit, CancelEdit or RestoreState. It blocks PropertyChanged
    ''' and makes a repeated BeginEdit a no-op.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. While it is True, CancelEdit raises RemoveMe instead of
    ''' rolling back.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Set by every stored change and cleared at BeginEdit and EndEdit. It decides whether EndEdit
    ''' sends the "All" notice.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
#End Region

#Region " IEditableObject Implementation "

    ''' <summary>
    ''' Starts an edit session by snapshotting every field. A nested call while editing keeps the
    ''' first snapshot.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            ' The per-session flag is reset so that EndEdit reports only changes made after this
            ' point.
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless an edit is open. A record never ended goes to the owner through
    ''' RemoveMe; any other record is rolled back to the snapshot.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If Not mIsEditing Then Return
        ' For a never-committed record the fields are not restored: the edited values stay in the
        ' object when RemoveMe is raised.
        If mIsEditableNew Then
            OnRemoveMe(New System.EventArgs)
            ' The session is closed here by hand, because RestoreState, which would otherwise
            ' clear the flag, is skipped.
            mIsEditing = False
            Return
        End If
        ' RestoreState also clears mIsEditing, which closes the session.
        RestoreState()
    End Sub

    ''' <summary>
    ''' Closes the session whether or not BeginEdit ran. From here on, CancelEdit rolls back instead
    ''' of raising RemoveMe.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        ' Property notices were suppressed during the edit, so one catch-all notice is sent
        ' instead. It goes out after mIsEditing is cleared, so the gate lets it through.
        If mIsEditableDirty Then
            ' "All" is not the name of any property here, so a listener that reacts by name must
            ' treat it as a general change.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If

        ' Cleared after the notice, so a second EndEdit without changes sends nothing.
        mIsEditableDirty = False
    End Sub

#End Region
#End Region

#Region " Object State Functionality "
#Region " Private Variables "
    ''' <summary>
    ''' Snapshot copies of the backing fields, filled by SaveState and read back by RestoreState.
    ''' Their values mean nothing outside an edit session.
    ''' </summary>
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mCranial As HWSCommon.Enums.NormalAbnormal
    Private mCranialNotes As String
    Private mMotor As HWSCommon.Enums.NormalAbnormal
    Private mMotorNotes As String
    Private mSensation As HWSCommon.Enums.NormalAbnormal
    Private mSensationNotes As String
    Private mTone As HWSCommon.Enums.NormalAbnormal
    Private mToneNotes As String
    Private mTremor As HWSCommon.Enums.NormalAbnormal
    Private mTremorNotes As String
    Private mCoordination As HWSCommon.Enums.NormalAbnormal
    Private mCoordinationNotes As String
    Private mGait As HWSCommon.Enums.NormalAbnormal
    Private mGaitNotes As String
    Private mRomberg As HWSCommon.Enums.NormalAbnormal
    Private mRombergNotes As String
    Private mGCS As Integer
    Private mMSQ As Integer
    ''' <summary>
    ''' Snapshots of the two persistent flags, so a cancelled edit also restores IsDirty and IsNew.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mReflexes As HWSCommon.Enums.NormalAbnormal
    Private mReflexSjLeft As Integer
    Private mReflexSjRight As Integer
    Private mReflexBjLeft As Integer
    Private mReflexBjRight As Integer
    Private mReflexTjLeft As Integer
    Private mReflexTjRight As Integer
    Private mReflexKjLeft As Integer
    Private mReflexKjRight As Integer
    Private mReflexAjLeft As Integer
    Private mReflexAjRight As Integer
    Private mReflexPlantarsLeft As Integer
    Private mReflexPlantarsRight As Integer
    Private mCNSNotes As String
    Private mdbImg As String
    Private mImg As Byte()

    ''' <summary>
    ''' Copies every backing field into its snapshot and opens the session. BeginEdit calls it only
    ''' when no session is open, so an earlier snapshot is never overwritten.
    ''' </summary>
    Private Sub SaveState()
        ' note all properties will be backed up
        ' because editing one may effect another
        ' - so they are all sacred - and effect IsDirty.
        mIsEditing = True
        ' mIsEditing has already been set by this point, so PropertyChanged is blocked from here
        ' until the session ends.
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mCranial = mvarCranial
        mCranialNotes = mvarCranialNotes
        mMotor = mvarMotor
        mMotorNotes = mvarMotorNotes
        mSensation = mvarSensation
        mSensationNotes = mvarSensationNotes
        mTone = mvarTone
        mToneNotes = mvarToneNotes
        mTremor = mvarTremor
        mTremorNotes = mvarTremorNotes
        mCoordination = mvarCoordination
        mCoordinationNotes = mvarCoordinationNotes
        mGait = mvarGait
        mGaitNotes = mvarGaitNotes
        mRomberg = mvarRomberg
        mRombergNotes = mvarRombergNotes
        mGCS = mvarGCS
        mMSQ = mvarMSQ
        mReflexes = mvarReflexes
        mReflexSjLeft = mvarReflexSjLeft
        mReflexSjRight = mvarReflexSjRight
        mReflexBjLeft = mvarReflexBjLeft
        mReflexBjRight = mvarReflexBjRight
        mReflexTjLeft = mvarReflexTjLeft
        mReflexTjRight = mvarReflexTjRight
        mReflexKjLeft = mvarReflexKjLeft
        mReflexKjRight = mvarReflexKjRight
        mReflexAjLeft = mvarReflexAjLeft
        mReflexAjRight = mvarReflexAjRight
        mReflexPlantarsLeft = mvarReflexPlantarsLeft
        mReflexPlantarsRight = mvarReflexPlantarsRight
        mCNSNotes = mvarCNSNotes
        ' The persistent flags are captured too, and RestoreState reapplies them.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mdbImg = mvardbImg
        ' The array is stored by reference. Rollback restores which array the record points to,
        ' not bytes changed inside that same array.
        mImg = mvarimg
    End Sub

    ''' <summary>
    ''' Also puts back IsDirty and IsNew as they were at BeginEdit, so a cancelled edit does not
    ''' leave the record marked for saving. The annotation bytes are in the snapshot too, so a
    ''' drawing replaced during the edit goes back as well.
    ''' </summary>
    Private Sub RestoreState()
        ' Fields are written directly rather than through the setters. Rolled-back values
        ' therefore raise no Changed events, and mIsEditableDirty keeps its value.
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarCranial = mCranial
        mvarCranialNotes = mCranialNotes
        mvarMotor = mMotor
        mvarMotorNotes = mMotorNotes
        mvarSensation = mSensation
        mvarSensationNotes = mSensationNotes
        mvarTone = mTone
        mvarToneNotes = mToneNotes
        mvarTremor = mTremor
        mvarTremorNotes = mTremorNotes
        mvarCoordination = mCoordination
        mvarCoordinationNotes = mCoordinationNotes
        mvarGait = mGait
        mvarGaitNotes = mGaitNotes
        mvarRomberg = mRomberg
        mvarRombergNotes = mRombergNotes
        mvarGCS = mGCS
        mvarMSQ = mMSQ
        ' Restoring the flag means changes made only during the cancelled edit no longer count as
        ' unsaved.
        mvarIsDirty = mIsDirty
        mvarReflexes = mReflexes
        mvarReflexSjLeft = mReflexSjLeft
        mvarReflexSjRight = mReflexSjRight
        mvarReflexBjLeft = mReflexBjLeft
        mvarReflexBjRight = mReflexBjRight
        mvarReflexTjLeft = mReflexTjLeft
        mvarReflexTjRight = mReflexTjRight
        mvarReflexKjLeft = mReflexKjLeft
        mvarReflexKjRight = mReflexKjRight
        mvarReflexAjLeft = mReflexAjLeft
        mvarReflexAjRight = mReflexAjRight
        mvarReflexPlantarsLeft = mReflexPlantarsLeft
        mvarReflexPlantarsRight = mReflexPlantarsRight
        mvarCNSNotes = mCNSNotes
        mvarIsNew = mIsNew
        mvardbImg = mdbImg
        mvarimg = mImg
        ' Cleared last, which ends the session. PropertyChanged is unblocked, but no notice is
        ' sent for the restored values.
        mIsEditing = False
    End Sub

#End Region
#End Region

#Region " Expose Properties "

#Region " Public ReadOnly Properties "
    ''' <summary>
    ''' Display form of ID: Nothing for the -1 sentinel, otherwise the number as text.
    ''' </summary>
    Public ReadOnly Property StrID() As String
        Get
            If ID = -1 Then Return Nothing
            ' Assigning the Integer to the String return value converts it implicitly, so 42
            ' becomes "42".
            StrID = Me.ID
        End Get
    End Property

    Public ReadOnly Property StrEncounterID() As String
        Get
            ' The -1 sentinel gives Nothing, so GetXML and IsEmpty treat an unset link as absent.
            If EncounterID = CInt(-1) Then Return Nothing
            StrEncounterID = EncounterID
        End Get
    End Property

    Public ReadOnly Property StrPatientID() As String
        Get
            If PatientID = CInt(-1) Then Return Nothing
            StrPatientID = PatientID
        End Get
    End Property

    ''' <summary>
    ''' Display name of the rating. The zero value gives Nothing.
    ''' </summary>
    Public ReadOnly Property StrCranial() As String
        Get
            ' A zero rating means "not recorded", so no text is produced.
            If Cranial = CInt(0) Then Return Nothing
            ' Enum.GetName returns the member name for a defined value and Nothing for a number
            ' that the enum does not define.
            StrCranial = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Cranial)
        End Get
    End Property

    Public ReadOnly Property StrMotor() As String
        Get
            If Motor = CInt(0) Then Return Nothing
            StrMotor = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Motor)
        End Get
    End Property

    Public ReadOnly Property StrSensation() As String
        Get
            If Sensation = CInt(0) Then Return Nothing
            StrSensation = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Sensation)
        End Get
    End Property

    Public ReadOnly Property StrTone() As String
        Get
            If Tone = CInt(0) Then Return Nothing
            StrTone = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Tone)
        End Get
    End Property

    Public ReadOnly Property StrTremor() As String
        Get
            If Tremor = CInt(0) Then Return Nothing
            StrTremor = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Tremor)
        End Get
    End Property

    Public ReadOnly Property StrCoordination() As String
        Get
            If Coordination = CInt(0) Then Return Nothing
            StrCoordination = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Coordination)
        End Get
    End Property

    Public ReadOnly Property StrGait() As String
        Get
            If Gait = CInt(0) Then Return Nothing
            StrGait = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Gait)
        End Get
    End Property

    ''' <summary>
    ''' Adds a sign to the rating text, giving "Normal (-)" or "Abnormal (+)".
    ''' </summary>
    Public ReadOnly Property StrRomberg() As String
        Get
            If Romberg = CInt(0) Then Return Nothing
            ' Any nonzero value other than Normal or Abnormal matches neither branch and leaves
            ' the property returning Nothing.
            If Romberg = CInt(HWSCommon.Enums.NormalAbnormal.Normal) Then
                Return "Normal (-)"
            ElseIf Romberg = CInt(HWSCommon.Enums.NormalAbnormal.Abnormal) Then
                Return "Abnormal (+)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only -1 is blank. A score of 0 gives "0", which makes IsEmpty False.
    ''' </summary>
    Public ReadOnly Property StrGCS() As String
        Get
            If GCS = CInt(-1) Then Return Nothing
            StrGCS = GCS
        End Get
    End Property

    Public ReadOnly Property StrMSQ() As String
        Get
            If MSQ = CInt(-1) Then Return Nothing
            StrMSQ = MSQ
        End Get
    End Property

    ''' <summary>
    ''' Overall reflex rating as an enum name, with Nothing for zero.
    ''' </summary>
    Public ReadOnly Property StrReflexes() As String
        Get
            If Reflexes = CInt(0) Then Return Nothing
            StrReflexes = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Reflexes)
        End Get
    End Property

    ''' <summary>
    ''' Grade text: -1 gives Nothing, 0 gives "Absent", and any other value gets a plus sign.
    ''' </summary>
    Public ReadOnly Property StrReflexSjLeft() As String
        Get
            If ReflexSjLeft = CInt(-1) Then
                Return Nothing
            ElseIf ReflexSjLeft = CInt(0) Then
                Return "Absent"
            Else
                ' The number is concatenated with "+", so a grade of 2 gives "2+".
                Return ReflexSjLeft & "+"
            End If

        End Get
    End Property

    Public ReadOnly Property StrReflexSjRight() As String
        Get
            If ReflexSjRight = CInt(-1) Then
                Return Nothing
            ElseIf ReflexSjRight = CInt(0) Then
                Return "Absent"
            Else
                ' Same grade mapping as the left side, for example 3 gives "3+".
                Return ReflexSjRight & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexBjLeft() As String
        Get
            If ReflexBjLeft = CInt(-1) Then
                Return Nothing
            ElseIf ReflexBjLeft = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexBjLeft & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexBjRight() As String
        Get
            If ReflexBjRight = CInt(-1) Then
                Return Nothing
            ElseIf ReflexBjRight = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexBjRight & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexTjLeft() As String
        Get
            If ReflexTjLeft = CInt(-1) Then
                Return Nothing
            ElseIf ReflexTjLeft = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexTjLeft & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexTjRight() As String
        Get
            If ReflexTjRight = CInt(-1) Then
                Return Nothing
            ElseIf ReflexTjRight = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexTjRight & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexKjLeft() As String
        Get
            If ReflexKjLeft = CInt(-1) Then
                Return Nothing
            ElseIf ReflexKjLeft = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexKjLeft & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexKjRight() As String
        Get
            If ReflexKjRight = CInt(-1) Then
                Return Nothing
            ElseIf ReflexKjRight = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexKjRight & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexAjLeft() As String
        Get
            If ReflexAjLeft = CInt(-1) Then
                Return Nothing
            ElseIf ReflexAjLeft = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexAjLeft & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrReflexAjRight() As String
        Get
            If ReflexAjRight = CInt(-1) Then
                Return Nothing
            ElseIf ReflexAjRight = CInt(0) Then
                Return "Absent"
            Else
                Return ReflexAjRight & "+"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Plantar text: 1 is "Up", 2 is "Absent" and 3 is "Down". Every other value, including 0 and
    ''' -1, gives Nothing.
    ''' </summary>
    Public ReadOnly Property StrReflexPlantarsLeft() As String
        Get
            If ReflexPlantarsLeft = CInt(-1) Then
                Return Nothing
            ElseIf ReflexPlantarsLeft = CInt(0) Then
                ' Unlike the other reflexes, 0 is not shown as "Absent" here; that label belongs
                ' to the value 2.
                Return Nothing
            ElseIf ReflexPlantarsLeft = CInt(1) Then
                Return "Up"
            ElseIf ReflexPlantarsLeft = CInt(2) Then
                Return "Absent"
            ElseIf ReflexPlantarsLeft = CInt(3) Then
                Return "Down"
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as the left plantar: 1 is "Up", 2 is "Absent" and 3 is "Down".
    ''' </summary>
    Public ReadOnly Property StrReflexPlantarsRight() As String
        Get
            If ReflexPlantarsRight = CInt(-1) Then
                Return Nothing
            ElseIf ReflexPlantarsRight = CInt(0) Then
                Return Nothing
            ElseIf ReflexPlantarsRight = CInt(1) Then
                Return "Up"
            ElseIf ReflexPlantarsRight = CInt(2) Then
                Return "Absent"
            ElseIf ReflexPlantarsRight = CInt(3) Then
                Return "Down"
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public ReadOnly Properties "
    ''' <summary>
    ''' True only when nothing clinical has been entered. The ID, EncounterID and PatientID fields
    ''' are not checked, so a record with only links set still counts as empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' Checks stop at the first filled field, so the order affects only speed, not the
            ' result.
            If Not Cranial = CInt(0) Then Return False
            ' Trim of Nothing gives "", so unset notes and notes of only spaces both count as
            ' empty.
            If Not Trim(CranialNotes) = "" Then Return False
            If Not Motor = CInt(0) Then Return False
            If Not Trim(MotorNotes) = "" Then Return False
            If Not Sensation = CInt(0) Then Return False
            If Not Trim(SensationNotes) = "" Then Return False
            If Not Tone = CInt(0) Then Return False
            If Not Trim(ToneNotes) = "" Then Return False
            If Not Tremor = CInt(0) Then Return False
            If Not Trim(TremorNotes) = "" Then Return False
            If Not Coordination = CInt(0) Then Return False
            If Not Trim(CoordinationNotes) = "" Then Return False
            If Not Gait = CInt(0) Then Return False
            If Not Trim(GaitNotes) = "" Then Return False
            If Not Romberg = CInt(0) Then Return False
            If Not Trim(RombergNotes) = "" Then Return False
            ' The Str checks also cover the numeric fields, so emptiness follows their sentinel
            ' rules: GCS 0 or a reflex grade of 0 ("Absent") makes the record non-empty, but a
            ' plantar value of 0 does not.
            If Not Trim(StrCranial) = "" Then Return False
            If Not Trim(StrMotor) = "" Then Return False
            If Not Trim(StrSensation) = "" Then Return False
            If Not Trim(StrTone) = "" Then Return False
            If Not Trim(StrTremor) = "" Then Return False
            If Not Trim(StrCoordination) = "" Then Return False
            If Not Trim(StrGait) = "" Then Return False
            If Not Trim(StrRomberg) = "" Then Return False
            ' GCS and MSQ are checked only through their text forms, so -1 is empty and any other
            ' score is not.
            If Not Trim(StrGCS) = "" Then Return False
            If Not Trim(StrMSQ) = "" Then Return False
            If Not Trim(StrReflexes) = "" Then Return False
            If Not Trim(StrReflexSjLeft) = "" Then Return False
            If Not Trim(StrReflexSjRight) = "" Then Return False
            If Not Trim(StrReflexBjLeft) = "" Then Return False
            If Not Trim(StrReflexBjRight) = "" Then Return False
            If Not Trim(StrReflexTjLeft) = "" Then Return False
            If Not Trim(StrReflexTjRight) = "" Then Return False
            If Not Trim(StrReflexKjLeft) = "" Then Return False
            If Not Trim(StrReflexKjRight) = "" Then Return False
            If Not Trim(StrReflexAjLeft) = "" Then Return False
            If Not Trim(StrReflexAjRight) = "" Then Return False
            ' Plantar values outside 1 to 3 give Nothing and so leave the record empty.
            If Not Trim(StrReflexPlantarsLeft) = "" Then Return False
            If Not Trim(StrReflexPlantarsRight) = "" Then Return False
            If Not Trim(CNSNotes) = "" Then Return False
            ' Any annotation bytes make the record non-empty.
            If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then Return False
            ' A stored image name also counts. Reading the default indexer on a record with no
            ' annotation fills in DBImg, after which IsEmpty becomes False.
            If DBImg IsNot Nothing AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property
#End Region

#Region " XML - Output "
    ''' <summary>
    ''' Builds the record's XML as a run of field fragments through ToXml, with no root element. An
    ''' empty record gives Nothing.
    ''' </summary>
    Public Function GetXML() As String
        ' An empty record produces no XML at all, rather than a set of blank fragments.
        If IsEmpty Then
            Return Nothing
        End If
        ' The variable starts as Nothing. VB's + treats Nothing as "" when joined with a string,
        ' so the first += works.
        Dim strXML As String
        ' Fragments are written in fixed order: notes first, then ratings, scores, reflexes,
        ' general notes, image name and annotation. Readers of this XML see that order.
        strXML += ToXml("cranialnotes ", CranialNotes)
        strXML += ToXml("motornotes ", MotorNotes)
        strXML += ToXml("sensationnotes ", SensationNotes)
        strXML += ToXml("tonenotes ", ToneNotes)
        strXML += ToXml("tremornotes ", TremorNotes)
        strXML += ToXml("coordinationnotes ", CoordinationNotes)
        strXML += ToXml("gaitnotes ", GaitNotes)
        strXML += ToXml("rombergnotes ", RombergNotes)
        ' Ratings are written in their display form, so zero values reach ToXml as Nothing.
        strXML += ToXml("cranial ", StrCranial)
        strXML += ToXml("motor ", StrMotor)
        strXML += ToXml("sensation ", StrSensation)
        strXML += ToXml("tone ", StrTone)
        strXML += ToXml("tremor ", StrTremor)
        strXML += ToXml("coordination ", StrCoordination)
        strXML += ToXml("gait ", StrGait)
        strXML += ToXml("romberg ", StrRomberg)
        strXML += ToXml("gcs ", StrGCS)
        strXML += ToXml("msq ", StrMSQ)
        ' Reflex grades go out as display text, such as "2+" or "Absent", not as raw numbers.
        strXML += ToXml("reflexes", StrReflexes)
        strXML += ToXml("reflexsjleft", StrReflexSjLeft)
        strXML += ToXml("reflexsjright", StrReflexSjRight)
        strXML += ToXml("reflexbjleft", StrReflexBjLeft)
        strXML += ToXml("reflexbjright", StrReflexBjRight)
        strXML += ToXml("reflextjleft", StrReflexTjLeft)
        strXML += ToXml("reflextjright", StrReflexTjRight)
        strXML += ToXml("reflexkjleft", StrReflexKjLeft)
        strXML += ToXml("reflexkjright", StrReflexKjRight)
        strXML += ToXml("reflexajleft", StrReflexAjLeft)
        strXML += ToXml("reflexajright", StrReflexAjRight)
        strXML += ToXml("reflexplantarsleft", StrReflexPlantarsLeft)
        strXML += ToXml("reflexplantarsright", StrReflexPlantarsRight)
        strXML += ToXml("cnsnotes", CNSNotes)
        ' The stored image name is written as it stands, not as the full path that GetImg builds.
        strXML += ToXml("dbimg", DBImg)

        ' The annotation element is added only when there are drawing bytes.
        If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then
            ' The converted bytes are wrapped between ImgTag and a closing "}".
            strXML += ToXml("annotation", ImgTag & StrImg(Annotation) & "}")
        End If

        ' Returns the joined fragments.
        Return strXML
    End Function

#End Region
#End Region

End Class
