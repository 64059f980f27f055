' Holds one examination record as coded findings (NormalAbnormal, Rinne and Webbers enum values)
' with a free-text note beside most of them, plus ID fields, a drawn annotation held as bytes and
' an image file name. Each setter stores its value, sets the persistent and edit-session dirty
' flags, and raises its own XChanged event and then PropertyChanged. PropertyChanged is held back
' while an IEditableObject edit is open; BeginEdit snapshots every field, CancelEdit restores the
' snapshot or asks to be removed, and EndEdit sends one "All" notice. The Str* properties turn the
' codes into display text, and both IsEmpty and GetXML read them.
Imports HWSCommon
Imports HWSCommon.MdlCommon

''' <summary>
''' Binding code is expected to call BeginEdit, then one of EndEdit or CancelEdit; setters also work
''' outside that bracket, and PropertyChanged then fires at once.
''' </summary>
Public Class ExamEnt
    Implements System.ComponentModel.IEditableObject
    ''' <summary>
    ''' Image file name. VB string comparison treats Nothing and "" as equal, so the DBImg setter
    ''' sees no change between them.
    ''' </summary>
    Private mvardbImg As String
    ''' <summary>
    ''' -1 marks an ID not yet assigned; StrID, StrEncounterID and StrPatientID map -1 to Nothing,
    ''' and IsEmpty counts any other value, 0 included, as content.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarEncounterID As Integer = -1
    Private mvarPatientID As Integer = -1
    ''' <summary>
    ''' For every NormalAbnormal field, the value 0 means "not recorded": the Str* properties return
    ''' Nothing for it and IsEmpty ignores it.
    ''' </summary>
    Private mvarHearingL As Enums.NormalAbnormal
    Private mvarHearingLNotes As String
    Private mvarHearingR As Enums.NormalAbnormal
    Private mvarHearingRNotes As String
    ''' <summary>
    ''' Rinne findings use their own enum, and StrRinneL/StrRinneR map them to fixed text rather
    ''' than enum names.
    ''' </summary>
    Private mvarRinneL As Enums.Rinne
    Private mvarRinneLNotes As String
    Private mvarRinneR As Enums.Rinne
    Private mvarRinneRNotes As String
    Private mvarThymphanicL As Enums.NormalAbnormal
    Private mvarTymphanicLNotes As String
    Private mvarTymphanicR As Enums.NormalAbnormal
    Private mvarTymphanicRNotes As String
    Private mvarExtAuditoryL As Enums.NormalAbnormal
    Private mvarExtAuditoryLNotes As String
    Private mvarExtAuditoryR As Enums.NormalAbnormal
    Private mvarExtAuditoryRNotes As String
    ''' <summary>
    ''' Webber uses the Webbers enum and has a single value, not a left/right pair.
    ''' </summary>
    Private mvarWebber As Enums.Webbers
    Private mvarWebberNotes As String
    Private mvarMouth As Enums.NormalAbnormal
    Private mvarMouthNotes As String
    Private mvarNeck As Enums.NormalAbnormal
    Private mvarNeckNotes As String
    ''' <summary>
    ''' ThroatOther, like NoseOtherNotes, is a note with no coded value beside it.
    ''' </summary>
    Private mvarThroatOther As String
    Private mvarSeptum As Enums.NormalAbnormal
    Private mvarSeptumNotes As String
    Private mvarNasalPassage As Enums.NormalAbnormal
    Private mvarNasalPassageNotes As String
    Private mvarNoseOtherNotes As String
    ''' <summary>
    ''' Persistent dirty flag: every setter sets it, and only clearDirty or RestoreState (copying
    ''' back the snapshot) lowers it.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True at construction and stays True until clearNew is called, or until RestoreState
    ''' copies back a False snapshot.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarPinnaeL As Enums.NormalAbnormal
    Private mvarPinnaeLNotes As String
    Private mvarPinnaeR As Enums.NormalAbnormal
    Private mvarPinnaeRNotes As String
    Private mvarLarynx As Enums.NormalAbnormal
    Private mvarLarynxNotes As String
    ''' <summary>
    ''' Annotation bytes; GetImg, IsEmpty and GetXML all treat Nothing and a zero-length array
    ''' alike, as no annotation.
    ''' </summary>
    Private mvarimg As Byte()
    ''' <summary>
    ''' Snapshot copies of the two image fields taken by SaveState and copied back by RestoreState,
    ''' alongside the other snapshot fields declared further down.
    ''' </summary>
    Private mdbImg As String
    Private mImg As Byte()

    ''' <summary>
    ''' GetXML emits only the inner elements and adds no root element itself; this name is exposed
    ''' for callers.
    ''' </summary>
    Public Const XML_ROOT As String = "exament"
    ''' <summary>
    ''' UCase makes the match case-insensitive, so "m" and "M" both give ENT_IMG_M1; any other
    ''' input, including Nothing or "", falls to Case Else and gives ENT_IMG_F1.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            Select Case UCase(gender)
                Case "M"
                    Return ENT_IMG_M1
                Case Else
                    Return ENT_IMG_F1
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Prefix written in front of the encoded annotation in GetXML, where a closing "}" is appended
    ''' after it.
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationENT"
    ''' <summary>
    ''' The setter does no equality check, so assigning the same array again still marks the record
    ''' dirty and raises ImgChanged and PropertyChanged("Annotation").
    ''' </summary>
    Property Annotation() As Byte()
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
    Property DBImg() As String
        Get
            Return mvardbImg
        End Get
        Set(ByVal Value As String)
            ' Only a real change stores the value, sets both dirty flags and notifies; assigning
            ' the same name again does nothing.
            If mvardbImg <> Value Then
                mvardbImg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(System.EventArgs.Empty)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Each property has its own XChanged event, raised before the shared PropertyChanged. Unlike
    ''' PropertyChanged, these events still fire while an edit is open.
    ''' </summary>
    Event ImgChanged As EventHandler
    Event DBImgChanged As EventHandler

    ''' <summary>
    ''' Raised through OnPropertyChanged, which drops it while an edit is open; EndEdit then sends a
    ''' single notice with the name "All".
    ''' </summary>
    Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit when an edit is cancelled before any EndEdit, so the owner can drop
    ''' this record.
    ''' </summary>
    Event RemoveMe As EventHandler
    ''' <summary>
    ''' Gender used the last time GetImg chose a default image. It stays Nothing until that branch
    ''' runs, and a call with a different gender forces a new choice.
    ''' </summary>
    Private _tempgender As String
    ''' <summary>
    ''' The getter has side effects: it may assign DBImg, which marks the record dirty and raises
    ''' DBImgChanged. Example: with no annotation and DBImg empty, GetImg("F") stores "F" and sets
    ''' DBImg to ENT_IMG_F1, then returns the Img path joined with that name. A later GetImg("M")
    ''' sees "F" &lt;&gt; "M" and switches DBImg to ENT_IMG_M1.
    ''' </summary>
    Default ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' The choice is redone when the gender differs from the one last recorded, or when
            ' there is no image name yet.
            If (_tempgender IsNot Nothing AndAlso _tempgender <> gender) OrElse _
                DBImg Is Nothing OrElse DBImg = "" Then
                ' With annotation bytes present, the default file is dropped, and since DBImg
                ' becomes Nothing the getter then returns Nothing. _tempgender is left unchanged
                ' in this branch.
                If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then
                    DBImg = Nothing
                Else
                    _tempgender = gender
                    DBImg = ImgFile(gender)
                End If
            End If

            ' The path is built only for a non-empty name; otherwise the result is Nothing, not a
            ' bare folder path.
            If DBImg <> "" Then
                Return GetPath(mdlCommon.Paths.Img) & DBImg
            End If
            Return Nothing
        End Get

    End Property
    Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Same pattern as the other scalar setters: store the value first, then set both
            ' flags, then notify, so handlers read the new value. An unchanged value skips all
            ' three steps.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event IDChanged As EventHandler


    Property EncounterID() As Integer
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

    Event EncounterIDChanged As EventHandler


    Property PatientID() As Integer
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

    Event PatientIDChanged As EventHandler


    Property HearingL() As Enums.NormalAbnormal
        Get
            Return mvarHearingL
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarHearingL <> Value Then
                mvarHearingL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHearingLChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event HearingLChanged As EventHandler


    Property HearingLNotes() As String
        Get
            Return mvarHearingLNotes
        End Get
        Set(ByVal Value As String)
            ' StrComp with vbTextCompare ignores case, so changing "left ear" to "Left Ear" counts
            ' as no change: the old text is kept and nothing is flagged. Nothing and "" also
            ' compare equal here. The other notes setters follow the same rule.
            If StrComp(mvarHearingLNotes, Value, vbTextCompare) <> 0 Then
                mvarHearingLNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHearingLNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event HearingLNotesChanged As EventHandler


    Property HearingR() As Enums.NormalAbnormal
        Get
            Return mvarHearingR
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarHearingR <> Value Then
                mvarHearingR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHearingRChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event HearingRChanged As EventHandler


    Property HearingRNotes() As String
        Get
            Return mvarHearingRNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHearingRNotes, Value, vbTextCompare) <> 0 Then
                mvarHearingRNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHearingRNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event HearingRNotesChanged As EventHandler


    ''' <summary>
    ''' The Rinne setters compare enum values directly, the same way as the NormalAbnormal setters.
    ''' </summary>
    Property RinneL() As Enums.Rinne
        Get
            Return mvarRinneL
        End Get
        Set(ByVal Value As Enums.Rinne)
            If mvarRinneL <> Value Then
                mvarRinneL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRinneLChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event RinneLChanged As EventHandler


    Property RinneLNotes() As String
        Get
            Return mvarRinneLNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRinneLNotes, Value, vbTextCompare) <> 0 Then
                mvarRinneLNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRinneLNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event RinneLNotesChanged As EventHandler


    Property RinneR() As Enums.Rinne
        Get
            Return mvarRinneR
        End Get
        Set(ByVal Value As Enums.Rinne)
            If mvarRinneR <> Value Then
                mvarRinneR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRinneRChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event RinneRChanged As EventHandler


    Property RinneRNotes() As String
        Get
            Return mvarRinneRNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRinneRNotes, Value, vbTextCompare) <> 0 Then
                mvarRinneRNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRinneRNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event RinneRNotesChanged As EventHandler


    ''' <summary>
    ''' The property, its event and the PropertyChanged name are all spelled "ThymphanicL", while
    ''' the right-hand side and both note properties use "Tymphanic"; bindings must use each
    ''' spelling exactly.
    ''' </summary>
    Property ThymphanicL() As Enums.NormalAbnormal
        Get
            Return mvarThymphanicL
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarThymphanicL <> Value Then
                mvarThymphanicL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnThymphanicLChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event ThymphanicLChanged As EventHandler


    Property TymphanicLNotes() As String
        Get
            Return mvarTymphanicLNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTymphanicLNotes, Value, vbTextCompare) <> 0 Then
                mvarTymphanicLNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTymphanicLNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event TymphanicLNotesChanged As EventHandler


    Property TymphanicR() As Enums.NormalAbnormal
        Get
            Return mvarTymphanicR
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarTymphanicR <> Value Then
                mvarTymphanicR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTymphanicRChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event TymphanicRChanged As EventHandler


    Property TymphanicRNotes() As String
        Get
            Return mvarTymphanicRNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTymphanicRNotes, Value, vbTextCompare) <> 0 Then
                mvarTymphanicRNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTymphanicRNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event TymphanicRNotesChanged As EventHandler


    Property ExtAuditoryL() As Enums.NormalAbnormal
        Get
            Return mvarExtAuditoryL
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarExtAuditoryL <> Value Then
                mvarExtAuditoryL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnExtAuditoryLChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event ExtAuditoryLChanged As EventHandler


    Property ExtAuditoryLNotes() As String
        Get
            Return mvarExtAuditoryLNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarExtAuditoryLNotes, Value, vbTextCompare) <> 0 Then
                mvarExtAuditoryLNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnExtAuditoryLNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event ExtAuditoryLNotesChanged As EventHandler


    Property ExtAuditoryR() As Enums.NormalAbnormal
        Get
            Return mvarExtAuditoryR
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarExtAuditoryR <> Value Then
                mvarExtAuditoryR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnExtAuditoryRChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event ExtAuditoryRChanged As EventHandler


    Property ExtAuditoryRNotes() As String
        Get
            Return mvarExtAuditoryRNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarExtAuditoryRNotes, Value, vbTextCompare) <> 0 Then
                mvarExtAuditoryRNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnExtAuditoryRNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event ExtAuditoryRNotesChanged As EventHandler


    ''' <summary>
    ''' Webber raises WebberChanged and PropertyChanged("Webber") on every real change, like the
    ''' paired findings.
    ''' </summary>
    Property Webber() As Enums.Webbers
        Get
            Return mvarWebber
        End Get
        Set(ByVal Value As Enums.Webbers)
            If mvarWebber <> Value Then
                mvarWebber = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWebberChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event WebberChanged As EventHandler


    Property WebberNotes() As String
        Get
            Return mvarWebberNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWebberNotes, Value, vbTextCompare) <> 0 Then
                mvarWebberNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWebberNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event WebberNotesChanged As EventHandler


    Property Mouth() As Enums.NormalAbnormal
        Get
            Return mvarMouth
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarMouth <> Value Then
                mvarMouth = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMouthChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event MouthChanged As EventHandler


    Property MouthNotes() As String
        Get
            Return mvarMouthNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMouthNotes, Value, vbTextCompare) <> 0 Then
                mvarMouthNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMouthNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event MouthNotesChanged As EventHandler


    Property Neck() As Enums.NormalAbnormal
        Get
            Return mvarNeck
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarNeck <> Value Then
                mvarNeck = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNeckChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event NeckChanged As EventHandler


    Property NeckNotes() As String
        Get
            Return mvarNeckNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNeckNotes, Value, vbTextCompare) <> 0 Then
                mvarNeckNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNeckNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event NeckNotesChanged As EventHandler


    ''' <summary>
    ''' ThroatOther is matched without regard to case, like the note fields.
    ''' </summary>
    Property ThroatOther() As String
        Get
            Return mvarThroatOther
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarThroatOther, Value, vbTextCompare) <> 0 Then
                mvarThroatOther = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnThroatOtherChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event ThroatOtherChanged As EventHandler


    Property Septum() As Enums.NormalAbnormal
        Get
            Return mvarSeptum
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarSeptum <> Value Then
                mvarSeptum = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSeptumChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event SeptumChanged As EventHandler


    Property SeptumNotes() As String
        Get
            Return mvarSeptumNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSeptumNotes, Value, vbTextCompare) <> 0 Then
                mvarSeptumNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSeptumNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event SeptumNotesChanged As EventHandler


    Property NasalPassage() As Enums.NormalAbnormal
        Get
            Return mvarNasalPassage
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarNasalPassage <> Value Then
                mvarNasalPassage = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNasalPassageChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event NasalPassageChanged As EventHandler


    Property NasalPassageNotes() As String
        Get
            Return mvarNasalPassageNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNasalPassageNotes, Value, vbTextCompare) <> 0 Then
                mvarNasalPassageNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNasalPassageNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event NasalPassageNotesChanged As EventHandler


    Property NoseOtherNotes() As String
        Get
            Return mvarNoseOtherNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNoseOtherNotes, Value, vbTextCompare) <> 0 Then
                mvarNoseOtherNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNoseOtherNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event NoseOtherNotesChanged As EventHandler


    ''' <summary>
    ''' This is the persistent new flag, separate from mIsEditableNew, which only concerns the
    ''' current edit session.
    ''' </summary>
    ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Reports the persistent flag; the edit-session flag mIsEditableDirty is separate and is reset
    ''' by BeginEdit and EndEdit.
    ''' </summary>
    ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    Property PinnaeL() As Enums.NormalAbnormal
        Get
            Return mvarPinnaeL
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarPinnaeL <> Value Then
                mvarPinnaeL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPinnaeLChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event PinnaeLChanged As EventHandler


    Property PinnaeLNotes() As String
        Get
            Return mvarPinnaeLNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPinnaeLNotes, Value, vbTextCompare) <> 0 Then
                mvarPinnaeLNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPinnaeLNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event PinnaeLNotesChanged As EventHandler


    Property PinnaeR() As Enums.NormalAbnormal
        Get
            Return mvarPinnaeR
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarPinnaeR <> Value Then
                mvarPinnaeR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPinnaeRChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event PinnaeRChanged As EventHandler


    Property PinnaeRNotes() As String
        Get
            Return mvarPinnaeRNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPinnaeRNotes, Value, vbTextCompare) <> 0 Then
                mvarPinnaeRNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPinnaeRNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event PinnaeRNotesChanged As EventHandler


    ''' <summary>
    ''' Unlike the other enum setters, this one has no comparison: every assignment, even of the
    ''' current value, marks the record dirty and raises LarynxChanged and
    ''' PropertyChanged("Larynx").
    ''' </summary>
    Property Larynx() As Enums.NormalAbnormal
        Get
            Return mvarLarynx
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            mvarLarynx = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnLarynxChanged(System.EventArgs.Empty)
        End Set
    End Property

    Event LarynxChanged As EventHandler


    Property LarynxNotes() As String
        Get
            Return mvarLarynxNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLarynxNotes, Value, vbTextCompare) <> 0 Then
                mvarLarynxNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLarynxNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Event LarynxNotesChanged As EventHandler

    ''' <summary>
    ''' Each On*Changed method raises the specific event first, then routes the property name
    ''' through OnPropertyChanged, where it may be suppressed during an edit.
    ''' </summary>
    Protected Sub OnDBImgChanged(ByVal e As EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")

    End Sub

    ''' <summary>
    ''' Reports the property name "Annotation", matching the public property rather than the field.
    ''' </summary>
    Protected Sub OnImgChanged(ByVal e As EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub
    ''' <summary>
    ''' While mIsEditing is True this drops the notice; it is not queued, and EndEdit stands in for
    ''' it with "All" if anything changed.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' The only caller in this class is CancelEdit, for a record whose edit was never ended.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps a property name in PropertyChangedEventArgs so each On*Changed method needs only one
    ''' line for the shared event.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnEncounterIDChanged(ByVal e As EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnHearingLChanged(ByVal e As EventArgs)
        RaiseEvent HearingLChanged(Me, e)
        OnPropertyChangedMethod("HearingL")
    End Sub

    Protected Sub OnHearingLNotesChanged(ByVal e As EventArgs)
        RaiseEvent HearingLNotesChanged(Me, e)
        OnPropertyChangedMethod("HearingLNotes")
    End Sub

    Protected Sub OnHearingRChanged(ByVal e As EventArgs)
        RaiseEvent HearingRChanged(Me, e)
        OnPropertyChangedMethod("HearingR")
    End Sub

    Protected Sub OnHearingRNotesChanged(ByVal e As EventArgs)
        RaiseEvent HearingRNotesChanged(Me, e)
        OnPropertyChangedMethod("HearingRNotes")
    End Sub

    Protected Sub OnRinneLChanged(ByVal e As EventArgs)
        RaiseEvent RinneLChanged(Me, e)
        OnPropertyChangedMethod("RinneL")
    End Sub

    Protected Sub OnRinneLNotesChanged(ByVal e As EventArgs)
        RaiseEvent RinneLNotesChanged(Me, e)
        OnPropertyChangedMethod("RinneLNotes")
    End Sub

    Protected Sub OnRinneRChanged(ByVal e As EventArgs)
        RaiseEvent RinneRChanged(Me, e)
        OnPropertyChangedMethod("RinneR")
    End Sub

    Protected Sub OnRinneRNotesChanged(ByVal e As EventArgs)
        RaiseEvent RinneRNotesChanged(Me, e)
        OnPropertyChangedMethod("RinneRNotes")
    End Sub

    Protected Sub OnThymphanicLChanged(ByVal e As EventArgs)
        RaiseEvent ThymphanicLChanged(Me, e)
        OnPropertyChangedMethod("ThymphanicL")
    End Sub

    Protected Sub OnTymphanicLNotesChanged(ByVal e As EventArgs)
        RaiseEvent TymphanicLNotesChanged(Me, e)
        OnPropertyChangedMethod("TymphanicLNotes")
    End Sub

    Protected Sub OnTymphanicRChanged(ByVal e As EventArgs)
        RaiseEvent TymphanicRChanged(Me, e)
        OnPropertyChangedMethod("TymphanicR")
    End Sub

    Protected Sub OnTymphanicRNotesChanged(ByVal e As EventArgs)
        RaiseEvent TymphanicRNotesChanged(Me, e)
        OnPropertyChangedMethod("TymphanicRNotes")
    End Sub

    Protected Sub OnExtAuditoryLChanged(ByVal e As EventArgs)
        RaiseEvent ExtAuditoryLChanged(Me, e)
        OnPropertyChangedMethod("ExtAuditoryL")
    End Sub

    Protected Sub OnExtAuditoryLNotesChanged(ByVal e As EventArgs)
        RaiseEvent ExtAuditoryLNotesChanged(Me, e)
        OnPropertyChangedMethod("ExtAuditoryLNotes")
    End Sub

    Protected Sub OnExtAuditoryRChanged(ByVal e As EventArgs)
        RaiseEvent ExtAuditoryRChanged(Me, e)
        OnPropertyChangedMethod("ExtAuditoryR")
    End Sub

    Protected Sub OnExtAuditoryRNotesChanged(ByVal e As EventArgs)
        RaiseEvent ExtAuditoryRNotesChanged(Me, e)
        OnPropertyChangedMethod("ExtAuditoryRNotes")
    End Sub

    Protected Sub OnWebberChanged(ByVal e As EventArgs)
        RaiseEvent WebberChanged(Me, e)
        OnPropertyChangedMethod("Webber")
    End Sub

    Protected Sub OnWebberNotesChanged(ByVal e As EventArgs)
        RaiseEvent WebberNotesChanged(Me, e)
        OnPropertyChangedMethod("WebberNotes")
    End Sub

    Protected Sub OnMouthChanged(ByVal e As EventArgs)
        RaiseEvent MouthChanged(Me, e)
        OnPropertyChangedMethod("Mouth")
    End Sub

    Protected Sub OnMouthNotesChanged(ByVal e As EventArgs)
        RaiseEvent MouthNotesChanged(Me, e)
        OnPropertyChangedMethod("MouthNotes")
    End Sub

    Protected Sub OnNeckChanged(ByVal e As EventArgs)
        RaiseEvent NeckChanged(Me, e)
        OnPropertyChangedMethod("Neck")
    End Sub

    Protected Sub OnNeckNotesChanged(ByVal e As EventArgs)
        RaiseEvent NeckNotesChanged(Me, e)
        OnPropertyChangedMethod("NeckNotes")
    End Sub

    Protected Sub OnThroatOtherChanged(ByVal e As EventArgs)
        RaiseEvent ThroatOtherChanged(Me, e)
        OnPropertyChangedMethod("ThroatOther")
    End Sub

    Protected Sub OnSeptumChanged(ByVal e As EventArgs)
        RaiseEvent SeptumChanged(Me, e)
        OnPropertyChangedMethod("Septum")
    End Sub

    Protected Sub OnSeptumNotesChanged(ByVal e As EventArgs)
        RaiseEvent SeptumNotesChanged(Me, e)
        OnPropertyChangedMethod("SeptumNotes")
    End Sub

    Protected Sub OnNasalPassageChanged(ByVal e As EventArgs)
        RaiseEvent NasalPassageChanged(Me, e)
        OnPropertyChangedMethod("NasalPassage")
    End Sub

    Protected Sub OnNasalPassageNotesChanged(ByVal e As EventArgs)
        RaiseEvent NasalPassageNotesChanged(Me, e)
        OnPropertyChangedMethod("NasalPassageNotes")
    End Sub

    Protected Sub OnNoseOtherNotesChanged(ByVal e As EventArgs)
        RaiseEvent NoseOtherNotesChanged(Me, e)
        OnPropertyChangedMethod("NoseOtherNotes")
    End Sub

    Protected Sub OnPinnaeLChanged(ByVal e As EventArgs)
        RaiseEvent PinnaeLChanged(Me, e)
        OnPropertyChangedMethod("PinnaeL")
    End Sub

    Protected Sub OnPinnaeLNotesChanged(ByVal e As EventArgs)
        RaiseEvent PinnaeLNotesChanged(Me, e)
        OnPropertyChangedMethod("PinnaeLNotes")
    End Sub

    Protected Sub OnPinnaeRChanged(ByVal e As EventArgs)
        RaiseEvent PinnaeRChanged(Me, e)
        OnPropertyChangedMethod("PinnaeR")
    End Sub

    Protected Sub OnPinnaeRNotesChanged(ByVal e As EventArgs)
        RaiseEvent PinnaeRNotesChanged(Me, e)
        OnPropertyChangedMethod("PinnaeRNotes")
    End Sub

    Protected Sub OnLarynxChanged(ByVal e As EventArgs)
        RaiseEvent LarynxChanged(Me, e)
        OnPropertyChangedMethod("Larynx")
    End Sub

    Protected Sub OnLarynxNotesChanged(ByVal e As EventArgs)
        RaiseEvent LarynxNotesChanged(Me, e)
        OnPropertyChangedMethod("LarynxNotes")
    End Sub

    ''' <summary>
    ''' Lowers only the persistent flag; mIsEditableDirty and any open edit are left as they are.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Once cleared, IsNew stays False unless RestoreState copies back a snapshot taken before the
    ''' call.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
    ''' <summary>
    ''' Set by SaveState and cleared by EndEdit, RestoreState or the new-record branch of
    ''' CancelEdit; while True, PropertyChanged is suppressed.
    ''' </summary>
    Private mIsEditing As Boolean
    ''' <summary>
    ''' True until the first EndEdit; it decides whether CancelEdit restores the snapshot or raises
    ''' RemoveMe.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' Set by every setter; BeginEdit clears it so that EndEdit sends "All" only for changes made
    ''' after the edit began.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' A second BeginEdit during an open edit does nothing, so the first snapshot stays the one
    ''' CancelEdit restores.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            ' Cleared after the snapshot so that changes made before this edit do not trigger the
            ' "All" notice at EndEdit.
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Has effect only during an open edit. A record that has never been through EndEdit asks its
    ''' owner to remove it instead of rolling back.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                ' The field values are not restored on this path; the record keeps whatever was
                ' typed, and the owner is expected to discard it.
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' RestoreState copies every field back without raising any event, so bound views
                ' are not told about the rollback.
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs even without an open edit, and in every case marks the record as no longer edit-new.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' A single notice named "All" stands in for the per-property PropertyChanged events
            ' suppressed during the edit; mIsEditing is already False here, so it is not dropped.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    ''' <summary>
    ''' Snapshot mirror of each live field, written by SaveState and read back by RestoreState; each
    ''' field must have a partner here and be copied in both methods.
    ''' </summary>
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mHearingL As Enums.NormalAbnormal
    Private mHearingLNotes As String
    Private mHearingR As Enums.NormalAbnormal
    Private mHearingRNotes As String
    Private mRinneL As Enums.Rinne
    Private mRinneLNotes As String
    Private mRinneR As Enums.Rinne
    Private mRinneRNotes As String
    Private mThymphanicL As Enums.NormalAbnormal
    Private mTymphanicLNotes As String
    Private mTymphanicR As Enums.NormalAbnormal
    Private mTymphanicRNotes As String
    Private mExtAuditoryL As Enums.NormalAbnormal
    Private mExtAuditoryLNotes As String
    Private mExtAuditoryR As Enums.NormalAbnormal
    Private mExtAuditoryRNotes As String
    Private mWebber As Enums.Webbers
    Private mWebberNotes As String
    Private mMouth As Enums.NormalAbnormal
    Private mMouthNotes As String
    Private mNeck As Enums.NormalAbnormal
    Private mNeckNotes As String
    Private mThroatOther As String
    Private mSeptum As Enums.NormalAbnormal
    Private mSeptumNotes As String
    Private mNasalPassage As Enums.NormalAbnormal
    Private mNasalPassageNotes As String
    Private mNoseOtherNotes As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mPinnaeL As Enums.NormalAbnormal
    Private mPinnaeLNotes As String
    Private mPinnaeR As Enums.NormalAbnormal
    Private mPinnaeRNotes As String
    Private mLarynx As Enums.NormalAbnormal
    Private mLarynxNotes As String
    ''' <summary>
    ''' Starts the edit session and copies every live field into its mirror, including both
    ''' dirty/new flags and the two image fields.
    ''' </summary>
    Private Sub SaveState()
        ' mIsEditing is set before the copies; from this point PropertyChanged is suppressed.
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mHearingL = mvarHearingL
        mHearingLNotes = mvarHearingLNotes
        mHearingR = mvarHearingR
        mHearingRNotes = mvarHearingRNotes
        mRinneL = mvarRinneL
        mRinneLNotes = mvarRinneLNotes
        mRinneR = mvarRinneR
        mRinneRNotes = mvarRinneRNotes
        mThymphanicL = mvarThymphanicL
        mTymphanicLNotes = mvarTymphanicLNotes
        mTymphanicR = mvarTymphanicR
        mTymphanicRNotes = mvarTymphanicRNotes
        mExtAuditoryL = mvarExtAuditoryL
        mExtAuditoryLNotes = mvarExtAuditoryLNotes
        mExtAuditoryR = mvarExtAuditoryR
        mExtAuditoryRNotes = mvarExtAuditoryRNotes
        mWebber = mvarWebber
        mWebberNotes = mvarWebberNotes
        mMouth = mvarMouth
        mMouthNotes = mvarMouthNotes
        mNeck = mvarNeck
        mNeckNotes = mvarNeckNotes
        mThroatOther = mvarThroatOther
        mSeptum = mvarSeptum
        mSeptumNotes = mvarSeptumNotes
        mNasalPassage = mvarNasalPassage
        mNasalPassageNotes = mvarNasalPassageNotes
        mNoseOtherNotes = mvarNoseOtherNotes
        mPinnaeL = mvarPinnaeL
        mPinnaeLNotes = mvarPinnaeLNotes
        mPinnaeR = mvarPinnaeR
        mPinnaeRNotes = mvarPinnaeRNotes
        mLarynx = mvarLarynx
        mLarynxNotes = mvarLarynxNotes
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mdbImg = mvardbImg
        ' Only the reference to the annotation array is stored; changing the array's contents in
        ' place would not be undone by RestoreState.
        mImg = mvarimg
    End Sub
    ''' <summary>
    ''' Copies every mirror back into its live field without calling setters, so no per-property
    ''' events and no PropertyChanged are raised; mIsEditableDirty is left as it was.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarHearingL = mHearingL
        mvarHearingLNotes = mHearingLNotes
        mvarHearingR = mHearingR
        mvarHearingRNotes = mHearingRNotes
        mvarRinneL = mRinneL
        mvarRinneLNotes = mRinneLNotes
        mvarRinneR = mRinneR
        mvarRinneRNotes = mRinneRNotes
        mvarThymphanicL = mThymphanicL
        mvarTymphanicLNotes = mTymphanicLNotes
        mvarTymphanicR = mTymphanicR
        mvarTymphanicRNotes = mTymphanicRNotes
        mvarExtAuditoryL = mExtAuditoryL
        mvarExtAuditoryLNotes = mExtAuditoryLNotes
        mvarExtAuditoryR = mExtAuditoryR
        mvarExtAuditoryRNotes = mExtAuditoryRNotes
        mvarWebber = mWebber
        mvarWebberNotes = mWebberNotes
        mvarMouth = mMouth
        mvarMouthNotes = mMouthNotes
        mvarNeck = mNeck
        mvarNeckNotes = mNeckNotes
        mvarThroatOther = mThroatOther
        mvarSeptum = mSeptum
        mvarSeptumNotes = mSeptumNotes
        mvarNasalPassage = mNasalPassage
        mvarNasalPassageNotes = mNasalPassageNotes
        mvarNoseOtherNotes = mNoseOtherNotes
        mvarIsDirty = mIsDirty
        mvarPinnaeL = mPinnaeL
        mvarPinnaeLNotes = mPinnaeLNotes
        mvarPinnaeR = mPinnaeR
        mvarPinnaeRNotes = mPinnaeRNotes
        mvarLarynx = mLarynx
        mvarLarynxNotes = mLarynxNotes
        mvarIsNew = mIsNew
        mvardbImg = mdbImg
        mvarimg = mImg
        ' Closes the edit session; mIsEditableNew is not changed here.
        mIsEditing = False
    End Sub
    ''' <summary>
    ''' Turns the -1 sentinel into Nothing so that IsEmpty and callers can treat it like a blank
    ''' string; for example, ID 42 gives "42".
    ''' </summary>
    ReadOnly Property StrID() As String
        Get
            Return If(ID = -1, Nothing, CStr(ID))
        End Get
    End Property
    ReadOnly Property StrEncounterID() As String
        Get
            Return If(EncounterID = -1, Nothing, CStr(EncounterID))
        End Get
    End Property
    ReadOnly Property StrPatientID() As String
        Get
            Return If(PatientID = -1, Nothing, CStr(PatientID))
        End Get
    End Property
    ''' <summary>
    ''' 0 gives Nothing; any other value gives its enum member name from Enum.GetName, which is
    ''' itself Nothing for a value with no named member.
    ''' </summary>
    ReadOnly Property StrHearingL() As String
        Get
            Return If(HearingL = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), HearingL))
        End Get
    End Property
    ReadOnly Property StrHearingR() As String
        Get
            Return If(HearingR = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), HearingR))
        End Get
    End Property
    ''' <summary>
    ''' Fixed display text instead of enum names; a value not listed here reaches the end of the
    ''' getter and also returns Nothing.
    ''' </summary>
    ReadOnly Property StrRinneL() As String
        Get
            Select Case RinneL
                Case Enums.Rinne.None
                    Return Nothing
                Case Enums.Rinne.ACgtBC
                    Return "AC > BC"
                Case Enums.Rinne.ACltBC
                    Return "AC < BC"
            End Select
        End Get
    End Property
    ReadOnly Property StrRinneR() As String
        Get
            Select Case RinneR
                Case Enums.Rinne.None
                    Return Nothing
                Case Enums.Rinne.ACgtBC
                    Return "AC > BC"
                Case Enums.Rinne.ACltBC
                    Return "AC < BC"
            End Select
        End Get
    End Property
    ReadOnly Property StrThymphanicL() As String
        Get
            Return If(ThymphanicL = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), ThymphanicL))
        End Get
    End Property
    ReadOnly Property StrTymphanicR() As String
        Get
            Return If(TymphanicR = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), TymphanicR))
        End Get
    End Property
    ReadOnly Property StrExtAuditoryL() As String
        Get
            Return If(ExtAuditoryL = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), ExtAuditoryL))
        End Get
    End Property
    ReadOnly Property StrExtAuditoryR() As String
        Get
            Return If(ExtAuditoryR = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), ExtAuditoryR))
        End Get
    End Property
    ''' <summary>
    ''' Arrow text marks the direction of the finding; a value not listed returns Nothing, the same
    ''' as None.
    ''' </summary>
    ReadOnly Property StrWebber() As String
        Get
            Select Case Webber
                Case Enums.Webbers.None
                    Return Nothing
                Case Enums.Webbers.L
                    Return "L <-"
                Case Enums.Webbers.C
                    Return "<->"
                Case Enums.Webbers.R
                    Return "-> R"
            End Select
        End Get
    End Property
    ReadOnly Property StrMouth() As String
        Get
            Return If(Mouth = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), Mouth))
        End Get
    End Property
    ReadOnly Property StrNeck() As String
        Get
            Return If(Neck = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), Neck))
        End Get
    End Property
    ReadOnly Property StrSeptum() As String
        Get
            Return If(Septum = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), Septum))
        End Get
    End Property
    ReadOnly Property StrNasalPassage() As String
        Get
            Return If(NasalPassage = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), NasalPassage))
        End Get
    End Property
    ReadOnly Property StrPinnaeL() As String
        Get
            Return If(PinnaeL = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), PinnaeL))
        End Get
    End Property
    ReadOnly Property StrPinnaeR() As String
        Get
            Return If(PinnaeR = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), PinnaeR))
        End Get
    End Property
    ReadOnly Property StrLarynx() As String
        Get
            Return If(Larynx = 0, Nothing, System.Enum.GetName(GetType(Enums.NormalAbnormal), Larynx))
        End Get
    End Property

    ''' <summary>
    ''' Returns False at the first sign of content and True only when every check passes, so the
    ''' order of checks does not change the result.
    ''' </summary>
    ReadOnly Property IsEmpty() As Boolean
        Get
            ' The enum is converted to Boolean, so any nonzero value counts as recorded.
            If HearingL Then Return False
            ' Trim of Nothing gives "", so unset and whitespace-only notes both count as empty.
            If Trim(HearingLNotes) <> "" Then Return False
            If HearingR Then Return False
            If Trim(HearingRNotes) <> "" Then Return False
            If RinneL Then Return False
            If Trim(RinneLNotes) <> "" Then Return False
            If RinneR Then Return False
            If Trim(RinneRNotes) <> "" Then Return False
            If ThymphanicL Then Return False
            If Trim(TymphanicLNotes) <> "" Then Return False
            If TymphanicR Then Return False
            If Trim(TymphanicRNotes) <> "" Then Return False
            If ExtAuditoryL Then Return False
            If Trim(ExtAuditoryLNotes) <> "" Then Return False
            If ExtAuditoryR Then Return False
            If Trim(ExtAuditoryRNotes) <> "" Then Return False
            If Webber Then Return False
            If Trim(WebberNotes) <> "" Then Return False
            If Mouth Then Return False
            If Trim(MouthNotes) <> "" Then Return False
            If Neck Then Return False
            If Trim(NeckNotes) <> "" Then Return False
            If Trim(ThroatOther) <> "" Then Return False
            If Septum Then Return False
            If Trim(SeptumNotes) <> "" Then Return False
            If NasalPassage Then Return False
            If Trim(NasalPassageNotes) <> "" Then Return False
            If Trim(NoseOtherNotes) <> "" Then Return False
            ' Any ID other than -1 makes the record non-empty, even with no findings entered.
            If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False
            If Trim(StrHearingL) <> "" Then Return False
            If Trim(StrHearingR) <> "" Then Return False
            If Trim(StrRinneL) <> "" Then Return False
            If Trim(StrRinneR) <> "" Then Return False
            If Trim(StrThymphanicL) <> "" Then Return False
            If Trim(StrTymphanicR) <> "" Then Return False
            If Trim(StrExtAuditoryL) <> "" Then Return False
            If Trim(StrExtAuditoryR) <> "" Then Return False
            If Trim(StrWebber) <> "" Then Return False
            If Trim(StrMouth) <> "" Then Return False
            If Trim(StrNeck) <> "" Then Return False
            If Trim(StrSeptum) <> "" Then Return False
            If Trim(StrNasalPassage) <> "" Then Return False
            If Trim(StrPinnaeL) <> "" Then Return False
            If Trim(StrPinnaeR) <> "" Then Return False
            If Trim(PinnaeLNotes) <> "" Then Return False
            If Trim(PinnaeRNotes) <> "" Then Return False
            If Trim(StrLarynx) <> "" Then Return False
            If Trim(LarynxNotes) <> "" Then Return False

            ' Both image fields count: annotation bytes or a non-empty image name, which GetImg
            ' may have filled with a default, each make the record non-empty.
            If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then Return False
            If Me.DBImg IsNot Nothing AndAlso Me.DBImg.Length > 0 Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Builds a fragment of XML elements from ToXml calls, in fixed order: notes, then coded
    ''' findings as display text, larynx, the image name, and finally the annotation if there is
    ''' one. ID, EncounterID and PatientID are not written.
    ''' </summary>
    Function GetXML() As String
        Dim out As String
        ' An empty record gives Nothing instead of a string of empty elements.
        If IsEmpty Then Return Nothing

        ' out starts as Nothing, and VB concatenation treats Nothing as "", so the first &= needs
        ' no setup.
        out &= ToXml("hearinglnotes ", HearingLNotes)
        out &= ToXml("hearingrnotes ", HearingRNotes)
        out &= ToXml("rinnelnotes ", RinneLNotes)
        out &= ToXml("rinnernotes ", RinneRNotes)
        out &= ToXml("tympaniclnotes ", TymphanicLNotes)
        out &= ToXml("tympanicrnotes ", TymphanicRNotes)
        out &= ToXml("extauditorylnotes ", ExtAuditoryLNotes)
        out &= ToXml("extauditoryrnotes ", ExtAuditoryRNotes)
        out &= ToXml("webbernotes ", WebberNotes)
        out &= ToXml("mouthnotes ", MouthNotes)
        out &= ToXml("necknotes ", NeckNotes)
        out &= ToXml("throatother ", ThroatOther)
        out &= ToXml("septumnotes ", SeptumNotes)
        out &= ToXml("nasalpassagenotes ", NasalPassageNotes)
        out &= ToXml("noseothernotes ", NoseOtherNotes)
        out &= ToXml("pinnaelnotes ", PinnaeLNotes)
        out &= ToXml("pinnaernotes ", PinnaeRNotes)

        ' Coded findings are written through their Str* forms, so an unrecorded 0 is passed on as
        ' Nothing.
        out &= ToXml("hearingl ", StrHearingL)
        out &= ToXml("hearingr ", StrHearingR)
        out &= ToXml("rinnel ", StrRinneL)
        out &= ToXml("rinner ", StrRinneR)
        out &= ToXml("tympanicl ", StrThymphanicL)
        out &= ToXml("tympanicr ", StrTymphanicR)
        out &= ToXml("extauditoryl ", StrExtAuditoryL)
        out &= ToXml("extauditoryr ", StrExtAuditoryR)
        out &= ToXml("webber ", StrWebber)
        out &= ToXml("mouth ", StrMouth)
        out &= ToXml("neck ", StrNeck)
        out &= ToXml("septum ", StrSeptum)
        out &= ToXml("nasalpassage ", StrNasalPassage)
        out &= ToXml("pinnael ", StrPinnaeL)
        out &= ToXml("pinnaer ", StrPinnaeR)
        out &= ToXml("larynx ", StrLarynx)
        out &= ToXml("larynxnotes ", LarynxNotes)

        ' The image name is written whether or not an annotation is present.
        out &= ToXml("dbimg", DBImg)
        If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then
            ' The annotation is converted by StrImg and wrapped between ImgTag and "}", and it is
            ' only written when the array has bytes.
            out &= ToXml("annotation", ImgTag & StrImg(Annotation) & "}")
        End If
        Return out

    End Function
End Class
