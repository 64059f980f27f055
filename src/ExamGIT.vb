' Holds one examination record: a set of YesNo and NormalAbnormal findings, each with a free-text
' note, plus ID, encounter and patient keys, a default image file name (DBImg) and an annotation
' byte array. Every setter follows the same path: it ignores unchanged values, sets the
' persistence dirty flag and the edit-session dirty flag, raises the property's own event, and
' then raises PropertyChanged unless an IEditableObject edit is open. BeginEdit snapshots all
' persisted fields. CancelEdit either rolls them back or asks the holder to remove the object, and
' EndEdit sends one combined notification. IsEmpty and the Str properties feed GetXML, which turns
' the record into XML fragments.
Imports HWSCommon.Enums

Public Class ExamGIT
    Implements System.ComponentModel.IEditableObject

#Region " Private Variables "
    ''' <summary>
    ''' File name of the default image, relative to the null-images folder that GetImg puts in front
    ''' of it; Nothing or "" means no default image is chosen.
    ''' </summary>
    Private mvardbImg As String
    ''' <summary>
    ''' -1 marks an ID not yet assigned, and EncounterID and PatientID use the same sentinel. The
    ''' Str ID properties turn -1 into Nothing, so IsEmpty and GetXML treat it as absent.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarEncounterID As Integer = -1
    Private mvarPatientID As Integer = -1
    ''' <summary>
    ''' Findings are stored as enum values; their zero value, which is what Nothing converts to, is
    ''' what IsEmpty and the Str properties treat as unset.
    ''' </summary>
    Private mvarTenderness As YesNo
    Private mvarTendernessNotes As String
    Private mvarMasses As YesNo
    Private mvarMassesNotes As String
    Private mvarAscites As YesNo
    Private mvarAscitesNotes As String
    Private mvarSplenomegaly As YesNo
    Private mvarSplenomegalyNotes As String
    Private mvarHepatomegaly As YesNo
    Private mvarHepatomegalyNotes As String
    Private mvarDistension As YesNo
    Private mvarDistensionNotes As String
    Private mvarBowelSound As YesNo
    Private mvarBowelSoundNotes As String
    Private mvarRectalExam As HWSCommon.Enums.NormalAbnormal
    Private mvarRectalExamNotes As String
    Private mvarOralExam As HWSCommon.Enums.NormalAbnormal
    Private mvarOralExamNotes As String
    Private mvarNutrition As HWSCommon.Enums.NormalAbnormal
    Private mvarNutritionNotes As String
    Private mvarJaundice As YesNo
    Private mvarJaundiceNotes As String
    Private mvarSpiderNaevi As YesNo
    Private mvarSpiderNaeviNotes As String
    ''' <summary>
    ''' Persistence dirty flag: every setter that stores a value sets it, only clearDirty or a
    ''' rollback clears it, and edit snapshots save and restore it.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True for a fresh instance and only clearNew sets it False. It is separate from
    ''' mIsEditableNew, which tracks the edit session instead.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarHernia As YesNo
    Private mvarHerniaNotes As String
    Private mvarGITNotes As String
    Private mvarimg As Byte()   'New in v2.1.0.0 - returns image from ImgAnnotation field


#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Picks the default image by gender after upper-casing, so "m" and "M" both give the male
    ''' image. Any other value, including "" or "F", gives the female image.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            gender = UCase(gender)
            If gender = "M" Then
                Return GIT_IMG_M1
            Else
                Return GIT_IMG_F1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other setters, this one has no equality check. Assigning the same array, or
    ''' Nothing again, still marks the record dirty and raises ImgChanged and PropertyChanged.
    ''' </summary>
    Public Property Annotation() As Byte()
        Get
            Return mvarimg
        End Get
        Set(ByVal Value As Byte())
            mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnImgChanged(EventArgs.Empty)
        End Set
    End Property

    Public Event DBImgChanged As System.EventHandler

    Public Property DBImg() As String
        Get
            Return mvardbImg
        End Get
        Set(ByVal Value As String)


            ' VB string inequality treats Nothing and "" as equal, so switching between them
            ' counts as no change and raises nothing.
            If mvardbImg <> Value Then
                mvardbImg = Value

                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Reading this default property can change state: it may rewrite DBImg, which marks the record
    ''' dirty and raises DBImgChanged. The image is chosen again when a different gender is passed
    ''' than last time or no DBImg is set yet. With an annotation present, DBImg is cleared so the
    ''' caller gets Nothing; otherwise the gender's default file is stored.
    ''' </summary>
    Default Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get

            'v2.1.0.0 - Support for new ImgAnnotation
            If (Not _tempgender Is Nothing AndAlso _tempgender <> gender) OrElse Me.DBImg Is Nothing OrElse Me.DBImg = "" Then
                ' Trace: no annotation, DBImg empty, gender "M", so _tempgender becomes "M", DBImg
                ' becomes the male file, and the result is the null-images path followed by that
                ' file. A later call with "F" enters here again and switches to the female file.
                If Not Me.Annotation Is Nothing AndAlso Me.Annotation.Length > 0 Then
                    Me.DBImg = Nothing
                Else
                    ' The _tempgender test is case-sensitive, so "m" after "M" enters this branch
                    ' again. ImgFile maps both to the same file, so the DBImg setter sees no
                    ' change and raises nothing.
                    _tempgender = gender
                    Me.DBImg = ExamGIT.ImgFile(gender)
                End If
            End If

            ' When DBImg came from stored data and _tempgender is still Nothing, the branch above
            ' is skipped and the stored name is used whatever gender is passed.
            If Me.DBImg <> "" Then
                Return HWSCommon.MdlCommon.GetPath(HWSCommon.MdlCommon.Paths.NULL_IMAGES) & DBImg
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gender used for the last default-image choice; it stays Nothing until GetImg first picks
    ''' one, and edit snapshots do not include it.
    ''' </summary>
    Private _tempgender As String

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Every Integer and enum setter here works the same way: it stores only on a real
            ' change, sets both dirty flags, then raises the specific event, which in turn raises
            ' PropertyChanged.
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

    Public Property Tenderness() As YesNo
        Get
            Return mvarTenderness
        End Get
        Set(ByVal Value As YesNo)
            If mvarTenderness <> Value Then
                mvarTenderness = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTendernessChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TendernessNotes() As String
        Get
            Return mvarTendernessNotes
        End Get
        Set(ByVal Value As String)
            ' Notes setters compare with StrComp in text mode, which ignores case. Changing "Mild"
            ' to "mild" counts as no change, so the new casing is not stored and no event fires.
            If StrComp(mvarTendernessNotes, Value, CompareMethod.Text) <> 0 Then
                mvarTendernessNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTendernessNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Masses() As YesNo
        Get
            Return mvarMasses
        End Get
        Set(ByVal Value As YesNo)
            If mvarMasses <> Value Then
                mvarMasses = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMassesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MassesNotes() As String
        Get
            Return mvarMassesNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMassesNotes, Value, CompareMethod.Text) <> 0 Then
                mvarMassesNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMassesNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Ascites() As YesNo
        Get
            Return mvarAscites
        End Get
        Set(ByVal Value As YesNo)
            If mvarAscites <> Value Then
                mvarAscites = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAscitesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AscitesNotes() As String
        Get
            Return mvarAscitesNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAscitesNotes, Value, CompareMethod.Text) <> 0 Then
                mvarAscitesNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAscitesNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Splenomegaly() As YesNo
        Get
            Return mvarSplenomegaly
        End Get
        Set(ByVal Value As YesNo)
            If mvarSplenomegaly <> Value Then
                mvarSplenomegaly = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSplenomegalyChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SplenomegalyNotes() As String
        Get
            Return mvarSplenomegalyNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSplenomegalyNotes, Value, CompareMethod.Text) <> 0 Then
                mvarSplenomegalyNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSplenomegalyNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Hepatomegaly() As YesNo
        Get
            Return mvarHepatomegaly
        End Get
        Set(ByVal Value As YesNo)
            If mvarHepatomegaly <> Value Then
                mvarHepatomegaly = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHepatomegalyChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HepatomegalyNotes() As String
        Get
            Return mvarHepatomegalyNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHepatomegalyNotes, Value, CompareMethod.Text) <> 0 Then
                mvarHepatomegalyNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHepatomegalyNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Distension() As YesNo
        Get
            Return mvarDistension
        End Get
        Set(ByVal Value As YesNo)
            If mvarDistension <> Value Then
                mvarDistension = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDistensionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DistensionNotes() As String
        Get
            Return mvarDistensionNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDistensionNotes, Value, CompareMethod.Text) <> 0 Then
                mvarDistensionNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDistensionNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BowelSound() As YesNo
        Get
            Return mvarBowelSound
        End Get
        Set(ByVal Value As YesNo)
            If mvarBowelSound <> Value Then
                mvarBowelSound = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBowelSoundChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BowelSoundNotes() As String
        Get
            Return mvarBowelSoundNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBowelSoundNotes, Value, CompareMethod.Text) <> 0 Then
                mvarBowelSoundNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBowelSoundNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RectalExam() As NormalAbnormal
        Get
            Return mvarRectalExam
        End Get
        Set(ByVal Value As NormalAbnormal)
            If mvarRectalExam <> Value Then
                mvarRectalExam = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRectalExamChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RectalExamNotes() As String
        Get
            Return mvarRectalExamNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRectalExamNotes, Value, CompareMethod.Text) <> 0 Then
                mvarRectalExamNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRectalExamNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property OralExam() As NormalAbnormal
        Get
            Return mvarOralExam
        End Get
        Set(ByVal Value As NormalAbnormal)
            If mvarOralExam <> Value Then
                mvarOralExam = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOralExamChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property OralExamNotes() As String
        Get
            Return mvarOralExamNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarOralExamNotes, Value, CompareMethod.Text) <> 0 Then
                mvarOralExamNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOralExamNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Nutrition() As NormalAbnormal
        Get
            Return mvarNutrition
        End Get
        Set(ByVal Value As NormalAbnormal)
            If mvarNutrition <> Value Then
                mvarNutrition = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNutritionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NutritionNotes() As String
        Get
            Return mvarNutritionNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNutritionNotes, Value, CompareMethod.Text) <> 0 Then
                mvarNutritionNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNutritionNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Jaundice() As YesNo
        Get
            Return mvarJaundice
        End Get
        Set(ByVal Value As YesNo)
            If mvarJaundice <> Value Then
                mvarJaundice = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnJaundiceChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property JaundiceNotes() As String
        Get
            Return mvarJaundiceNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarJaundiceNotes, Value, CompareMethod.Text) <> 0 Then
                mvarJaundiceNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnJaundiceNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SpiderNaevi() As YesNo
        Get
            Return mvarSpiderNaevi
        End Get
        Set(ByVal Value As YesNo)
            If mvarSpiderNaevi <> Value Then
                mvarSpiderNaevi = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSpiderNaeviChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SpiderNaeviNotes() As String
        Get
            Return mvarSpiderNaeviNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSpiderNaeviNotes, Value, CompareMethod.Text) <> 0 Then
                mvarSpiderNaeviNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSpiderNaeviNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reports mvarIsNew; a CancelEdit rollback can return it to its value at BeginEdit.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Reports mvarIsDirty, which setters only ever raise to True; clearDirty and a rollback are
    ''' the ways it drops back.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public Property Hernia() As YesNo
        Get
            Return mvarHernia
        End Get
        Set(ByVal Value As YesNo)
            If mvarHernia <> Value Then
                mvarHernia = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHerniaChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HerniaNotes() As String
        Get
            Return mvarHerniaNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHerniaNotes, Value, CompareMethod.Text) <> 0 Then
                mvarHerniaNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHerniaNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' General notes for the whole record, not tied to one finding, with the same case-insensitive
    ''' change test as the other notes.
    ''' </summary>
    Public Property GITNotes() As String
        Get
            Return mvarGITNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarGITNotes, Value, CompareMethod.Text) <> 0 Then
                mvarGITNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGITNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " Events "

    'New event image has changed
    Public Event ImgChanged As System.EventHandler

    ''' <summary>
    ''' Sent through OnPropertyChanged only while no edit is open. During an edit the per-property
    ''' events below still fire, but this one is held back, and EndEdit sends a single "All"
    ''' notification instead.
    ''' </summary>
    Public Shadows Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler

    ''' <summary>
    ''' Raised by CancelEdit when an edit is cancelled before any EndEdit has completed, so the
    ''' holder can discard the object instead of rolling it back.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    ''' <summary>
    ''' Each of these fires from its setter only when the stored value actually changes. It fires
    ''' before PropertyChanged and is not held back by an open edit.
    ''' </summary>
    Public Event IDChanged As System.EventHandler
    Public Event EncounterIDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event TendernessChanged As System.EventHandler
    Public Event TendernessNotesChanged As System.EventHandler
    Public Event MassesChanged As System.EventHandler
    Public Event MassesNotesChanged As System.EventHandler
    Public Event AscitesChanged As System.EventHandler
    Public Event AscitesNotesChanged As System.EventHandler
    Public Event SplenomegalyChanged As System.EventHandler
    Public Event SplenomegalyNotesChanged As System.EventHandler
    Public Event HepatomegalyChanged As System.EventHandler
    Public Event HepatomegalyNotesChanged As System.EventHandler
    Public Event DistensionChanged As System.EventHandler
    Public Event DistensionNotesChanged As System.EventHandler
    Public Event BowelSoundChanged As System.EventHandler
    Public Event BowelSoundNotesChanged As System.EventHandler
    Public Event RectalExamChanged As System.EventHandler
    Public Event RectalExamNotesChanged As System.EventHandler
    Public Event OralExamChanged As System.EventHandler
    Public Event OralExamNotesChanged As System.EventHandler
    Public Event NutritionChanged As System.EventHandler
    Public Event NutritionNotesChanged As System.EventHandler
    Public Event JaundiceChanged As System.EventHandler
    Public Event JaundiceNotesChanged As System.EventHandler
    Public Event SpiderNaeviChanged As System.EventHandler
    Public Event SpiderNaeviNotesChanged As System.EventHandler
    Public Event HerniaChanged As System.EventHandler
    Public Event HerniaNotesChanged As System.EventHandler
    Public Event GITNotesChanged As System.EventHandler

#End Region

#Region " Protected Event Methods "

    ''' <summary>
    ''' The name passed on matches the public property, so bindings keyed on "DBImg" refresh.
    ''' </summary>
    Protected Sub OnDBImgChanged(ByVal e As System.EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        Me.OnPropertyChangedMethod("DBImg")
    End Sub

    ''' <summary>
    ''' Reports under "Annotation", the property name, not under the event name ImgChanged.
    ''' </summary>
    Protected Sub OnImgChanged(ByVal e As System.EventArgs)
        RaiseEvent ImgChanged(Me, e)
        Me.OnPropertyChangedMethod("Annotation")
    End Sub

    ''' <summary>
    ''' Single gate for PropertyChanged: nothing is sent while mIsEditing is True, which is from
    ''' BeginEdit until EndEdit, a rollback or a cancel-with-remove.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not Me.mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub


    ''' <summary>
    ''' Only CancelEdit calls this.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
    ''' <summary>
    ''' Wraps a name in PropertyChangedEventArgs so each On...Changed method needs only the property
    ''' name. The names are plain strings, so the compiler does not check them against the
    ''' properties.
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

    Protected Sub OnTendernessChanged(ByVal e As System.EventArgs)
        RaiseEvent TendernessChanged(Me, e)
        Me.OnPropertyChangedMethod("Tenderness")
    End Sub

    Protected Sub OnTendernessNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent TendernessNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("TendernessNotes")
    End Sub

    Protected Sub OnMassesChanged(ByVal e As System.EventArgs)
        RaiseEvent MassesChanged(Me, e)
        Me.OnPropertyChangedMethod("Masses")
    End Sub

    Protected Sub OnMassesNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent MassesNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("MassesNotes")
    End Sub

    Protected Sub OnAscitesChanged(ByVal e As System.EventArgs)
        RaiseEvent AscitesChanged(Me, e)
        Me.OnPropertyChangedMethod("Ascites")
    End Sub

    Protected Sub OnAscitesNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent AscitesNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("AscitesNotes")
    End Sub

    Protected Sub OnSplenomegalyChanged(ByVal e As System.EventArgs)
        RaiseEvent SplenomegalyChanged(Me, e)
        Me.OnPropertyChangedMethod("Splenomegaly")
    End Sub

    Protected Sub OnSplenomegalyNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent SplenomegalyNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("SplenomegalyNotes")
    End Sub

    Protected Sub OnHepatomegalyChanged(ByVal e As System.EventArgs)
        RaiseEvent HepatomegalyChanged(Me, e)
        Me.OnPropertyChangedMethod("Hepatomegaly")
    End Sub

    Protected Sub OnHepatomegalyNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent HepatomegalyNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("HepatomegalyNotes")
    End Sub

    Protected Sub OnDistensionChanged(ByVal e As System.EventArgs)
        RaiseEvent DistensionChanged(Me, e)
        Me.OnPropertyChangedMethod("Distension")
    End Sub

    Protected Sub OnDistensionNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent DistensionNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("DistensionNotes")
    End Sub

    Protected Sub OnBowelSoundChanged(ByVal e As System.EventArgs)
        RaiseEvent BowelSoundChanged(Me, e)
        Me.OnPropertyChangedMethod("BowelSound")
    End Sub

    Protected Sub OnBowelSoundNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent BowelSoundNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("BowelSoundNotes")
    End Sub

    Protected Sub OnRectalExamChanged(ByVal e As System.EventArgs)
        RaiseEvent RectalExamChanged(Me, e)
        Me.OnPropertyChangedMethod("RectalExam")
    End Sub

    Protected Sub OnRectalExamNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent RectalExamNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("RectalExamNotes")
    End Sub

    Protected Sub OnOralExamChanged(ByVal e As System.EventArgs)
        RaiseEvent OralExamChanged(Me, e)
        Me.OnPropertyChangedMethod("OralExam")
    End Sub

    Protected Sub OnOralExamNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent OralExamNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("OralExamNotes")
    End Sub

    Protected Sub OnNutritionChanged(ByVal e As System.EventArgs)
        RaiseEvent NutritionChanged(Me, e)
        Me.OnPropertyChangedMethod("Nutrition")
    End Sub

    Protected Sub OnNutritionNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent NutritionNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("NutritionNotes")
    End Sub

    Protected Sub OnJaundiceChanged(ByVal e As System.EventArgs)
        RaiseEvent JaundiceChanged(Me, e)
        Me.OnPropertyChangedMethod("Jaundice")
    End Sub

    Protected Sub OnJaundiceNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent JaundiceNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("JaundiceNotes")
    End Sub

    Protected Sub OnSpiderNaeviChanged(ByVal e As System.EventArgs)
        RaiseEvent SpiderNaeviChanged(Me, e)
        Me.OnPropertyChangedMethod("SpiderNaevi")
    End Sub

    Protected Sub OnSpiderNaeviNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent SpiderNaeviNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("SpiderNaeviNotes")
    End Sub

    Protected Sub OnHerniaChanged(ByVal e As System.EventArgs)
        RaiseEvent HerniaChanged(Me, e)
        Me.OnPropertyChangedMethod("Hernia")
    End Sub

    Protected Sub OnHerniaNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent HerniaNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("HerniaNotes")
    End Sub

    Protected Sub OnGITNotesChanged(ByVal e As System.EventArgs)
        RaiseEvent GITNotesChanged(Me, e)
        Me.OnPropertyChangedMethod("GITNotes")
    End Sub

#End Region

#Region " Internal Clear Methods"

    ''' <summary>
    ''' Friend, so only code in the same assembly can reset the dirty flag. No setter ever sets it
    ''' back to False.
    ''' </summary>
    Friend Sub clearDirty()
        Me.mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Outside a rollback, this is the only way IsNew becomes False. It does not touch
    ''' mIsEditableNew.
    ''' </summary>
    Friend Sub clearNew()
        Me.mvarIsNew = False
    End Sub

#End Region

#Region " IEditableObject "

    ''' <summary>
    ''' True from SaveState until EndEdit, RestoreState or a cancel-with-remove. While it is True,
    ''' PropertyChanged is held back and further BeginEdit calls are ignored.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. It decides whether CancelEdit raises RemoveMe or restores the
    ''' snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Nested calls keep the first snapshot: a second BeginEdit before EndEdit or CancelEdit does
    ''' nothing. mIsEditableDirty is reset after the snapshot so it records only changes made during
    ''' this edit.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            Me.SaveState()
            Me.mIsEditableDirty = False
        End If

    End Sub

    ''' <summary>
    ''' Does nothing when no edit is open. For an object that has never finished an edit, the values
    ''' are left as they are and RemoveMe asks the holder to drop it. Otherwise every snapshot
    ''' field, including IsDirty and IsNew, goes back to its BeginEdit value.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                Me.OnRemoveMe(New System.EventArgs())
                ' Editing is cleared here because RestoreState, which would otherwise clear it, is
                ' not called on this path.
                Me.mIsEditing = False
            Else
                ' Restoring sends no events, so listeners are not told that values went back.
                Me.RestoreState()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs even without a prior BeginEdit. The editing flag is cleared before the notification so
    ''' that OnPropertyChanged, which checks mIsEditing, lets it through.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        'Just raise all property changed events
        If mIsEditableDirty Then
            ' Example: Tenderness and MassesNotes change during one edit. Their two specific
            ' events fire at once and PropertyChanged is held back both times. Listeners then get
            ' one PropertyChanged here, named "All".
            Me.OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        ' Reset so that a later EndEdit with no further changes sends nothing.
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Snapshot of every persisted field, written by SaveState and read back by RestoreState. A new
    ''' field must be added to both methods, or a cancelled edit leaves its changed value in place.
    ''' </summary>
    Dim mID As Integer
    Dim mEncounterID As Integer
    Dim mPatientID As Integer
    Dim mTenderness As YesNo
    Dim mTendernessNotes As String
    Dim mMasses As YesNo
    Dim mMassesNotes As String
    Dim mAscites As YesNo
    Dim mAscitesNotes As String
    Dim mSplenomegaly As YesNo
    Dim mSplenomegalyNotes As String
    Dim mHepatomegaly As YesNo
    Dim mHepatomegalyNotes As String
    Dim mDistension As YesNo
    Dim mDistensionNotes As String
    Dim mBowelSound As YesNo
    Dim mBowelSoundNotes As String
    Dim mRectalExam As HWSCommon.Enums.NormalAbnormal
    Dim mRectalExamNotes As String
    Dim mOralExam As HWSCommon.Enums.NormalAbnormal
    Dim mOralExamNotes As String
    Dim mNutrition As HWSCommon.Enums.NormalAbnormal
    Dim mNutritionNotes As String
    Dim mJaundice As YesNo
    Dim mJaundiceNotes As String
    Dim mSpiderNaevi As YesNo
    Dim mSpiderNaeviNotes As String
    Dim mIsDirty As Boolean
    Dim mIsNew As Boolean
    ''' <summary>
    ''' Edit-session dirty flag: every setter sets it, and BeginEdit and EndEdit reset it. It
    ''' decides whether EndEdit raises the "All" notification and is not part of the snapshot.
    ''' </summary>
    Dim mIsEditableDirty As Boolean = False
    Dim mHernia As YesNo
    Dim mHerniaNotes As String
    Dim mGITNotes As String
    Dim mdbImg As String
    Dim mImg() As Byte

    ''' <summary>
    ''' Sets mIsEditing first, which from here on withholds PropertyChanged. The snapshot includes
    ''' the IsDirty and IsNew flags so that a rollback restores them too. _tempgender is not
    ''' captured.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = Me.mvarID
        mEncounterID = Me.mvarEncounterID
        mPatientID = Me.mvarPatientID
        mTenderness = Me.mvarTenderness
        mTendernessNotes = Me.mvarTendernessNotes
        mMasses = Me.mvarMasses
        mMassesNotes = Me.mvarMassesNotes
        mAscites = Me.mvarAscites
        mAscitesNotes = Me.mvarAscitesNotes
        mSplenomegaly = Me.mvarSplenomegaly
        mSplenomegalyNotes = Me.mvarSplenomegalyNotes
        mHepatomegaly = Me.mvarHepatomegaly
        mHepatomegalyNotes = Me.mvarHepatomegalyNotes
        mDistension = Me.mvarDistension
        mDistensionNotes = Me.mvarDistensionNotes
        mBowelSound = Me.mvarBowelSound
        mBowelSoundNotes = Me.mvarBowelSoundNotes
        mRectalExam = Me.mvarRectalExam
        mRectalExamNotes = Me.mvarRectalExamNotes
        mOralExam = Me.mvarOralExam
        mOralExamNotes = Me.mvarOralExamNotes
        mNutrition = Me.mvarNutrition
        mNutritionNotes = Me.mvarNutritionNotes
        mJaundice = Me.mvarJaundice
        mJaundiceNotes = Me.mvarJaundiceNotes
        mSpiderNaevi = Me.mvarSpiderNaevi
        mSpiderNaeviNotes = Me.mvarSpiderNaeviNotes
        mHernia = Me.mvarHernia
        mHerniaNotes = Me.mvarHerniaNotes
        mGITNotes = Me.mvarGITNotes
        mIsDirty = Me.mvarIsDirty
        mIsNew = Me.mvarIsNew



        ' Image fields are copied as references. A rollback undoes assigning a new array through
        ' Annotation, because the old array object is put back, but it does not undo changes made
        ' inside the same array.
        mdbImg = Me.mvardbImg
        mImg = Me.mvarimg

    End Sub

    ''' <summary>
    ''' Writes the fields directly instead of through the setters, so it produces no per-property
    ''' events, no PropertyChanged and no dirty-flag change beyond restoring the saved IsDirty. Only
    ''' CancelEdit calls it.
    ''' </summary>
    Private Sub RestoreState()
        Me.mvarID = mID
        Me.mvarEncounterID = mEncounterID
        Me.mvarPatientID = mPatientID
        Me.mvarTenderness = mTenderness
        Me.mvarTendernessNotes = mTendernessNotes
        Me.mvarMasses = mMasses
        Me.mvarMassesNotes = mMassesNotes
        Me.mvarAscites = mAscites
        Me.mvarAscitesNotes = mAscitesNotes
        Me.mvarSplenomegaly = mSplenomegaly
        Me.mvarSplenomegalyNotes = mSplenomegalyNotes
        Me.mvarHepatomegaly = mHepatomegaly
        Me.mvarHepatomegalyNotes = mHepatomegalyNotes
        Me.mvarDistension = mDistension
        Me.mvarDistensionNotes = mDistensionNotes
        Me.mvarBowelSound = mBowelSound
        Me.mvarBowelSoundNotes = mBowelSoundNotes
        Me.mvarRectalExam = mRectalExam
        Me.mvarRectalExamNotes = mRectalExamNotes
        Me.mvarOralExam = mOralExam
        Me.mvarOralExamNotes = mOralExamNotes
        Me.mvarNutrition = mNutrition
        Me.mvarNutritionNotes = mNutritionNotes
        Me.mvarJaundice = mJaundice
        Me.mvarJaundiceNotes = mJaundiceNotes
        Me.mvarSpiderNaevi = mSpiderNaevi
        Me.mvarSpiderNaeviNotes = mSpiderNaeviNotes
        Me.mvarIsDirty = mIsDirty
        Me.mvarHernia = mHernia
        Me.mvarHerniaNotes = mHerniaNotes
        Me.mvarGITNotes = mGITNotes
        Me.mvarIsNew = mIsNew



        Me.mvardbImg = mdbImg
        Me.mvarimg = mImg

        ' Ends the edit so PropertyChanged is sent again; mIsEditableNew is left as it was.
        mIsEditing = False

    End Sub

#End Region

#Region " Read-Only Properties "


    ''' <summary>
    ''' Returns Nothing for the -1 sentinel. Any other value, including 0, is converted to its
    ''' decimal text, for example 42 to "42".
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
    ''' Comparing an enum with Nothing tests for its zero value, so a zero finding gives Nothing.
    ''' Other values give the member name, or Nothing from Enum.GetName when the number is not a
    ''' defined member. The enum Str properties below follow the same rule.
    ''' </summary>
    Public ReadOnly Property StrTenderness() As String
        Get
            If Tenderness = Nothing Then Return Nothing
            Return [Enum].GetName(GetType(YesNo), Tenderness)

        End Get
    End Property


    Public ReadOnly Property StrMasses() As String
        Get
            If Masses = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), Masses)
        End Get
    End Property


    Public ReadOnly Property StrAscites() As String
        Get
            If Ascites = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), Ascites)
        End Get
    End Property


    Public ReadOnly Property StrSplenomegaly() As String
        Get
            If Splenomegaly = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), Splenomegaly)
        End Get
    End Property


    Public ReadOnly Property StrHepatomegaly() As String
        Get
            If Hepatomegaly = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), Hepatomegaly)
        End Get
    End Property


    Public ReadOnly Property StrDistension() As String
        Get
            If Distension = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), Distension)
        End Get
    End Property


    Public ReadOnly Property StrBowelSound() As String
        Get
            If BowelSound = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), BowelSound)
        End Get
    End Property


    ''' <summary>
    ''' Same rule, applied to the NormalAbnormal enum.
    ''' </summary>
    Public ReadOnly Property StrRectalExam() As String
        Get
            If RectalExam = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(NormalAbnormal), RectalExam)
        End Get
    End Property


    Public ReadOnly Property StrOralExam() As String
        Get
            If OralExam = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(NormalAbnormal), OralExam)
        End Get
    End Property


    Public ReadOnly Property StrNutrition() As String
        Get
            If Nutrition = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(NormalAbnormal), Nutrition)
        End Get
    End Property


    Public ReadOnly Property StrJaundice() As String
        Get
            If Jaundice = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), Jaundice)
        End Get
    End Property


    Public ReadOnly Property StrSpiderNaevi() As String
        Get
            If SpiderNaevi = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), SpiderNaevi)
        End Get
    End Property


    Public ReadOnly Property StrHernia() As String
        Get
            If Hernia = Nothing Then Return Nothing

            Return [Enum].GetName(GetType(YesNo), Hernia)
        End Get
    End Property

#End Region

#Region " Other Public Methods "

    ''' <summary>
    ''' True only when every finding checked is zero, every note is blank after trimming, all three
    ''' IDs are -1, and there is neither an annotation nor a DBImg. Trim turns Nothing into "", so
    ''' unset notes count as blank. A fresh instance is empty; setting only EncounterID = 5 makes
    ''' StrEncounterID "5" and IsEmpty False.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If Tenderness <> Nothing Then Return False
            If Trim(TendernessNotes) <> "" Then Return False
            If Masses <> Nothing Then Return False
            If Trim(MassesNotes) <> "" Then Return False
            If Ascites <> Nothing Then Return False
            If Trim(AscitesNotes) <> "" Then Return False
            If Splenomegaly <> Nothing Then Return False
            If Trim(SplenomegalyNotes) <> "" Then Return False
            If Hepatomegaly <> Nothing Then Return False
            If Trim(HepatomegalyNotes) <> "" Then Return False
            If Distension <> Nothing Then Return False
            If Trim(DistensionNotes) <> "" Then Return False
            If BowelSound <> Nothing Then Return False
            If Trim(BowelSoundNotes) <> "" Then Return False
            If RectalExam <> Nothing Then Return False
            If Trim(RectalExamNotes) <> "" Then Return False
            If OralExam <> Nothing Then Return False
            If Trim(OralExamNotes) <> "" Then Return False
            If Nutrition <> Nothing Then Return False
            If Trim(NutritionNotes) <> "" Then Return False
            If Jaundice <> Nothing Then Return False
            If Trim(JaundiceNotes) <> "" Then Return False
            If SpiderNaevi <> Nothing Then Return False
            If Trim(SpiderNaeviNotes) <> "" Then Return False

            ' An assigned ID alone is enough to make the record non-empty, even with no findings
            ' or notes.
            If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False


            If Trim(StrTenderness) <> "" Then Return False
            If Trim(StrMasses) <> "" Then Return False
            If Trim(StrAscites) <> "" Then Return False
            If Trim(StrSplenomegaly) <> "" Then Return False
            If Trim(StrHepatomegaly) <> "" Then Return False
            If Trim(StrDistension) <> "" Then Return False
            If Trim(StrBowelSound) <> "" Then Return False
            If Trim(StrRectalExam) <> "" Then Return False
            If Trim(StrOralExam) <> "" Then Return False
            If Trim(StrNutrition) <> "" Then Return False
            If Trim(StrJaundice) <> "" Then Return False
            If Trim(StrSpiderNaevi) <> "" Then Return False
            ' Hernia, its notes, GITNotes and the two images are checked only after the ID checks.
            If Trim(StrHernia) <> "" Then Return False
            If Trim(HerniaNotes) <> "" Then Return False
            If Trim(GITNotes) <> "" Then Return False
            ' Annotation and DBImg count only when non-empty; a zero-length array or "" is treated
            ' as absent.
            If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then Return False
            If Not DBImg Is Nothing AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Opening marker written before the encoded annotation in GetXML, which closes it with "}". It
    ''' is Shared and not Const, so changing it affects the output of every instance.
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationGIT"

    ''' <summary>
    ''' Returns Nothing for an empty record rather than an empty string. Otherwise it joins one
    ''' ToXml fragment per value, notes before enum names, ending with dbimg and, when present, the
    ''' annotation; the raw IDs are not written. Tag names are passed exactly as typed, most with a
    ''' trailing space.
    ''' </summary>
    Public Function GetXML() As String
        If IsEmpty Then Return Nothing

        ' s starts as Nothing; VB string concatenation treats Nothing as empty, so the first +=
        ' works.
        Dim s As String
        s += ToXml("tendernessnotes ", TendernessNotes)
        s += ToXml("massesnotes ", MassesNotes)
        s += ToXml("ascitesnotes ", AscitesNotes)
        s += ToXml("splenomegalynotes ", SplenomegalyNotes)
        s += ToXml("hepatomegalynotes ", HepatomegalyNotes)
        s += ToXml("distensionnotes ", DistensionNotes)
        s += ToXml("bowelsoundnotes ", BowelSoundNotes)
        s += ToXml("rectalexamnotes ", RectalExamNotes)
        s += ToXml("oralexamnotes ", OralExamNotes)
        s += ToXml("nutritionnotes ", NutritionNotes)
        s += ToXml("jaundicenotes ", JaundiceNotes)
        s += ToXml("spidernaevinotes ", SpiderNaeviNotes)
        ' Enum findings are written by member name through the Str properties, so a zero value
        ' reaches ToXml as Nothing.
        s += ToXml("tenderness ", StrTenderness)
        s += ToXml("masses ", StrMasses)
        s += ToXml("ascites ", StrAscites)
        s += ToXml("splenomegaly ", StrSplenomegaly)
        s += ToXml("hepatomegaly ", StrHepatomegaly)
        s += ToXml("distension ", StrDistension)
        s += ToXml("bowelsound ", StrBowelSound)
        s += ToXml("rectalexam ", StrRectalExam)
        s += ToXml("oralexam ", StrOralExam)
        s += ToXml("nutrition ", StrNutrition)
        s += ToXml("jaundice ", StrJaundice)
        s += ToXml("spidernaevi ", StrSpiderNaevi)
        s += ToXml("hernia ", StrHernia)
        s += ToXml("hernianotes ", HerniaNotes)
        s += ToXml("gitnotes ", GITNotes)
        s += ToXml("dbimg", DBImg)
        ' Writes ImgTag, then the text StrImg makes from the bytes, then "}". No annotation
        ' fragment is written when the array is Nothing or empty.
        If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
            s += ToXml("annotation", ExamGIT.ImgTag & StrImg(Annotation) & "}")
        End If
        Return s
    End Function

#End Region
    ''' <summary>
    ''' Element name for this record's XML. GetXML emits only the child fragments, so any enclosing
    ''' element is added outside that method.
    ''' </summary>
    Public Const XML_ROOT As String = "examgit"
End Class
