Option Explicit On 

Imports System.ComponentModel
Imports HWSCommon.Enums
Imports HWSCommon.MdlCommon

''' <summary>
''' Respiratory findings for one encounter. Implements IEditableObject so a bound grid or form can
''' begin, cancel and commit an edit. Every change is announced twice: through the event for that
''' property and through the shared PropertyChanged event.
''' </summary>
Public Class ExamRS
    Implements IEditableObject

    '===============================================================
    '       Settings and Methods For Generating XML                               
    '===============================================================
    Public Const XML_ROOT As String = "examrs"
    ''' <summary>
    ''' Prefix written before the encoded annotation in GetXML, where the closing "}" is added. It
    ''' is Shared and writable, so changing it alters the output of every instance.
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationRS"

    ''' <summary>
    ''' Default background file name for a gender. Only "M" in either case picks the male image.
    ''' Every other value, including empty or Nothing, gets the female one.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            gender = UCase(gender)
            If gender = "M" Then
                Return RS_IMG_M1
            End If
            Return RS_IMG_F1

        End Get
    End Property


    ''' <summary>
    ''' Raised only when DBImg actually changes, including changes caused by reading GetImg.
    ''' </summary>
    Public Event DBImgChanged As EventHandler

    '===============================================================
    ' ITEMS fully implemented by me
    '===============================================================
    Public Property Annotation() As Byte()
        Get
            ' The stored array itself is returned. Changing its bytes alters the record without
            ' marking it dirty or raising an event.
            Return mvarimg
        End Get
        Set(ByVal Value As Byte())
            ' There is no change check: every assignment, even of the same array, marks the record
            ' dirty and raises ImgChanged.
            mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            ' PropertyChanged reports this change under the name "Annotation".
            OnImgChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property DBImg() As String
        Get
            Return mvardbImg
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and "" as equal. Switching between them is not a
            ' change and raises no event.
            If mvardbImg <> Value Then
                mvardbImg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Default property that returns the full path of the background image for the chest drawing.
    ''' Reading it can change state: it may assign DBImg, which marks the record dirty, sets the
    ''' edit-dirty flag and raises DBImgChanged. Reading it during an edit therefore makes EndEdit
    ''' report "All".
    ''' </summary>
    Default Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' The image is chosen again only in two cases: a gender was recorded earlier by this
            ' getter and a different one is passed now, or no image name is set. A name already
            ' loaded into DBImg survives the first read, because _tempgender is still Nothing
            ' then.
            If (Not _tempgender Is Nothing AndAlso _tempgender <> gender) OrElse DBImg Is Nothing OrElse DBImg = "" Then
                If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
                    ' Once annotation bytes exist, no default background is supplied. The image
                    ' name is cleared and the getter returns Nothing.
                    DBImg = Nothing
                Else
                    ' _tempgender is recorded only on this branch. An image name loaded into DBImg
                    ' before any read is therefore never swapped for a later gender change.
                    _tempgender = gender
                    ' Example: gender "m", no annotation and an empty DBImg give DBImg =
                    ' RS_IMG_M1. The result is GetPath(Paths.AnnotationBackground) followed by
                    ' that name.
                    DBImg = ImgFile(gender)
                End If
            End If
            ' The folder comes from GetPath on every read and is never stored in DBImg.
            If DBImg <> "" Then
                Return GetPath(Paths.AnnotationBackground) & DBImg
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' -1 is the unassigned value, and StrID turns it into Nothing. Assigning the current value
    ''' again leaves the dirty flag alone.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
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
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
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
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' -1 means not recorded and reaches GetXML as Nothing. 0 is a real value and is passed as "0".
    ''' </summary>
    Public Property RespiratoryRate() As Integer
        Get
            Return mvarRespiratoryRate
        End Get
        Set(ByVal Value As Integer)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarRespiratoryRate <> Value Then
                mvarRespiratoryRate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRespiratoryRateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The zero value of YesNo counts as unanswered in StrTacchypnoea and IsEmpty. The same holds
    ''' for every YesNo finding below.
    ''' </summary>
    Public Property Tacchypnoea() As YesNo
        Get
            Return mvarTacchypnoea
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarTacchypnoea <> Value Then
                mvarTacchypnoea = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTacchypnoeaChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Notes are compared with vbTextCompare, so a change of letter case alone is ignored: it is
    ''' not stored, does not mark the record dirty and raises no event. StrComp treats Nothing and
    ''' "" as equal, so one never replaces the other. The same rule applies to every Notes property
    ''' and to RSNotes.
    ''' </summary>
    Public Property TacchypnoeaNotes() As String
        Get
            Return mvarTacchypnoeaNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarTacchypnoeaNotes, Value, vbTextCompare) <> 0 Then
                mvarTacchypnoeaNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTacchypnoeaNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CyanosisCentral() As YesNo
        Get
            Return mvarCyanosisCentral
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarCyanosisCentral <> Value Then
                mvarCyanosisCentral = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCyanosisCentralChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CyanosisCentralNotes() As String
        Get
            Return mvarCyanosisCentralNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarCyanosisCentralNotes, Value, vbTextCompare) <> 0 Then
                mvarCyanosisCentralNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCyanosisCentralNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CyanosisPeripheral() As YesNo
        Get
            Return mvarCyanosisPeripheral
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarCyanosisPeripheral <> Value Then
                mvarCyanosisPeripheral = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCyanosisPeripheralChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CyanosisPeripheralNotes() As String
        Get
            Return mvarCyanosisPeripheralNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarCyanosisPeripheralNotes, Value, vbTextCompare) <> 0 Then
                mvarCyanosisPeripheralNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCyanosisPeripheralNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Clubbing() As YesNo
        Get
            Return mvarClubbing
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarClubbing <> Value Then
                mvarClubbing = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnClubbingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ClubbingNotes() As String
        Get
            Return mvarClubbingNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarClubbingNotes, Value, vbTextCompare) <> 0 Then
                mvarClubbingNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnClubbingNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TML() As YesNo
        Get
            Return mvarTML
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarTML <> Value Then
                mvarTML = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTMLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TMLNotes() As String
        Get
            Return mvarTMLNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarTMLNotes, Value, vbTextCompare) <> 0 Then
                mvarTMLNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTMLNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Pallor() As YesNo
        Get
            Return mvarPallor
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarPallor <> Value Then
                mvarPallor = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPallorChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PallorNotes() As String
        Get
            Return mvarPallorNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarPallorNotes, Value, vbTextCompare) <> 0 Then
                mvarPallorNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPallorNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HyperInflation() As YesNo
        Get
            Return mvarHyperInflation
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarHyperInflation <> Value Then
                mvarHyperInflation = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHyperInflationChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HyperInflationNotes() As String
        Get
            Return mvarHyperInflationNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarHyperInflationNotes, Value, vbTextCompare) <> 0 Then
                mvarHyperInflationNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHyperInflationNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Recession() As YesNo
        Get
            Return mvarRecession
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarRecession <> Value Then
                mvarRecession = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecessionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RecessionNotes() As String
        Get
            Return mvarRecessionNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarRecessionNotes, Value, vbTextCompare) <> 0 Then
                mvarRecessionNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecessionNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The zero value of NormalAbnormal counts as unrecorded, just as zero does for YesNo.
    ''' </summary>
    Public Property Auscultation() As NormalAbnormal
        Get
            Return mvarAuscultation
        End Get
        Set(ByVal Value As NormalAbnormal)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarAuscultation <> Value Then
                mvarAuscultation = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAuscultationChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Wheezes() As YesNo
        Get
            Return mvarWheezes
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarWheezes <> Value Then
                mvarWheezes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWheezesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property WheezesNotes() As String
        Get
            Return mvarWheezesNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarWheezesNotes, Value, vbTextCompare) <> 0 Then
                mvarWheezesNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWheezesNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Crackles() As YesNo
        Get
            Return mvarCrackles
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarCrackles <> Value Then
                mvarCrackles = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCracklesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CracklesNotes() As String
        Get
            Return mvarCracklesNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarCracklesNotes, Value, vbTextCompare) <> 0 Then
                mvarCracklesNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCracklesNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Rub() As YesNo
        Get
            Return mvarRub
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarRub <> Value Then
                mvarRub = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRubChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RubNotes() As String
        Get
            Return mvarRubNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarRubNotes, Value, vbTextCompare) <> 0 Then
                mvarRubNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRubNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AbsentBreath() As YesNo
        Get
            Return mvarAbsentBreath
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarAbsentBreath <> Value Then
                mvarAbsentBreath = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAbsentBreathChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AbsentBreathNotes() As String
        Get
            Return mvarAbsentBreathNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarAbsentBreathNotes, Value, vbTextCompare) <> 0 Then
                mvarAbsentBreathNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAbsentBreathNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property VocalResonance() As YesNo
        Get
            Return mvarVocalResonance
        End Get
        Set(ByVal Value As YesNo)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If mvarVocalResonance <> Value Then
                mvarVocalResonance = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnVocalResonanceChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property VocalResonanceNotes() As String
        Get
            Return mvarVocalResonanceNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarVocalResonanceNotes, Value, vbTextCompare) <> 0 Then
                mvarVocalResonanceNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnVocalResonanceNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True from construction until the collection calls clearNew. CancelEdit can bring it back
    ''' from the snapshot.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Cleared only by clearDirty, or by CancelEdit restoring a snapshot taken while the record was
    ''' clean.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Free-text summary, exported under "rsnotes ". It follows the same case-insensitive change
    ''' rule as the other notes.
    ''' </summary>
    Public Property RSNotes() As String
        Get
            Return mvarRSNotes
        End Get
        Set(ByVal Value As String)
            'if the new value is different to the old
            'the current value may be out of data - the
            'record may have been updated by another user
            'or automatic processing. If we accepted this
            'update the user may change data without realising
            'it was out of date, so we must set the dirty
            'flag to prevent this. Note also the property could be
            'set to the intial value when the data is reloaded
            'in which case it needs to be clean so it is updated.
            If StrComp(mvarRSNotes, Value, vbTextCompare) <> 0 Then
                mvarRSNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRSNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Raised on every Annotation assignment, together with PropertyChanged under the name
    ''' "Annotation".
    ''' </summary>
    Public Event ImgChanged As EventHandler
    ''' <summary>
    ''' Carries the property name after each change made outside an edit, or "All" once from
    ''' EndEdit.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit when the record has never completed an EndEdit.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event EncounterIDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event RespiratoryRateChanged As EventHandler
    Public Event TacchypnoeaChanged As EventHandler
    Public Event TacchypnoeaNotesChanged As EventHandler
    Public Event CyanosisCentralChanged As EventHandler
    Public Event CyanosisCentralNotesChanged As EventHandler
    Public Event CyanosisPeripheralChanged As EventHandler
    Public Event CyanosisPeripheralNotesChanged As EventHandler
    Public Event ClubbingChanged As EventHandler
    Public Event ClubbingNotesChanged As EventHandler
    Public Event TMLChanged As EventHandler
    Public Event TMLNotesChanged As EventHandler
    Public Event PallorChanged As EventHandler
    Public Event PallorNotesChanged As EventHandler
    Public Event HyperInflationChanged As EventHandler
    Public Event HyperInflationNotesChanged As EventHandler
    Public Event RecessionChanged As EventHandler
    Public Event RecessionNotesChanged As EventHandler
    Public Event AuscultationChanged As EventHandler
    Public Event WheezesChanged As EventHandler
    Public Event WheezesNotesChanged As EventHandler
    Public Event CracklesChanged As EventHandler
    Public Event CracklesNotesChanged As EventHandler
    Public Event RubChanged As EventHandler
    Public Event RubNotesChanged As EventHandler
    Public Event AbsentBreathChanged As EventHandler
    Public Event AbsentBreathNotesChanged As EventHandler
    Public Event VocalResonanceChanged As EventHandler
    Public Event VocalResonanceNotesChanged As EventHandler
    Public Event RSNotesChanged As EventHandler

    ''' <summary>
    ''' -1 marks an ID that has not been assigned.
    ''' </summary>
    Dim mvarID As Integer = -1
    Dim mvarEncounterID As Integer = -1
    Dim mvarPatientID As Integer = -1
    ''' <summary>
    ''' -1 marks a rate that has not been recorded.
    ''' </summary>
    Dim mvarRespiratoryRate As Integer = -1
    ''' <summary>
    ''' Enum fields start at zero, which the Str getters and IsEmpty read as unanswered.
    ''' </summary>
    Dim mvarTacchypnoea As YesNo
    Dim mvarTacchypnoeaNotes As String
    Dim mvarCyanosisCentral As YesNo
    Dim mvarCyanosisCentralNotes As String
    Dim mvarCyanosisPeripheral As YesNo
    Dim mvarCyanosisPeripheralNotes As String
    Dim mvarClubbing As YesNo
    Dim mvarClubbingNotes As String
    Dim mvarTML As YesNo
    Dim mvarTMLNotes As String
    Dim mvarPallor As YesNo
    Dim mvarPallorNotes As String
    Dim mvarHyperInflation As YesNo
    Dim mvarHyperInflationNotes As String
    Dim mvarRecession As YesNo
    Dim mvarRecessionNotes As String
    Dim mvarAuscultation As NormalAbnormal
    Dim mvarWheezes As YesNo
    Dim mvarWheezesNotes As String
    Dim mvarCrackles As YesNo
    Dim mvarCracklesNotes As String
    Dim mvarRub As YesNo
    Dim mvarRubNotes As String
    Dim mvarAbsentBreath As YesNo
    Dim mvarAbsentBreathNotes As String
    Dim mvarVocalResonance As YesNo
    Dim mvarVocalResonanceNotes As String

    Dim mvarIsDirty As Boolean
    ''' <summary>
    ''' A newly constructed record counts as new until clearNew is called.
    ''' </summary>
    Dim mvarIsNew As Boolean = True
    Dim mvarRSNotes As String
    Dim mvarimg() As Byte
    Dim mvardbImg As String

    ''' <summary>
    ''' Undo copies of mvardbImg and mvarimg, written by SaveState and read by RestoreState.
    ''' </summary>
    Dim mdbImg As String
    Dim mImg() As Byte
    ''' <summary>
    ''' Gender last used by GetImg to pick the default background. It is not part of the undo
    ''' snapshot.
    ''' </summary>
    Dim _tempgender As String

    ''' <summary>
    ''' Raises the specific event first, then PropertyChanged under "DBImg". The second is dropped
    ''' during an edit.
    ''' </summary>
    Protected Sub OnDBImgChanged(ByVal e As EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")
    End Sub

    Protected Sub OnImgChanged(ByVal e As EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Events dropped here are not queued. EndEdit raises a single "All" event in their place,
        ' and only when something changed.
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


    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        ' Per-property events such as IDChanged are raised even during an edit; only
        ' PropertyChanged is held back.
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnEncounterIDChanged(ByVal e As EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnRespiratoryRateChanged(ByVal e As EventArgs)
        RaiseEvent RespiratoryRateChanged(Me, e)
        OnPropertyChangedMethod("RespiratoryRate")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnTacchypnoeaChanged(ByVal e As EventArgs)
        RaiseEvent TacchypnoeaChanged(Me, e)
        OnPropertyChangedMethod("Tacchypnoea")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnTacchypnoeaNotesChanged(ByVal e As EventArgs)
        RaiseEvent TacchypnoeaNotesChanged(Me, e)
        OnPropertyChangedMethod("TacchypnoeaNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnCyanosisCentralChanged(ByVal e As EventArgs)
        RaiseEvent CyanosisCentralChanged(Me, e)
        OnPropertyChangedMethod("CyanosisCentral")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnCyanosisCentralNotesChanged(ByVal e As EventArgs)
        RaiseEvent CyanosisCentralNotesChanged(Me, e)
        OnPropertyChangedMethod("CyanosisCentralNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnCyanosisPeripheralChanged(ByVal e As EventArgs)
        RaiseEvent CyanosisPeripheralChanged(Me, e)
        OnPropertyChangedMethod("CyanosisPeripheral")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnCyanosisPeripheralNotesChanged(ByVal e As EventArgs)
        RaiseEvent CyanosisPeripheralNotesChanged(Me, e)
        OnPropertyChangedMethod("CyanosisPeripheralNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnClubbingChanged(ByVal e As EventArgs)
        RaiseEvent ClubbingChanged(Me, e)
        OnPropertyChangedMethod("Clubbing")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnClubbingNotesChanged(ByVal e As EventArgs)
        RaiseEvent ClubbingNotesChanged(Me, e)
        OnPropertyChangedMethod("ClubbingNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnTMLChanged(ByVal e As EventArgs)
        RaiseEvent TMLChanged(Me, e)
        OnPropertyChangedMethod("TML")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnTMLNotesChanged(ByVal e As EventArgs)
        RaiseEvent TMLNotesChanged(Me, e)
        OnPropertyChangedMethod("TMLNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnPallorChanged(ByVal e As EventArgs)
        RaiseEvent PallorChanged(Me, e)
        OnPropertyChangedMethod("Pallor")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnPallorNotesChanged(ByVal e As EventArgs)
        RaiseEvent PallorNotesChanged(Me, e)
        OnPropertyChangedMethod("PallorNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnHyperInflationChanged(ByVal e As EventArgs)
        RaiseEvent HyperInflationChanged(Me, e)
        OnPropertyChangedMethod("HyperInflation")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnHyperInflationNotesChanged(ByVal e As EventArgs)
        RaiseEvent HyperInflationNotesChanged(Me, e)
        OnPropertyChangedMethod("HyperInflationNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnRecessionChanged(ByVal e As EventArgs)
        RaiseEvent RecessionChanged(Me, e)
        OnPropertyChangedMethod("Recession")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnRecessionNotesChanged(ByVal e As EventArgs)
        RaiseEvent RecessionNotesChanged(Me, e)
        OnPropertyChangedMethod("RecessionNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnAuscultationChanged(ByVal e As EventArgs)
        RaiseEvent AuscultationChanged(Me, e)
        OnPropertyChangedMethod("Auscultation")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnWheezesChanged(ByVal e As EventArgs)
        RaiseEvent WheezesChanged(Me, e)
        OnPropertyChangedMethod("Wheezes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnWheezesNotesChanged(ByVal e As EventArgs)
        RaiseEvent WheezesNotesChanged(Me, e)
        OnPropertyChangedMethod("WheezesNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnCracklesChanged(ByVal e As EventArgs)
        RaiseEvent CracklesChanged(Me, e)
        OnPropertyChangedMethod("Crackles")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnCracklesNotesChanged(ByVal e As EventArgs)
        RaiseEvent CracklesNotesChanged(Me, e)
        OnPropertyChangedMethod("CracklesNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnRubChanged(ByVal e As EventArgs)
        RaiseEvent RubChanged(Me, e)
        OnPropertyChangedMethod("Rub")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnRubNotesChanged(ByVal e As EventArgs)
        RaiseEvent RubNotesChanged(Me, e)
        OnPropertyChangedMethod("RubNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnAbsentBreathChanged(ByVal e As EventArgs)
        RaiseEvent AbsentBreathChanged(Me, e)
        OnPropertyChangedMethod("AbsentBreath")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnAbsentBreathNotesChanged(ByVal e As EventArgs)
        RaiseEvent AbsentBreathNotesChanged(Me, e)
        OnPropertyChangedMethod("AbsentBreathNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnVocalResonanceChanged(ByVal e As EventArgs)
        RaiseEvent VocalResonanceChanged(Me, e)
        OnPropertyChangedMethod("VocalResonance")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnVocalResonanceNotesChanged(ByVal e As EventArgs)
        RaiseEvent VocalResonanceNotesChanged(Me, e)
        OnPropertyChangedMethod("VocalResonanceNotes")
    End Sub

    'the base class form a collection has no way of checking if the object has changed
    'this class raises the proper events via this method to simplify this process
    Protected Sub OnRSNotesChanged(ByVal e As EventArgs)
        RaiseEvent RSNotesChanged(Me, e)
        OnPropertyChangedMethod("RSNotes")
    End Sub

    'the collection needs to clear the dirty flag when updating from the database
    Friend Sub clearDirty()
        ' Clears only the saved-state flag. The edit-dirty flag is untouched, so a pending EndEdit
        ' can still raise "All".
        mvarIsDirty = False
    End Sub

    'the collection needs to clear the new flag when adding to the database
    Friend Sub clearNew()
        ' Besides construction, only RestoreState can make mvarIsNew True again, by restoring a
        ' snapshot taken while the record was new.
        mvarIsNew = False
    End Sub

#Region "Edit Logic"
    ''' <summary>
    ''' True from the first BeginEdit until EndEdit or CancelEdit. While it is set, PropertyChanged
    ''' is held back.
    ''' </summary>
    Dim mIsEditing As Boolean = False
    ''' <summary>
    ''' Set by every setter, whether or not an edit is open. BeginEdit clears it, and EndEdit reads
    ''' it to decide whether to raise "All".
    ''' </summary>
    Dim mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. A cancel before any EndEdit therefore asks for removal
    ''' instead of restoring values.
    ''' </summary>
    Dim mIsEditableNew As Boolean = True

    'save the values that we may want to undo
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Nested BeginEdit calls are ignored, so the undo point is the snapshot taken at the first
        ' call and a later call cannot overwrite it.
        If Not mIsEditing Then
            ' SaveState sets mIsEditing, which is what turns repeated BeginEdit calls into no-ops.
            SaveState()
            'if there were changes made before the editing the value will stay dirty
            mIsEditableDirty = False
        End If
    End Sub

    'restore states, reset dirty to before edit
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' With no open edit this does nothing, so a cancel after EndEdit cannot undo committed
        ' values.
        If mIsEditing Then
            If mIsEditableNew Then
                ' On this path field values are not restored; only the editing flag is cleared.
                ' Listeners to RemoveMe decide what happens to the record.
                OnRemoveMe(New EventArgs)
                'we want to allow multiple entries on a form - so just reset the object
                mIsEditing = False
            Else
                ' RestoreState also clears mIsEditing, which lets the next BeginEdit take a fresh
                ' snapshot.
                RestoreState()
            End If
        End If
    End Sub

    'if dirty, send out changed events, set all editing flags to false
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Editing must be cleared before the event below is raised, because OnPropertyChanged
        ' drops events while mIsEditing is True.
        mIsEditing = False
        ' After the first EndEdit, a later cancel restores the snapshot instead of raising
        ' RemoveMe.
        mIsEditableNew = False
        ' Changes made outside an edit also set mIsEditableDirty. An EndEdit without a matching
        ' BeginEdit still raises "All" for them. "All" names no property, so listeners must treat
        ' it as a change to everything.
        If mIsEditableDirty Then
            'raise an event with all the properties in it
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        'reset the dirty flag
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Undo snapshot, written by SaveState and read by RestoreState. Every stored field needs an
    ''' entry here and a line in both methods, or CancelEdit leaves that field at its edited value.
    ''' The annotation bytes and _tempgender have no entry.
    ''' </summary>
    Dim mID As Integer
    Dim mEncounterID As Integer
    Dim mPatientID As Integer
    Dim mRespiratoryRate As Integer
    Dim mTacchypnoea As YesNo
    Dim mTacchypnoeaNotes As String
    Dim mCyanosisCentral As YesNo
    Dim mCyanosisCentralNotes As String
    Dim mCyanosisPeripheral As YesNo
    Dim mCyanosisPeripheralNotes As String
    Dim mClubbing As YesNo
    Dim mClubbingNotes As String
    Dim mTML As YesNo
    Dim mTMLNotes As String
    Dim mPallor As YesNo
    Dim mPallorNotes As String
    Dim mHyperInflation As YesNo
    Dim mHyperInflationNotes As String
    Dim mRecession As YesNo
    Dim mRecessionNotes As String
    Dim mAuscultation As NormalAbnormal
    Dim mWheezes As YesNo
    Dim mWheezesNotes As String
    Dim mCrackles As YesNo
    Dim mCracklesNotes As String
    Dim mRub As YesNo
    Dim mRubNotes As String
    Dim mAbsentBreath As YesNo
    Dim mAbsentBreathNotes As String
    Dim mVocalResonance As YesNo
    Dim mVocalResonanceNotes As String
    Dim mIsDirty As Boolean
    Dim mIsNew As Boolean
    Dim mRSNotes As String

    'save state incase we cancel
    Private Sub SaveState()
        ' Set here rather than in BeginEdit, so the snapshot and the editing state always start
        ' together.
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mRespiratoryRate = mvarRespiratoryRate
        mTacchypnoea = mvarTacchypnoea
        mTacchypnoeaNotes = mvarTacchypnoeaNotes
        mCyanosisCentral = mvarCyanosisCentral
        mCyanosisCentralNotes = mvarCyanosisCentralNotes
        mCyanosisPeripheral = mvarCyanosisPeripheral
        mCyanosisPeripheralNotes = mvarCyanosisPeripheralNotes
        mClubbing = mvarClubbing
        mClubbingNotes = mvarClubbingNotes
        mTML = mvarTML
        mTMLNotes = mvarTMLNotes
        mPallor = mvarPallor
        mPallorNotes = mvarPallorNotes
        mHyperInflation = mvarHyperInflation
        mHyperInflationNotes = mvarHyperInflationNotes
        mRecession = mvarRecession
        mRecessionNotes = mvarRecessionNotes
        mAuscultation = mvarAuscultation
        mWheezes = mvarWheezes
        mWheezesNotes = mvarWheezesNotes
        mCrackles = mvarCrackles
        mCracklesNotes = mvarCracklesNotes
        mRub = mvarRub
        mRubNotes = mvarRubNotes
        mAbsentBreath = mvarAbsentBreath
        mAbsentBreathNotes = mvarAbsentBreathNotes
        mVocalResonance = mvarVocalResonance
        mVocalResonanceNotes = mvarVocalResonanceNotes
        mRSNotes = mvarRSNotes
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mdbImg = mvardbImg
        mImg = mvarimg
    End Sub

    'restore state
    Private Sub RestoreState()
        ' Fields are written directly, bypassing the setters. No Changed or PropertyChanged event
        ' is raised, so bound controls are not told about the rollback.
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarRespiratoryRate = mRespiratoryRate
        mvarTacchypnoea = mTacchypnoea
        mvarTacchypnoeaNotes = mTacchypnoeaNotes
        mvarCyanosisCentral = mCyanosisCentral
        mvarCyanosisCentralNotes = mCyanosisCentralNotes
        mvarCyanosisPeripheral = mCyanosisPeripheral
        mvarCyanosisPeripheralNotes = mCyanosisPeripheralNotes
        mvarClubbing = mClubbing
        mvarClubbingNotes = mClubbingNotes
        mvarTML = mTML
        mvarTMLNotes = mTMLNotes
        mvarPallor = mPallor
        mvarPallorNotes = mPallorNotes
        mvarHyperInflation = mHyperInflation
        mvarHyperInflationNotes = mHyperInflationNotes
        mvarRecession = mRecession
        mvarRecessionNotes = mRecessionNotes
        mvarAuscultation = mAuscultation
        mvarWheezes = mWheezes
        mvarWheezesNotes = mWheezesNotes
        mvarCrackles = mCrackles
        mvarCracklesNotes = mCracklesNotes
        mvarRub = mRub
        mvarRubNotes = mRubNotes
        mvarAbsentBreath = mAbsentBreath
        mvarAbsentBreathNotes = mAbsentBreathNotes
        mvarVocalResonance = mVocalResonance
        mvarVocalResonanceNotes = mVocalResonanceNotes
        ' The dirty flag returns to its value at BeginEdit, so a record that was clean before the
        ' edit is clean again.
        mvarIsDirty = mIsDirty
        mvarRSNotes = mRSNotes
        mvarIsNew = mIsNew
        mvardbImg = mdbImg
        mvarimg = mImg
        mIsEditing = False
    End Sub

#End Region

#Region "StrGetter"
    Public ReadOnly Property StrID() As String
        Get
            ' -1 becomes Nothing, so an unset number reads as empty in IsEmpty and GetXML.
            If Me.ID = -1 Then Return Nothing
            ' The Integer is converted to String implicitly. For example, an ID of 42 returns
            ' "42".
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
    Public ReadOnly Property StrRespiratoryRate() As String
        Get
            If Me.RespiratoryRate = -1 Then Return Nothing
            Return Me.RespiratoryRate
        End Get
    End Property
    Public ReadOnly Property StrTacchypnoea() As String
        Get
            ' Zero, the unanswered value, becomes Nothing. Enum.GetName also returns Nothing for a
            ' value with no named member, so such a value reads as empty too.
            If Me.Tacchypnoea = CType(0, YesNo) Then Return Nothing
            ' The result is the name of the enum member, not its number.
            Return System.Enum.GetName(GetType(YesNo), Me.Tacchypnoea)
        End Get
    End Property
    Public ReadOnly Property StrCyanosisCentral() As String
        Get
            If Me.CyanosisCentral = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.CyanosisCentral)
        End Get
    End Property
    Public ReadOnly Property StrCyanosisPeripheral() As String
        Get
            If Me.CyanosisPeripheral = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.CyanosisPeripheral)
        End Get
    End Property
    Public ReadOnly Property StrClubbing() As String
        Get
            If Me.Clubbing = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.Clubbing)
        End Get
    End Property
    Public ReadOnly Property StrTML() As String
        Get
            If Me.TML = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.TML)
        End Get
    End Property
    Public ReadOnly Property StrPallor() As String
        Get
            If Me.Pallor = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.Pallor)
        End Get
    End Property
    Public ReadOnly Property StrHyperInflation() As String
        Get
            If Me.HyperInflation = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.HyperInflation)
        End Get
    End Property
    Public ReadOnly Property StrRecession() As String
        Get
            If Me.Recession = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.Recession)
        End Get
    End Property
    Public ReadOnly Property StrAuscultation() As String
        Get
            ' Zero of NormalAbnormal becomes Nothing, as for the YesNo getters.
            If Me.Auscultation = CType(0, NormalAbnormal) Then Return Nothing
            Return System.Enum.GetName(GetType(NormalAbnormal), Me.Auscultation)
        End Get
    End Property
    Public ReadOnly Property StrWheezes() As String
        Get
            If Me.Wheezes = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.Wheezes)
        End Get
    End Property
    Public ReadOnly Property StrCrackles() As String
        Get
            If Me.Crackles = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.Crackles)
        End Get
    End Property
    Public ReadOnly Property StrRub() As String
        Get
            If Me.Rub = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.Rub)
        End Get
    End Property
    Public ReadOnly Property StrAbsentBreath() As String
        Get
            If Me.AbsentBreath = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.AbsentBreath)
        End Get
    End Property
    Public ReadOnly Property StrVocalResonance() As String
        Get
            If Me.VocalResonance = CType(0, YesNo) Then Return Nothing
            Return System.Enum.GetName(GetType(YesNo), Me.VocalResonance)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' True when nothing clinical is recorded. ID, EncounterID and PatientID are not checked, so a
    ''' record that has keys but no findings is empty. Respiratory rate counts only through
    ''' StrRespiratoryRate: -1 is empty, 0 is not.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            'check all fields without defaults - text, numbers and dates
            If Me.Tacchypnoea <> CType(0, YesNo) Then Return False
            ' Trim of Nothing gives an empty string, so missing notes and notes holding only
            ' spaces both count as empty.
            If Not (Trim(Me.TacchypnoeaNotes) = "") Then Return False
            If Me.CyanosisCentral <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.CyanosisCentralNotes) = "") Then Return False
            If Me.CyanosisPeripheral <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.CyanosisPeripheralNotes) = "") Then Return False
            If Me.Clubbing <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.ClubbingNotes) = "") Then Return False
            If Me.TML <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.TMLNotes) = "") Then Return False
            If Me.Pallor <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.PallorNotes) = "") Then Return False
            If Me.HyperInflation <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.HyperInflationNotes) = "") Then Return False
            If Me.Recession <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.RecessionNotes) = "") Then Return False
            If Me.Auscultation <> CType(0, NormalAbnormal) Then Return False
            If Me.Wheezes <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.WheezesNotes) = "") Then Return False
            If Me.Crackles <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.CracklesNotes) = "") Then Return False
            If Me.Rub <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.RubNotes) = "") Then Return False
            If Me.AbsentBreath <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.AbsentBreathNotes) = "") Then Return False
            If Me.VocalResonance <> CType(0, YesNo) Then Return False
            If Not (Trim(Me.VocalResonanceNotes) = "") Then Return False
            'check all string lookups
            If Not (Trim(Me.StrRespiratoryRate) = "") Then Return False
            If Not (Trim(Me.StrTacchypnoea) = "") Then Return False
            If Not (Trim(Me.StrCyanosisCentral) = "") Then Return False
            If Not (Trim(Me.StrCyanosisPeripheral) = "") Then Return False
            If Not (Trim(Me.StrClubbing) = "") Then Return False
            If Not (Trim(Me.StrTML) = "") Then Return False
            If Not (Trim(Me.StrPallor) = "") Then Return False
            If Not (Trim(Me.StrHyperInflation) = "") Then Return False
            If Not (Trim(Me.StrRecession) = "") Then Return False
            If Not (Trim(Me.StrAuscultation) = "") Then Return False
            If Not (Trim(Me.StrWheezes) = "") Then Return False
            If Not (Trim(Me.StrCrackles) = "") Then Return False
            If Not (Trim(Me.StrRub) = "") Then Return False
            If Not (Trim(Me.StrAbsentBreath) = "") Then Return False
            If Not (Trim(Me.StrVocalResonance) = "") Then Return False
            'notes
            If Not (Trim(Me.RSNotes) = "") Then Return False
            ' Annotation bytes of any length above zero make the record non-empty.
            If (Not Annotation Is Nothing) AndAlso Annotation.Length > 0 Then Return False
            ' A background name set by reading GetImg counts as content. After that read IsEmpty
            ' is False and GetXML exports the record even if no finding was entered.
            If (Not DBImg Is Nothing) AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Builds the XML fragment of the findings. ID, EncounterID and PatientID are not exported. An
    ''' empty record returns Nothing, not an empty string.
    ''' </summary>
    Public Function GetXML() As String
        If IsEmpty Then Return Nothing
        ' retstr starts as Nothing, and &= treats that as an empty string.
        Dim retstr As String
        ' Each name is passed to ToXml exactly as written. Most end with a trailing space; "dbimg"
        ' and "annotation" do not.
        retstr &= ToXml("tacchypnoeanotes ", TacchypnoeaNotes)
        retstr &= ToXml("cyanosiscentralnotes ", CyanosisCentralNotes)
        retstr &= ToXml("cyanosisperipheralnotes ", CyanosisPeripheralNotes)
        retstr &= ToXml("clubbingnotes ", ClubbingNotes)
        retstr &= ToXml("tmlnotes ", TMLNotes)
        retstr &= ToXml("pallornotes ", PallorNotes)
        retstr &= ToXml("hyperinflationnotes ", HyperInflationNotes)
        retstr &= ToXml("recessionnotes ", RecessionNotes)
        retstr &= ToXml("wheezesnotes ", WheezesNotes)
        retstr &= ToXml("cracklesnotes ", CracklesNotes)
        retstr &= ToXml("rubnotes ", RubNotes)
        retstr &= ToXml("absentbreathnotes ", AbsentBreathNotes)
        retstr &= ToXml("vocalresonancenotes ", VocalResonanceNotes)
        ' Coded values come from the Str getters, so unset entries (-1 or enum zero) are passed as
        ' Nothing.
        retstr &= ToXml("respiratoryrate ", StrRespiratoryRate)
        retstr &= ToXml("tacchypnoea ", StrTacchypnoea)
        retstr &= ToXml("cyanosiscentral ", StrCyanosisCentral)
        retstr &= ToXml("cyanosisperipheral ", StrCyanosisPeripheral)
        retstr &= ToXml("clubbing ", StrClubbing)
        retstr &= ToXml("tml ", StrTML)
        retstr &= ToXml("pallor ", StrPallor)
        retstr &= ToXml("hyperinflation ", StrHyperInflation)
        retstr &= ToXml("recession ", StrRecession)
        retstr &= ToXml("auscultation ", StrAuscultation)
        retstr &= ToXml("wheezes ", StrWheezes)
        retstr &= ToXml("crackles ", StrCrackles)
        retstr &= ToXml("rub ", StrRub)
        retstr &= ToXml("absentbreath ", StrAbsentBreath)
        retstr &= ToXml("vocalresonance ", StrVocalResonance)
        retstr &= ToXml("rsnotes ", RSNotes)
        ' Only the image name is exported; the folder that GetImg adds is not.
        retstr &= ToXml("dbimg", DBImg)

        ' Skipped when there are no bytes, so no empty wrapper is written.
        If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
            ' With ImgTag unchanged, this writes "{AnnotationRS", then the text StrImg returns for
            ' the bytes, then "}".
            retstr &= ToXml("annotation", ImgTag & StrImg(Annotation) & "}")
        End If
        Return retstr
    End Function

End Class
