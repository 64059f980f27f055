' Holds one record of exam findings for a patient encounter: heart sound, murmur, left and right
' pulse grades at seven sites, oedema, pallor, apex beat, JVP, free-text notes and an annotation
' image. Each setter updates a field, marks it dirty and raises its own event and then
' PropertyChanged. BeginEdit, EndEdit and CancelEdit snapshot and restore every field through
' SaveState and RestoreState, and hold back PropertyChanged until the edit ends. The Str
' properties turn raw values into display text, and IsEmpty and GetXML use that text to build an
' XML fragment, or Nothing when nothing is recorded.
Imports HWSCommon

Public Class ExamCVS
    Implements System.ComponentModel.IEditableObject

#Region "Private Variables"
    ''' <summary>
    ''' Name of the image file that GetImg appends to the follow-up image folder path and that
    ''' GetXML writes as dbimg. GetImg fills it from ImgFile when there is no annotation and clears
    ''' it when there is one.
    ''' </summary>
    Private mvardbImg As String            'Holds value of the database annotaion - New
    ''' <summary>
    ''' -1 marks an identifier or integer finding as not recorded. The matching Str property turns
    ''' -1 into Nothing, so IsEmpty and GetXML skip it.
    ''' </summary>
    Private mvarID As Integer = -1                       'Holds value of ID
    Private mvarEncounterID As Integer = -1              'Holds value of EncounterID
    Private mvarPatientID As Integer = -1                'Holds value of PatientID
    ''' <summary>
    ''' Enum findings start at the enum's zero value. StrHeartSound, IsEmpty and the other checks
    ''' compare against Nothing, which for an enum means zero, so zero counts as not recorded.
    ''' </summary>
    Private mvarHeartSound As Enums.NormalAbnormal       'Holds value of HeartSound
    Private mvarHeartSoundNotes As String                'Holds value of HeartSoundNotes
    Private mvarMurmur As Enums.YesNo                    'Holds value of Murmur
    Private mvarMurmurNotes As String                    'Holds value of MurmurNotes
    Private mvarPulses As Enums.NormalAbnormal           'Holds value of Pulses
    ''' <summary>
    ''' Pulse grade for one site. The Str property shows -1 as Nothing, 0 as "Absent" and any other
    ''' value n as "n+".
    ''' </summary>
    Private mvarCarotidL As Integer = -1                 'Holds value of CarotidL
    Private mvarBrachialL As Integer = -1                'Holds value of BrachialL
    Private mvarRadialL As Integer = -1                  'Holds value of RadialL
    Private mvarFemoralL As Integer = -1                 'Holds value of FemoralL
    Private mvarPoplitcalL As Integer = -1               'Holds value of PoplitcalL
    Private mvarPostTibialL As Integer = -1              'Holds value of PostTibialL
    Private mvarDorsalicPedisL As Integer = -1           'Holds value of DorsalicPedisL
    Private mvarOedema As Enums.YesNo                    'Holds value of Oedema
    Private mvarOedemaNotes As String                    'Holds value of OedemaNotes
    Private mvarPallor As Enums.YesNo                    'Holds value of Pallor
    Private mvarPallorNotes As String                    'Holds value of PallorNotes
    Private mvarCarotidR As Integer = -1                 'Holds value of CarotidR
    Private mvarBrachialR As Integer = -1                'Holds value of BrachialR
    Private mvarRadialR As Integer = -1                  'Holds value of RadialR
    Private mvarFemoralR As Integer = -1                 'Holds value of FemoralR
    Private mvarPoplitcalR As Integer = -1               'Holds value of PoplitcalR
    Private mvarPostTibialR As Integer = -1              'Holds value of PostTibialR
    Private mvarDorsalicPedisR As Integer = -1           'Holds value of DorsalicPedisR
    Private mvarApexBeat As Enums.NormalAbnormal         'Holds value of ApexBeat
    Private mvarApexBeatNotes As String                  'Holds value of ApexBeatNotes
    ''' <summary>
    ''' Set by every setter that changes a value. Only clearDirty and RestoreState lower it again.
    ''' </summary>
    Private mvarIsDirty As Boolean                       'Holds value to check dirty
    ''' <summary>
    ''' True from construction until clearNew runs, or until RestoreState brings back a snapshot
    ''' taken before that call.
    ''' </summary>
    Private mvarIsNew As Boolean = True                  'Holds value to check new
    Private mvarJVP As Integer = -1                      'Holds value of JVP
    Private mvarCVSNotes As String                       'Holds value of CVSNotes


    ''' <summary>
    ''' Raw annotation bytes. When present, GetImg drops the default image file and GetXML writes
    ''' the bytes through StrImg inside ImgTag and a closing brace.
    ''' </summary>
    Private mvarimg As Byte()    'Holds value of the annotaion
    ''' <summary>
    ''' Snapshot of mvardbImg taken by SaveState and put back by RestoreState.
    ''' </summary>
    Private mdbImg As String    'Holds value of the database annotaion
    ''' <summary>
    ''' Snapshot of the annotation array. The assignment in SaveState copies only the array
    ''' reference, so RestoreState can undo a replacement through the Annotation setter but not
    ''' changes made inside the same array.
    ''' </summary>
    Private mImg As Byte()    'Holds saved value of the annotaion

    ' Saved variables
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mHeartSound As Enums.NormalAbnormal
    Private mHeartSoundNotes As String
    Private mMurmur As Enums.YesNo
    Private mMurmurNotes As String
    Private mPulses As Enums.NormalAbnormal
    Private mCarotidL As Integer
    Private mBrachialL As Integer
    Private mRadialL As Integer
    Private mFemoralL As Integer
    Private mPoplitcalL As Integer
    Private mPostTibialL As Integer
    Private mDorsalicPedisL As Integer
    Private mOedema As Enums.YesNo
    Private mOedemaNotes As String
    Private mPallor As Enums.YesNo
    Private mPallorNotes As String
    Private mCarotidR As Integer
    Private mBrachialR As Integer
    Private mRadialR As Integer
    Private mFemoralR As Integer
    Private mPoplitcalR As Integer
    Private mPostTibialR As Integer
    Private mDorsalicPedisR As Integer
    Private mApexBeat As Enums.NormalAbnormal
    Private mApexBeatNotes As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Records whether any setter changed a value since BeginEdit. EndEdit reads it to decide
    ''' whether to raise the single "All" PropertyChanged.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mJVP As Integer
    Private mCVSNotes As String
    ''' <summary>
    ''' Gender passed on the last GetImg call that chose a default image. Nothing until that first
    ''' happens, and used to notice when a later call asks for a different gender.
    ''' </summary>
    Private _tempgender As String
#End Region

    ''' <summary>
    ''' XML Element Name
    ''' </summary>
    ''' <remarks>XML Element Name "ExamCVS"</remarks>
    Public Const XML_ROOT As String = "examcvs"

    ''' <summary>
    ''' Annotation tag
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationCVS"


    ''' <summary>
    ''' Collection of possible images to be used.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            ' UCase makes "m" and "M" equivalent. Any other value, including an empty string,
            ' falls to Case Else and gets CVS_IMG_F1.
            gender = UCase(gender)
            Select Case gender
                Case "M"
                    Return CVS_IMG_M1
                Case Else
                    Return CVS_IMG_F1
            End Select
        End Get
    End Property

#Region "Properties"
    ''' <summary>
    ''' Raised by the Annotation setter, just before PropertyChanged("Annotation").
    ''' </summary>
    Public Event ImgChanged As EventHandler

    Public Property Annotation() As Byte()
        Get
            Return mvarimg
        End Get
        Set(ByVal Value As Byte())
            ' Unlike the other setters there is no equality check here, so assigning the same
            ' array, or Nothing over Nothing, still marks the object dirty and raises both events.
            mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnImgChanged(EventArgs.Empty)
        End Set
    End Property

    Public Event DBImgChanged As EventHandler

    Public Property DBImg() As String
        Get
            Return mvardbImg
        End Get
        Set(ByVal Value As String)
            ' Visual Basic string comparison treats Nothing and "" as equal, so switching between
            ' them raises no event and leaves the dirty flags alone.
            If mvardbImg <> Value Then
                mvardbImg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get Image
    ''' </summary>
    Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' This getter has side effects. It may rewrite DBImg through its setter, which marks
            ' the object dirty and raises DBImgChanged and PropertyChanged. Example: first call
            ' with "M", no DBImg and no annotation stores "M" in _tempgender and sets DBImg to
            ' CVS_IMG_M1, then returns the folder path plus that name. A later call with "F" takes
            ' the Else branch and switches DBImg to CVS_IMG_F1.
            If _tempgender Is Nothing OrElse _tempgender = gender Then
                ' While the gender is unchanged, a DBImg that is already set, for example loaded
                ' from storage, is left as it is. Only an empty DBImg is filled or cleared.
                If DBImg Is Nothing OrElse DBImg = "" Then
                    If Annotation Is Nothing OrElse Annotation.Length <= 0 Then
                        _tempgender = gender
                        Me.DBImg = ImgFile(gender)
                    Else
                        ' An annotation replaces the default picture, so the stored file name is
                        ' cleared and the getter returns Nothing.
                        Me.DBImg = Nothing
                    End If
                End If
            Else
                ' A different gender than last time always re-chooses, even if DBImg is already
                ' set, unless an annotation exists.
                If Annotation Is Nothing OrElse Annotation.Length <= 0 Then
                    _tempgender = gender
                    Me.DBImg = ImgFile(gender)
                Else
                    Me.DBImg = Nothing
                End If
            End If
            ' The <> "" test is also true of Nothing, so both a cleared and an empty DBImg return
            ' Nothing rather than a bare folder path.
            If Me.DBImg <> "" Then
                Return GetPath(Paths.FollowUpImgFolder) & Me.DBImg
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every property below has a matching event like this one. The On...Changed method raises it
    ''' before the general PropertyChanged.
    ''' </summary>
    Public Event IDChanged As EventHandler
    ''' <summary>
    ''' Holds value of ID
    ''' </summary>
    ''' <value>Integer</value>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Same pattern as every scalar setter: only a value that differs updates the field,
            ' sets both dirty flags and raises the events. Assigning the current value again
            ' changes nothing.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event EncounterIDChanged As EventHandler
    ''' <summary>
    ''' Holds value of EncounterID
    ''' </summary>
    ''' <value>Integer</value>
    Public Property EncounterID() As Integer
        Get
            EncounterID = mvarEncounterID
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

    Public Event PatientIDChanged As EventHandler
    ''' <summary>
    ''' Holds value of PatientID
    ''' </summary>
    ''' <value>Integer</value>
    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            ' PatientID counts toward IsEmpty through StrPatientID, but GetXML does not write it.
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event HeartSoundChanged As EventHandler
    ''' <summary>
    ''' Holds value of HeartSound
    ''' </summary>
    ''' <value>Enums.NormalAbnormal</value>
    Public Property HeartSound() As Enums.NormalAbnormal
        Get
            HeartSound = mvarHeartSound
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            ' Any enum value is accepted, including ones the enum does not define. StrHeartSound
            ' then gets Nothing from Enum.GetName.
            If mvarHeartSound <> Value Then
                mvarHeartSound = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHeartSoundChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event HeartSoundNotesChanged As EventHandler
    ''' <summary>
    ''' Holds value of HeartSoundNotes
    ''' </summary>
    ''' <value>String</value>
    Public Property HeartSoundNotes() As String
        Get
            HeartSoundNotes = mvarHeartSoundNotes
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores letter case and treats Nothing as "".
            ' Changing "faint S1" to "Faint s1" therefore keeps the old text, and setting Nothing
            ' over "" raises no event.
            If StrComp(mvarHeartSoundNotes, Value, CompareMethod.Text) <> 0 Then
                mvarHeartSoundNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHeartSoundNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event MurmurChanged As EventHandler
    ''' <summary>
    ''' Holds value of Murmur
    ''' </summary>
    ''' <value>Enums.YesNo</value>
    Public Property Murmur() As Enums.YesNo
        Get
            Murmur = mvarMurmur
        End Get
        Set(ByVal Value As Enums.YesNo)
            If mvarMurmur <> Value Then
                mvarMurmur = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMurmurChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event MurmurNotesChanged As EventHandler
    ''' <summary>
    ''' Holds value of MurmurNotes
    ''' </summary>
    ''' <value>String</value>
    Public Property MurmurNotes() As String
        Get
            MurmurNotes = mvarMurmurNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMurmurNotes, Value, CompareMethod.Text) <> 0 Then
                mvarMurmurNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMurmurNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PulsesChanged As EventHandler
    ''' <summary>
    ''' Holds value of Pulses
    ''' </summary>
    ''' <value>Enums.NormalAbnormal</value>
    Public Property Pulses() As Enums.NormalAbnormal
        Get
            Pulses = mvarPulses
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarPulses <> Value Then
                mvarPulses = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPulsesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event CarotidLChanged As EventHandler
    ''' <summary>
    ''' Holds value of CarotidL
    ''' </summary>
    ''' <value>Integer</value>
    Public Property CarotidL() As Integer
        Get
            CarotidL = mvarCarotidL
        End Get
        Set(ByVal Value As Integer)
            ' No range check. Any integer is stored, and the meaning of -1, 0 and positive values
            ' comes only from StrCarotidL.
            If mvarCarotidL <> Value Then
                mvarCarotidL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCarotidLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event BrachialLChanged As EventHandler
    ''' <summary>
    ''' Holds value of BrachialL
    ''' </summary>
    ''' <value>Integer</value>
    Public Property BrachialL() As Integer
        Get
            BrachialL = mvarBrachialL
        End Get
        Set(ByVal Value As Integer)
            If mvarBrachialL <> Value Then
                mvarBrachialL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBrachialLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event RadialLChanged As EventHandler
    ''' <summary>
    ''' Holds value of RadialL
    ''' </summary>
    ''' <value>Integer</value>
    Public Property RadialL() As Integer
        Get
            RadialL = mvarRadialL
        End Get
        Set(ByVal Value As Integer)
            If mvarRadialL <> Value Then
                mvarRadialL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadialLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event FemoralLChanged As EventHandler
    ''' <summary>
    ''' Holds value of FemoralL
    ''' </summary>
    ''' <value>Integer</value>
    Public Property FemoralL() As Integer
        Get
            FemoralL = mvarFemoralL
        End Get
        Set(ByVal Value As Integer)
            If mvarFemoralL <> Value Then
                mvarFemoralL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFemoralLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PoplitcalLChanged As EventHandler
    ''' <summary>
    ''' Holds value of PoplitcalL
    ''' </summary>
    ''' <value>Integer</value>
    Public Property PoplitcalL() As Integer
        Get
            PoplitcalL = mvarPoplitcalL
        End Get
        Set(ByVal Value As Integer)
            If mvarPoplitcalL <> Value Then
                mvarPoplitcalL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPoplitcalLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PostTibialLChanged As EventHandler
    ''' <summary>
    ''' Holds value of PostTibialL
    ''' </summary>
    ''' <value>Integer</value>
    Public Property PostTibialL() As Integer
        Get
            PostTibialL = mvarPostTibialL
        End Get
        Set(ByVal Value As Integer)
            If mvarPostTibialL <> Value Then
                mvarPostTibialL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPostTibialLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event DorsalicPedisLChanged As EventHandler
    ''' <summary>
    ''' Holds value of DorsalicPedisL
    ''' </summary>
    ''' <value>Integer</value>
    Public Property DorsalicPedisL() As Integer
        Get
            DorsalicPedisL = mvarDorsalicPedisL
        End Get
        Set(ByVal Value As Integer)
            If mvarDorsalicPedisL <> Value Then
                mvarDorsalicPedisL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDorsalicPedisLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event OedemaChanged As EventHandler
    ''' <summary>
    ''' Holds value of Oedema
    ''' </summary>
    ''' <value>Enums.YesNo</value>
    Public Property Oedema() As Enums.YesNo
        Get
            Oedema = mvarOedema
        End Get
        Set(ByVal Value As Enums.YesNo)
            ' As with HeartSound, setting the enum's zero value makes the finding count as not
            ' recorded in StrOedema and IsEmpty.
            If mvarOedema <> Value Then
                mvarOedema = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOedemaChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event OedemaNotesChanged As EventHandler
    ''' <summary>
    ''' Holds value of OedemaNotes
    ''' </summary>
    ''' <value>String</value>
    Public Property OedemaNotes() As String
        Get
            OedemaNotes = mvarOedemaNotes
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive comparison as HeartSoundNotes, so a change in letter case
            ' alone is not stored.
            If StrComp(mvarOedemaNotes, Value, CompareMethod.Text) <> 0 Then
                mvarOedemaNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOedemaNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PallorChanged As EventHandler
    ''' <summary>
    ''' Holds value of Pallor
    ''' </summary>
    ''' <value>Enums.YesNo</value>
    Public Property Pallor() As Enums.YesNo
        Get
            Pallor = mvarPallor
        End Get
        Set(ByVal Value As Enums.YesNo)
            If mvarPallor <> Value Then
                mvarPallor = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPallorChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PallorNotesChanged As EventHandler
    ''' <summary>
    ''' Holds value of PallorNotes
    ''' </summary>
    ''' <value>String</value>
    Public Property PallorNotes() As String
        Get
            PallorNotes = mvarPallorNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPallorNotes, Value, CompareMethod.Text) <> 0 Then
                mvarPallorNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPallorNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event CarotidRChanged As EventHandler
    ''' <summary>
    ''' Holds value of CarotidR
    ''' </summary>
    ''' <value>Integer</value>
    Public Property CarotidR() As Integer
        Get
            CarotidR = mvarCarotidR
        End Get
        Set(ByVal Value As Integer)
            If mvarCarotidR <> Value Then
                mvarCarotidR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCarotidRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event BrachialRChanged As EventHandler
    ''' <summary>
    ''' Holds value of BrachialR
    ''' </summary>
    ''' <value>Integer</value>
    Public Property BrachialR() As Integer
        Get
            BrachialR = mvarBrachialR
        End Get
        Set(ByVal Value As Integer)
            If mvarBrachialR <> Value Then
                mvarBrachialR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBrachialRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event RadialRChanged As EventHandler
    ''' <summary>
    ''' Holds value of RadialR
    ''' </summary>
    ''' <value>Integer</value>
    Public Property RadialR() As Integer
        Get
            RadialR = mvarRadialR
        End Get
        Set(ByVal Value As Integer)
            If mvarRadialR <> Value Then
                mvarRadialR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRadialRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event FemoralRChanged As EventHandler
    ''' <summary>
    ''' Holds value of FemoralR
    ''' </summary>
    ''' <value>Integer</value>
    Public Property FemoralR() As Integer
        Get
            FemoralR = mvarFemoralR
        End Get
        Set(ByVal Value As Integer)
            If mvarFemoralR <> Value Then
                mvarFemoralR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFemoralRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PoplitcalRChanged As EventHandler
    ''' <summary>
    ''' Holds value of PoplitcalR
    ''' </summary>
    ''' <value>Integer</value>
    Public Property PoplitcalR() As Integer
        Get
            PoplitcalR = mvarPoplitcalR
        End Get
        Set(ByVal Value As Integer)
            If mvarPoplitcalR <> Value Then
                mvarPoplitcalR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPoplitcalRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event PostTibialRChanged As EventHandler
    ''' <summary>
    ''' Holds value of PostTibialR
    ''' </summary>
    ''' <value>Integer</value>
    Public Property PostTibialR() As Integer
        Get
            PostTibialR = mvarPostTibialR
        End Get
        Set(ByVal Value As Integer)
            If mvarPostTibialR <> Value Then
                mvarPostTibialR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPostTibialRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event DorsalicPedisRChanged As EventHandler
    ''' <summary>
    ''' Holds value of DorsalicPedisR
    ''' </summary>
    ''' <value>Integer</value>
    Public Property DorsalicPedisR() As Integer
        Get
            DorsalicPedisR = mvarDorsalicPedisR
        End Get
        Set(ByVal Value As Integer)
            ' Right-side pulse setters repeat the left-side pattern on their own fields and
            ' events.
            If mvarDorsalicPedisR <> Value Then
                mvarDorsalicPedisR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDorsalicPedisRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event ApexBeatChanged As EventHandler
    ''' <summary>
    ''' Holds value of ApexBeat
    ''' </summary>
    ''' <value>Enums.NormalAbnormal</value>
    Public Property ApexBeat() As Enums.NormalAbnormal
        Get
            ApexBeat = mvarApexBeat
        End Get
        Set(ByVal Value As Enums.NormalAbnormal)
            If mvarApexBeat <> Value Then
                mvarApexBeat = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnApexBeatChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event ApexBeatNotesChanged As EventHandler
    ''' <summary>
    ''' Holds value of ApexBeatNotes
    ''' </summary>
    ''' <value>String</value>
    Public Property ApexBeatNotes() As String
        Get
            ApexBeatNotes = mvarApexBeatNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarApexBeatNotes, Value, CompareMethod.Text) <> 0 Then
                mvarApexBeatNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnApexBeatNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds value to check new
    ''' </summary>
    ''' <value>Boolean</value>
    Public ReadOnly Property IsNew() As Boolean
        Get
            ' Read-only. Changed only by clearNew, or by RestoreState putting back the value saved
            ' at BeginEdit.
            IsNew = mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Holds value to check dirty
    ''' </summary>
    ''' <value>Boolean</value>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            ' True after any setter changed a value. The comparisons in the setters mean that
            ' reassigning the same value never sets it, except through Annotation.
            IsDirty = mvarIsDirty
        End Get
    End Property

    Public Event JVPChanged As EventHandler
    ''' <summary>
    ''' Holds value of JVP
    ''' </summary>
    ''' <value>Integer</value>
    Public Property JVP() As Integer
        Get
            JVP = mvarJVP
        End Get
        Set(ByVal Value As Integer)
            ' -1 is the not-recorded value. StrJVP shows 0 as "0", with no "Absent" case.
            If mvarJVP <> Value Then
                mvarJVP = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnJVPChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Event CVSNotesChanged As EventHandler
    ''' <summary>
    ''' Holds value of CVSNotes
    ''' </summary>
    ''' <value>String</value>
    Public Property CVSNotes() As String
        Get
            CVSNotes = mvarCVSNotes
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive StrComp test as the other notes setters.
            If StrComp(mvarCVSNotes, Value, CompareMethod.Text) <> 0 Then
                mvarCVSNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCVSNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

#End Region
#Region "clearDirty"
    ''' <summary>
    ''' clearDirty() Method from Parent.vb
    ''' </summary>
    Friend Sub clearDirty()

        'Setting Pivate variable mvarIsDirty = False
        mvarIsDirty = False

    End Sub

#End Region

#Region "clearNew"
    ''' <summary>
    ''' clearNew() Method from Parent.vb
    ''' </summary>
    Friend Sub clearNew()

        'Setting Pivate variable mvarIsNew = False
        mvarIsNew = False

    End Sub

#End Region

#Region "IEditableObject Implementation"

    ''' <summary>
    ''' True between BeginEdit and EndEdit, CancelEdit or RestoreState. While it is true,
    ''' OnPropertyChanged drops PropertyChanged events, but the per-property events still fire.
    ''' </summary>
    Private mIsEditing As Boolean
    ''' <summary>
    ''' True until the first EndEdit. While it is true, CancelEdit raises RemoveMe instead of
    ''' restoring the snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

        ' A second BeginEdit during an open edit is ignored, so the snapshot from the first call
        ' is kept and a later cancel returns to it.
        If (mIsEditing = False) Then

            Call SaveState()
            ' Cleared after the snapshot so that EndEdit only reports changes made during this
            ' edit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit

        ' Without an open edit, CancelEdit does nothing.
        If (mIsEditing = True) Then

            If (mIsEditableNew = True) Then

                ' For an object that has never finished an edit, the fields are not restored. The
                ' listener on RemoveMe is left to discard the object.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False

            Else

                ' RestoreState puts back every field and flag and also clears mIsEditing.
                Call RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

        ' Cleared before the event below, because OnPropertyChanged drops events while editing and
        ' the "All" notice would otherwise be lost.
        mIsEditing = False
        ' From now on a CancelEdit restores the snapshot instead of raising RemoveMe.
        mIsEditableNew = False

        'only raise a single changed event for the entire object
        If (mIsEditableDirty = True) Then

            ' A single notice with the name "All" replaces the per-property PropertyChanged events
            ' that were held back during the edit.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If

        ' Reset so a later EndEdit without new changes raises nothing.
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Raised only by CancelEdit on an object whose first edit was never ended.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler
    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)

        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub SaveState()

        ' Set first, so any PropertyChanged raised from here until the edit ends is dropped.
        mIsEditing = True

        'Take a copy of every value
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mHeartSound = mvarHeartSound
        mHeartSoundNotes = mvarHeartSoundNotes
        mMurmur = mvarMurmur
        mMurmurNotes = mvarMurmurNotes
        mPulses = mvarPulses
        mCarotidL = mvarCarotidL
        mBrachialL = mvarBrachialL
        mRadialL = mvarRadialL
        mFemoralL = mvarFemoralL
        mPoplitcalL = mvarPoplitcalL
        mPostTibialL = mvarPostTibialL
        mDorsalicPedisL = mvarDorsalicPedisL
        mOedema = mvarOedema
        mOedemaNotes = mvarOedemaNotes
        mPallor = mvarPallor
        mPallorNotes = mvarPallorNotes
        mCarotidR = mvarCarotidR
        mBrachialR = mvarBrachialR
        mRadialR = mvarRadialR
        mFemoralR = mvarFemoralR
        mPoplitcalR = mvarPoplitcalR
        mPostTibialR = mvarPostTibialR
        mDorsalicPedisR = mvarDorsalicPedisR
        mApexBeat = mvarApexBeat
        mApexBeatNotes = mvarApexBeatNotes
        mJVP = mvarJVP
        mCVSNotes = mvarCVSNotes
        'save the business object state
        mIsDirty = mvarIsDirty
        ' The dirty and new flags are saved with the values, so a cancel also undoes the dirty
        ' mark set during the edit.
        mIsNew = mvarIsNew


        mdbImg = mvardbImg
        ' Both image values are saved so a cancelled edit also reverts an annotation or default
        ' image chosen meanwhile, for example by GetImg.
        mImg = mvarimg

    End Sub

    ''' <summary>
    ''' Writes the fields directly, not through the setters, so no change events are raised. The
    ''' dirty flags take their saved values instead of being set.
    ''' </summary>
    Private Sub RestoreState()


        'Return all the variables to their original value
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarHeartSound = mHeartSound
        mvarHeartSoundNotes = mHeartSoundNotes
        mvarMurmur = mMurmur
        mvarMurmurNotes = mMurmurNotes
        mvarPulses = mPulses
        mvarCarotidL = mCarotidL
        mvarBrachialL = mBrachialL
        mvarRadialL = mRadialL
        mvarFemoralL = mFemoralL
        mvarPoplitcalL = mPoplitcalL
        mvarPostTibialL = mPostTibialL
        mvarDorsalicPedisL = mDorsalicPedisL
        mvarOedema = mOedema
        mvarOedemaNotes = mOedemaNotes
        mvarPallor = mPallor
        mvarPallorNotes = mPallorNotes
        mvarCarotidR = mCarotidR
        mvarBrachialR = mBrachialR
        mvarRadialR = mRadialR
        mvarFemoralR = mFemoralR
        mvarPoplitcalR = mPoplitcalR
        mvarPostTibialR = mPostTibialR
        mvarDorsalicPedisR = mDorsalicPedisR
        mvarApexBeat = mApexBeat
        mvarApexBeatNotes = mApexBeatNotes
        'restore the business object state
        mvarIsDirty = mIsDirty
        mvarJVP = mJVP
        mvarCVSNotes = mCVSNotes
        ' IsNew returns to its saved state as well, undoing a clearNew call made during the edit.
        mvarIsNew = mIsNew


        mvardbImg = mdbImg
        mvarimg = mImg
        ' Ends the edit, so PropertyChanged events are raised again.
        mIsEditing = False
    End Sub

#End Region

#Region "On[PropertyName]Changed Methods"

    ''' <summary>
    ''' Declared as a plain event. The class lists only IEditableObject in its Implements clause.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        'check IsEditing global

        If (mIsEditing = False) Then

            ' Events raised during an open edit are not queued. EndEdit sends one "All" notice
            ' instead.
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' The order is the same in every On...Changed method: the specific event first, then
    ''' PropertyChanged with the property name as a string.
    ''' </summary>
    Protected Sub OnImgChanged(ByVal e As EventArgs)

        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub
    ''' <summary>
    ''' All per-property notices pass through here, so they all obey the mIsEditing check in
    ''' OnPropertyChanged.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)

        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Protected Sub OnIDChanged(ByVal e As EventArgs)

        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    ''' <summary>
    ''' Raised by the DBImg setter, which GetImg may call while only being read.
    ''' </summary>
    Protected Sub OnDBImgChanged(ByVal e As EventArgs)

        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")
    End Sub
    Protected Sub OnEncounterIDChanged(ByVal e As EventArgs)

        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)

        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnHeartSoundChanged(ByVal e As EventArgs)

        RaiseEvent HeartSoundChanged(Me, e)
        OnPropertyChangedMethod("HeartSound")
    End Sub
    Protected Sub OnHeartSoundNotesChanged(ByVal e As EventArgs)

        RaiseEvent HeartSoundNotesChanged(Me, e)
        OnPropertyChangedMethod("HeartSoundNotes")
    End Sub
    Protected Sub OnMurmurChanged(ByVal e As EventArgs)

        RaiseEvent MurmurChanged(Me, e)
        OnPropertyChangedMethod("Murmur")
    End Sub
    Protected Sub OnMurmurNotesChanged(ByVal e As EventArgs)

        RaiseEvent MurmurNotesChanged(Me, e)
        OnPropertyChangedMethod("MurmurNotes")
    End Sub
    Protected Sub OnPulsesChanged(ByVal e As EventArgs)

        RaiseEvent PulsesChanged(Me, e)
        OnPropertyChangedMethod("Pulses")
    End Sub
    Protected Sub OnCarotidLChanged(ByVal e As EventArgs)

        RaiseEvent CarotidLChanged(Me, e)
        OnPropertyChangedMethod("CarotidL")
    End Sub
    Protected Sub OnBrachialLChanged(ByVal e As EventArgs)

        RaiseEvent BrachialLChanged(Me, e)
        OnPropertyChangedMethod("BrachialL")
    End Sub
    Protected Sub OnRadialLChanged(ByVal e As EventArgs)

        RaiseEvent RadialLChanged(Me, e)
        OnPropertyChangedMethod("RadialL")
    End Sub
    Protected Sub OnFemoralLChanged(ByVal e As EventArgs)

        RaiseEvent FemoralLChanged(Me, e)
        OnPropertyChangedMethod("FemoralL")
    End Sub
    Protected Sub OnPoplitcalLChanged(ByVal e As EventArgs)

        RaiseEvent PoplitcalLChanged(Me, e)
        OnPropertyChangedMethod("PoplitcalL")
    End Sub
    Protected Sub OnPostTibialLChanged(ByVal e As EventArgs)

        RaiseEvent PostTibialLChanged(Me, e)
        OnPropertyChangedMethod("PostTibialL")
    End Sub
    Protected Sub OnDorsalicPedisLChanged(ByVal e As EventArgs)

        RaiseEvent DorsalicPedisLChanged(Me, e)
        OnPropertyChangedMethod("DorsalicPedisL")
    End Sub
    Protected Sub OnOedemaChanged(ByVal e As EventArgs)

        RaiseEvent OedemaChanged(Me, e)
        OnPropertyChangedMethod("Oedema")
    End Sub
    Protected Sub OnOedemaNotesChanged(ByVal e As EventArgs)

        RaiseEvent OedemaNotesChanged(Me, e)
        OnPropertyChangedMethod("OedemaNotes")
    End Sub
    Protected Sub OnPallorChanged(ByVal e As EventArgs)

        RaiseEvent PallorChanged(Me, e)
        OnPropertyChangedMethod("Pallor")
    End Sub
    Protected Sub OnPallorNotesChanged(ByVal e As EventArgs)

        RaiseEvent PallorNotesChanged(Me, e)
        OnPropertyChangedMethod("PallorNotes")
    End Sub
    Protected Sub OnCarotidRChanged(ByVal e As EventArgs)

        RaiseEvent CarotidRChanged(Me, e)
        OnPropertyChangedMethod("CarotidR")
    End Sub
    Protected Sub OnBrachialRChanged(ByVal e As EventArgs)

        RaiseEvent BrachialRChanged(Me, e)
        OnPropertyChangedMethod("BrachialR")
    End Sub
    Protected Sub OnRadialRChanged(ByVal e As EventArgs)

        RaiseEvent RadialRChanged(Me, e)
        OnPropertyChangedMethod("RadialR")
    End Sub
    Protected Sub OnFemoralRChanged(ByVal e As EventArgs)

        RaiseEvent FemoralRChanged(Me, e)
        OnPropertyChangedMethod("FemoralR")
    End Sub
    Protected Sub OnPoplitcalRChanged(ByVal e As EventArgs)

        RaiseEvent PoplitcalRChanged(Me, e)
        OnPropertyChangedMethod("PoplitcalR")
    End Sub
    Protected Sub OnPostTibialRChanged(ByVal e As EventArgs)

        RaiseEvent PostTibialRChanged(Me, e)
        OnPropertyChangedMethod("PostTibialR")
    End Sub
    Protected Sub OnDorsalicPedisRChanged(ByVal e As EventArgs)

        RaiseEvent DorsalicPedisRChanged(Me, e)
        OnPropertyChangedMethod("DorsalicPedisR")
    End Sub
    Protected Sub OnApexBeatChanged(ByVal e As EventArgs)

        RaiseEvent ApexBeatChanged(Me, e)
        OnPropertyChangedMethod("ApexBeat")
    End Sub
    Protected Sub OnApexBeatNotesChanged(ByVal e As EventArgs)

        RaiseEvent ApexBeatNotesChanged(Me, e)
        OnPropertyChangedMethod("ApexBeatNotes")
    End Sub
    Protected Sub OnJVPChanged(ByVal e As EventArgs)

        RaiseEvent JVPChanged(Me, e)
        OnPropertyChangedMethod("JVP")
    End Sub
    ''' <summary>
    ''' Last of the notice methods. A new property needs its own event, a method like this one, a
    ''' setter call to it and lines in SaveState and RestoreState.
    ''' </summary>
    Protected Sub OnCVSNotesChanged(ByVal e As EventArgs)

        RaiseEvent CVSNotesChanged(Me, e)
        OnPropertyChangedMethod("CVSNotes")
    End Sub

#End Region
#Region "StrProperties"
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrID() As String
        Get
            ' -1 means not set and gives Nothing. Any other value, including 0, is converted with
            ' CStr.
            If ID = -1 Then Return Nothing
            Return CStr(ID)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrEncounterID() As String
        Get
            If EncounterID = -1 Then Return Nothing
            Return CStr(EncounterID)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrPatientID() As String
        Get
            If PatientID = -1 Then Return Nothing
            Return CStr(PatientID)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrHeartSound() As String
        Get
            ' For an enum, comparing with Nothing tests for zero, so the zero member gives
            ' Nothing, not its name.
            If HeartSound = Nothing Then Return Nothing
            ' Enum.GetName returns Nothing for a value with no named member, so such values are
            ' treated as not recorded here.
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), HeartSound)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrMurmur() As String
        Get
            If Murmur = Nothing Then Return Nothing
            Return [Enum].GetName(GetType(Enums.YesNo), Murmur)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrPulses() As String
        Get
            If Pulses = Nothing Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), Pulses)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrCarotidL() As String
        Get
            ' Worked values: -1 gives Nothing, 0 gives "Absent", 2 gives "2+". A negative value
            ' other than -1, such as -3, gives "-3+".
            If CarotidL = -1 Then Return Nothing
            If CarotidL = 0 Then Return "Absent"
            Return CStr(CarotidL) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrBrachialL() As String
        Get
            If BrachialL = -1 Then Return Nothing
            If BrachialL = 0 Then Return "Absent"
            Return CStr(BrachialL) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrRadialL() As String
        Get
            ' Same three-way mapping as StrCarotidL.
            If RadialL = -1 Then Return Nothing
            If RadialL = 0 Then Return "Absent"
            Return CStr(RadialL) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrFemoralL() As String
        Get
            If FemoralL = -1 Then Return Nothing
            If FemoralL = 0 Then Return "Absent"
            Return CStr(FemoralL) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrPoplitcalL() As String
        Get
            If PoplitcalL = -1 Then Return Nothing
            If PoplitcalL = 0 Then Return "Absent"
            Return CStr(PoplitcalL) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrPostTibialL() As String
        Get
            If PostTibialL = -1 Then Return Nothing
            If PostTibialL = 0 Then Return "Absent"
            Return CStr(PostTibialL) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrDorsalicPedisL() As String
        Get
            If DorsalicPedisL = -1 Then Return Nothing
            If DorsalicPedisL = 0 Then Return "Absent"
            Return CStr(DorsalicPedisL) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrOedema() As String
        Get
            If Oedema = Nothing Then Return Nothing
            Return [Enum].GetName(GetType(Enums.YesNo), Oedema)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrPallor() As String
        Get
            If Pallor = Nothing Then Return Nothing
            Return [Enum].GetName(GetType(Enums.YesNo), Pallor)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrCarotidR() As String
        Get
            ' Right-side pulse text follows the same mapping as the left side.
            If CarotidR = -1 Then Return Nothing
            If CarotidR = 0 Then Return "Absent"
            Return CStr(CarotidR) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrBrachialR() As String
        Get
            If BrachialR = -1 Then Return Nothing
            If BrachialR = 0 Then Return "Absent"
            Return CStr(BrachialR) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrRadialR() As String
        Get
            If RadialR = -1 Then Return Nothing
            If RadialR = 0 Then Return "Absent"
            Return CStr(RadialR) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrFemoralR() As String
        Get
            If FemoralR = -1 Then Return Nothing
            If FemoralR = 0 Then Return "Absent"
            Return CStr(FemoralR) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrPoplitcalR() As String
        Get
            If PoplitcalR = -1 Then Return Nothing
            If PoplitcalR = 0 Then Return "Absent"
            Return CStr(PoplitcalR) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrPostTibialR() As String
        Get
            If PostTibialR = -1 Then Return Nothing
            If PostTibialR = 0 Then Return "Absent"
            Return CStr(PostTibialR) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrDorsalicPedisR() As String
        Get
            If DorsalicPedisR = -1 Then Return Nothing
            If DorsalicPedisR = 0 Then Return "Absent"
            Return CStr(DorsalicPedisR) & "+"
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrApexBeat() As String
        Get
            ' Same zero test and GetName lookup as StrHeartSound.
            If ApexBeat = Nothing Then Return Nothing
            Return [Enum].GetName(GetType(Enums.NormalAbnormal), ApexBeat)
        End Get
    End Property
    ''' <summary>
    ''' Property Ascertains the String type and returns value matching to the property
    ''' </summary>
    Public ReadOnly Property StrJVP() As String
        Get
            ' Unlike the pulse properties there is no "Absent" case. JVP 0 returns "0".
            If JVP = -1 Then Return Nothing
            Return CStr(JVP)
        End Get
    End Property

    ''' <summary>
    ''' Returns False at the first field that holds anything and True only when every check passes.
    ''' Trim turns Nothing into "", so unset strings and Str properties that return Nothing count as
    ''' empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' The raw enum tests and the Str tests further down overlap. A value with no enum name
            ' fails here even though its Str property is Nothing.
            If HeartSound <> Nothing Then Return False
            If Trim(HeartSoundNotes) <> "" Then Return False
            If Murmur <> Nothing Then Return False
            If Trim(MurmurNotes) <> "" Then Return False
            If Pulses <> Nothing Then Return False
            If Oedema <> Nothing Then Return False
            If Trim(OedemaNotes) <> "" Then Return False
            If Pallor <> Nothing Then Return False
            If Trim(PallorNotes) <> "" Then Return False
            If ApexBeat <> Nothing Then Return False
            If Trim(ApexBeatNotes) <> "" Then Return False
            ' The identifiers count as content, so a record with only PatientID set is not empty,
            ' and GetXML then produces a fragment.
            If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False
            If Trim(StrHeartSound) <> "" Then Return False
            If Trim(StrMurmur) <> "" Then Return False
            If Trim(StrPulses) <> "" Then Return False
            If Trim(StrCarotidL) <> "" Then Return False
            If Trim(StrBrachialL) <> "" Then Return False
            If Trim(StrRadialL) <> "" Then Return False
            If Trim(StrFemoralL) <> "" Then Return False
            If Trim(StrPoplitcalL) <> "" Then Return False
            If Trim(StrPostTibialL) <> "" Then Return False
            If Trim(StrDorsalicPedisL) <> "" Then Return False
            If Trim(StrOedema) <> "" Then Return False
            If Trim(StrPallor) <> "" Then Return False
            If Trim(StrCarotidR) <> "" Then Return False
            If Trim(StrBrachialR) <> "" Then Return False
            If Trim(StrRadialR) <> "" Then Return False
            If Trim(StrFemoralR) <> "" Then Return False
            If Trim(StrPoplitcalR) <> "" Then Return False
            If Trim(StrPostTibialR) <> "" Then Return False
            If Trim(StrDorsalicPedisR) <> "" Then Return False
            If Trim(StrApexBeat) <> "" Then Return False
            If Trim(StrJVP) <> "" Then Return False
            If Trim(CVSNotes) <> "" Then Return False
            ' A zero-length array counts as no annotation.
            If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then Return False
            ' DBImg counts as content, so a record becomes non-empty once GetImg has chosen a
            ' default image file, even with no findings entered.
            If Not DBImg Is Nothing AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Makes the object as XML
    ''' </summary>
    ''' <returns>String</returns>
    Public Function GetXML() As String
        ' Empty records return Nothing rather than an empty fragment.
        If IsEmpty Then Return Nothing

        ' The function name acts as the accumulator. It starts as Nothing, which Visual Basic
        ' string concatenation treats as "".
        GetXML += ToXml("heartsoundnotes ", HeartSoundNotes)
        GetXML += ToXml("murmurnotes ", MurmurNotes)
        GetXML += ToXml("oedemanotes ", OedemaNotes)
        GetXML += ToXml("pallornotes ", PallorNotes)
        GetXML += ToXml("apexbeatnotes ", ApexBeatNotes)

        ' The Str forms are written, so not-recorded values reach ToXml as Nothing and pulse
        ' grades as text such as "Absent" or "2+".
        GetXML += ToXml("heartsound ", StrHeartSound)
        GetXML += ToXml("murmur ", StrMurmur)
        GetXML += ToXml("pulses ", StrPulses)
        GetXML += ToXml("carotidl ", StrCarotidL)
        GetXML += ToXml("brachiall ", StrBrachialL)
        GetXML += ToXml("radiall ", StrRadialL)
        GetXML += ToXml("femorall ", StrFemoralL)
        GetXML += ToXml("poplitcall ", StrPoplitcalL)
        GetXML += ToXml("posttibiall ", StrPostTibialL)
        GetXML += ToXml("dorsalicpedisl ", StrDorsalicPedisL)
        GetXML += ToXml("oedema ", StrOedema)
        GetXML += ToXml("pallor ", StrPallor)
        GetXML += ToXml("carotidr ", StrCarotidR)
        GetXML += ToXml("brachialr ", StrBrachialR)
        GetXML += ToXml("radialr ", StrRadialR)
        GetXML += ToXml("femoralr ", StrFemoralR)
        GetXML += ToXml("poplitcalr ", StrPoplitcalR)
        GetXML += ToXml("posttibialr ", StrPostTibialR)
        GetXML += ToXml("dorsalicpedisr ", StrDorsalicPedisR)
        GetXML += ToXml("apexbeat ", StrApexBeat)
        ' ID, EncounterID and PatientID are not written. The surrounding element named by XML_ROOT
        ' is not added here either.
        GetXML += ToXml("jvp ", StrJVP)
        GetXML += ToXml("cvsnotes ", CVSNotes)

        ' Written whenever the record is not empty, including when DBImg is Nothing.
        GetXML += ToXml("dbimg", Me.DBImg)
        If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
            ' The annotation bytes are turned into text by StrImg and wrapped between ImgTag and a
            ' closing brace. No annotation element is written when the array is missing or empty.
            GetXML += ToXml("annotation", ImgTag & StrImg(Annotation) & "}")
        End If
    End Function

End Class
