' Holds one examination record: six graded readings stored as integers, a yes/no reading, four
' normal/abnormal findings with free-text notes, a drawn annotation image and the name of a
' background image file. Every setter stores a value only when it actually changes, marks the
' record dirty, raises its own change event and then PropertyChanged. The IEditableObject members
' copy every field into a parallel set of fields on BeginEdit and copy them back on CancelEdit.
' While an edit is open, PropertyChanged is held back and EndEdit raises a single "All"
' notification instead. The Str* properties turn raw values into display text, and IsEmpty and
' GetXML use that text to decide what to serialise.
Option Strict On
Option Explicit On

Imports HWSCommon.DBFuncs
Imports HWSCommon.MdlCommon
Imports HWSCommon

Public Class ExamGUS
    Implements System.ComponentModel.IEditableObject

#Region " Constants "
    Public Const XML_ROOT As String = "examgus"
    ''' <summary>
    ''' GetXML places this marker before the encoded annotation bytes and adds the closing brace
    ''' itself, so the whole value reads as one braced token.
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationGUS"
#End Region


#Region " Members "

    ''' <summary>
    ''' File name of the background image, relative to the images folder. GetImg fills it with a
    ''' gender-specific default or clears it when an annotation exists.
    ''' </summary>
    Private mvardbImg As String
    ''' <summary>
    ''' -1 means "not set" for every integer field. The Str* properties return Nothing for -1, and
    ''' IsEmpty treats such a field as blank.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarEncounterID As Integer = -1
    Private mvarPatientID As Integer = -1
    ''' <summary>
    ''' The graded readings use -1 for unset, 0 for negative and a positive count for the grade.
    ''' StrBlood and its siblings format these values.
    ''' </summary>
    Private mvarBlood As Integer = -1
    Private mvarProtein As Integer = -1
    Private mvarGlucose As Integer = -1
    Private mvarKetones As Integer = -1
    Private mvarLeucocytes As Integer = -1
    Private mvarBilirubin As Integer = -1
    Private mvarNitrites As Enums.YesNo
    Private mvarKidneyExam As Enums.NormalAbnormal
    Private mvarKidneyExamNotes As String
    Private mvarGenitalExam As Enums.NormalAbnormal
    Private mvarGenitalExamNotes As String
    Private mvarProstateExam As Enums.NormalAbnormal
    Private mvarProstateExamNotes As String
    ''' <summary>
    ''' Every real change made through a setter sets this flag. Apart from clearDirty, only
    ''' RestoreState resets it, and RestoreState puts back the value captured at BeginEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Stays True until clearNew is called; no other code in this class clears it.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' Set by setters whether or not an edit is open. BeginEdit resets it, and EndEdit reads it to
    ''' decide whether to raise the "All" notification.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mvarPelvisExam As Enums.NormalAbnormal
    Private mvarPelvisExamNotes As String
''' <summary>
''' Annotation image bytes. A non-empty array makes GetImg drop the default background image.
''' </summary>
Private mvarimg As Byte()
#End Region

#Region " Private Member Variables For Editable Copy of Data"

    ''' <summary>
    ''' Snapshot fields. SaveState fills them at BeginEdit and RestoreState copies them back on
    ''' CancelEdit; nothing else reads them.
    ''' </summary>
    Private mdbImg As String
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mBlood As Integer
    Private mProtein As Integer
    Private mGlucose As Integer
    Private mKetones As Integer
    Private mLeucocytes As Integer
    Private mBilirubin As Integer
    Private mNitrites As Enums.YesNo
    Private mKidneyExam As Enums.NormalAbnormal
    Private mKidneyExamNotes As String
    Private mGenitalExam As Enums.NormalAbnormal
    Private mGenitalExamNotes As String
    Private mProstateExam As Enums.NormalAbnormal
    Private mProstateExamNotes As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' While True, OnPropertyChanged suppresses PropertyChanged, although the per-property events
    ''' still fire.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. A CancelEdit before that raises RemoveMe instead of restoring
    ''' the snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    Private mPelvisExam As Enums.NormalAbnormal
    Private mPelvisExamNotes As String
    Private mImg As Byte()
#End Region

#Region " Properites "

    ''' <summary>
    ''' UCase lets both "m" and "M" select the male image. Any other value, including an empty
    ''' string, gets the female image.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            gender = UCase(gender)
            If gender = "M" Then
                Return GUS_IMG_M1
            Else
                Return GUS_IMG_F1
            End If
        End Get
    End Property

''' <summary>
''' The setter has no equality check, so assigning even the same array marks the record dirty and
''' raises ImgChanged and PropertyChanged.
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


''' <summary>
''' VB string inequality treats Nothing and "" as equal, so changing between those two values stores
''' nothing and raises no event.
''' </summary>
Public Property DBImg() As String
    Get
        Return mvardbImg
    End Get
    Set(ByVal Value As String)
        If mvardbImg <> Value Then
            mvardbImg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
OnDBImgChanged(EventArgs.Empty)
        End If
    End Set
End Property
''' <summary>
''' Remembers the gender last used to pick a default image, so that a later call with a different
''' gender picks the image again.
''' </summary>
Private _tempgender As String
''' <summary>
''' The getter can change state: it may set DBImg, which marks the record dirty and raises events.
''' If the annotation has bytes, DBImg is cleared and the result is Nothing. Otherwise DBImg is
''' (re)filled when it is empty or the gender has changed. Example: with DBImg empty and gender "F",
''' DBImg becomes the female file and the result is the images path plus that name. A later call
''' with "M" switches the file to the male one. A DBImg loaded from storage survives the first call,
''' because _tempgender starts as Nothing.
''' </summary>
Default Public ReadOnly Property GetImg(ByVal gender As String) As String
    Get
        ' The gender comparison is case-sensitive, so "m" after "M" counts as a change, even
        ' though ImgFile maps both to the same file.
        If (_tempgender IsNot Nothing AndAlso _tempgender <> gender) OrElse DBImg Is Nothing OrElse DBImg = "" Then
            If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
                DBImg = Nothing
            Else
                _tempgender = gender
                DBImg = ImgFile(gender)
            End If
        End If
        ' Nothing <> "" is False in VB, so an empty or cleared DBImg falls through and returns
        ' Nothing.
        If DBImg <> "" Then
            Return GetPath(Paths.Images) & DBImg
        End If
        Return Nothing
    End Get
End Property
''' <summary>
''' All the value setters below follow the same order. They compare, store, set both dirty flags,
''' raise the property's own event and then raise PropertyChanged through OnPropertyChangedMethod.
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

Public Property Blood() As Integer
    Get
    Return mvarBlood
    End Get
    Set(ByVal Value As Integer)
    If mvarBlood <> Value Then
    mvarBlood = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnBloodChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property Protein() As Integer
    Get
    Return mvarProtein
    End Get
    Set(ByVal Value As Integer)
    If mvarProtein <> Value Then
    mvarProtein = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnProteinChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property Glucose() As Integer
    Get
    Return mvarGlucose
    End Get
    Set(ByVal Value As Integer)
    If mvarGlucose <> Value Then
    mvarGlucose = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnGlucoseChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property Ketones() As Integer
    Get
    Return mvarKetones
    End Get
    Set(ByVal Value As Integer)
    If mvarKetones <> Value Then
    mvarKetones = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnKetonesChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property Leucocytes() As Integer
    Get
    Return mvarLeucocytes
    End Get
    Set(ByVal Value As Integer)
    If mvarLeucocytes <> Value Then
    mvarLeucocytes = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnLeucocytesChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property Bilirubin() As Integer
    Get
    Return mvarBilirubin
    End Get
    Set(ByVal Value As Integer)
    If mvarBilirubin <> Value Then
    mvarBilirubin = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnBilirubinChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property Nitrites() As Enums.YesNo
    Get
    Return mvarNitrites
    End Get
    Set(ByVal Value As Enums.YesNo)
    If mvarNitrites <> Value Then
    mvarNitrites = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnNitritesChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property KidneyExam() As Enums.NormalAbnormal
    Get
    Return mvarKidneyExam
    End Get
    Set(ByVal Value As Enums.NormalAbnormal)
    If mvarKidneyExam <> Value Then
    mvarKidneyExam = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnKidneyExamChanged(EventArgs.Empty)
    End If
    End Set
End Property

''' <summary>
''' StrComp with CompareMethod.Text ignores letter case, so an edit that only changes case is
''' neither stored nor reported.
''' </summary>
Public Property KidneyExamNotes() As String
    Get
    Return mvarKidneyExamNotes
    End Get
    Set(ByVal Value As String)
    If StrComp(mvarKidneyExamNotes, Value, CompareMethod.Text) <> 0 Then
    mvarKidneyExamNotes = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnKidneyExamNotesChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property GenitalExam() As Enums.NormalAbnormal
    Get
    Return mvarGenitalExam
    End Get
    Set(ByVal Value As Enums.NormalAbnormal)
    If mvarGenitalExam <> Value Then
    mvarGenitalExam = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnGenitalExamChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property GenitalExamNotes() As String
    Get
    Return mvarGenitalExamNotes
    End Get
    Set(ByVal Value As String)
    If StrComp(mvarGenitalExamNotes, Value, CompareMethod.Text) <> 0 Then
    mvarGenitalExamNotes = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnGenitalExamNotesChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property ProstateExam() As Enums.NormalAbnormal
    Get
    Return mvarProstateExam
    End Get
    Set(ByVal Value As Enums.NormalAbnormal)
    If mvarProstateExam <> Value Then
    mvarProstateExam = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnProstateExamChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property ProstateExamNotes() As String
    Get
    Return mvarProstateExamNotes
    End Get
    Set(ByVal Value As String)
    If StrComp(mvarProstateExamNotes, Value, CompareMethod.Text) <> 0 Then
    mvarProstateExamNotes = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnProstateExamNotesChanged(EventArgs.Empty)
    End If
    End Set
End Property

''' <summary>
''' Reflects mvarIsNew, which only clearNew or a CancelEdit restore can change.
''' </summary>
Public ReadOnly Property IsNew() As Boolean
    Get
    Return mvarIsNew
    End Get
End Property

''' <summary>
''' True after any real change made through a setter, until clearDirty runs or CancelEdit restores
''' the earlier flag.
''' </summary>
Public ReadOnly Property IsDirty() As Boolean
    Get
    Return mvarIsDirty
    End Get
End Property

Public Property PelvisExam() As Enums.NormalAbnormal
    Get
    Return mvarPelvisExam
    End Get
    Set(ByVal Value As Enums.NormalAbnormal)
    If mvarPelvisExam <> Value Then
    mvarPelvisExam = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnPelvisExamChanged(EventArgs.Empty)
    End If
    End Set
End Property

Public Property PelvisExamNotes() As String
    Get
    Return mvarPelvisExamNotes
    End Get
    Set(ByVal Value As String)
    If StrComp(mvarPelvisExamNotes, Value, CompareMethod.Text) <> 0 Then
    mvarPelvisExamNotes = Value
    mvarIsDirty = True
    mIsEditableDirty = True
    OnPelvisExamNotesChanged(EventArgs.Empty)
    End If
    End Set
End Property

#End Region

#Region "Events"
Public Event ImgChanged As EventHandler
Public Event DBImgChanged As EventHandler
Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
''' <summary>
''' Raised only by CancelEdit on a record that has never completed an EndEdit, so that listeners can
''' discard it.
''' </summary>
Public Event RemoveMe As EventHandler

Public Event IDChanged As EventHandler
Public Event EncounterIDChanged As EventHandler
Public Event PatientIDChanged As EventHandler
Public Event BloodChanged As EventHandler
Public Event ProteinChanged As EventHandler
Public Event GlucoseChanged As EventHandler
Public Event KetonesChanged As EventHandler
Public Event LeucocytesChanged As EventHandler
Public Event BilirubinChanged As EventHandler
Public Event NitritesChanged As EventHandler
Public Event KidneyExamChanged As EventHandler
Public Event KidneyExamNotesChanged As EventHandler
Public Event GenitalExamChanged As EventHandler
Public Event GenitalExamNotesChanged As EventHandler
Public Event ProstateExamChanged As EventHandler
Public Event ProstateExamNotesChanged As EventHandler
Public Event PelvisExamChanged As EventHandler
Public Event PelvisExamNotesChanged As EventHandler


Protected Sub OnDBImgChanged(ByVal e As EventArgs)
    RaiseEvent DBImgChanged(Me, e)
    OnPropertyChangedMethod("DBImg")
End Sub
Protected Sub OnImgChanged(ByVal e As EventArgs)
    RaiseEvent ImgChanged(Me, e)
    OnPropertyChangedMethod("Annotation")
End Sub
''' <summary>
''' This is the single point where PropertyChanged is raised. Holding it back while mIsEditing is
''' True keeps listeners from seeing half-finished edits; EndEdit clears the flag before raising
''' "All".
''' </summary>
Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)

    If Not mIsEditing Then
        RaiseEvent PropertyChanged(Me, e)
    End If
End Sub
Protected Sub OnRemoveMe(ByVal e As EventArgs)
    RaiseEvent RemoveMe(Me, e)
End Sub

''' <summary>
''' Wraps a property name into event args so that each On*Changed method can notify with a single
''' call.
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

Protected Sub OnBloodChanged(ByVal e As EventArgs)
    RaiseEvent BloodChanged(Me, e)
    OnPropertyChangedMethod("Blood")
End Sub

Protected Sub OnProteinChanged(ByVal e As EventArgs)
    RaiseEvent ProteinChanged(Me, e)
    OnPropertyChangedMethod("Protein")
End Sub

Protected Sub OnGlucoseChanged(ByVal e As EventArgs)
    RaiseEvent GlucoseChanged(Me, e)
    OnPropertyChangedMethod("Glucose")
End Sub

Protected Sub OnKetonesChanged(ByVal e As EventArgs)
    RaiseEvent KetonesChanged(Me, e)
    OnPropertyChangedMethod("Ketones")
End Sub

Protected Sub OnLeucocytesChanged(ByVal e As EventArgs)
    RaiseEvent LeucocytesChanged(Me, e)
    OnPropertyChangedMethod("Leucocytes")
End Sub

Protected Sub OnBilirubinChanged(ByVal e As EventArgs)
    RaiseEvent BilirubinChanged(Me, e)
    OnPropertyChangedMethod("Bilirubin")
End Sub

Protected Sub OnNitritesChanged(ByVal e As EventArgs)
    RaiseEvent NitritesChanged(Me, e)
    OnPropertyChangedMethod("Nitrites")
End Sub

Protected Sub OnKidneyExamChanged(ByVal e As EventArgs)
    RaiseEvent KidneyExamChanged(Me, e)
    OnPropertyChangedMethod("KidneyExam")
End Sub

Protected Sub OnKidneyExamNotesChanged(ByVal e As EventArgs)
    RaiseEvent KidneyExamNotesChanged(Me, e)
    OnPropertyChangedMethod("KidneyExamNotes")
End Sub

Protected Sub OnGenitalExamChanged(ByVal e As EventArgs)
    RaiseEvent GenitalExamChanged(Me, e)
    OnPropertyChangedMethod("GenitalExam")
End Sub

Protected Sub OnGenitalExamNotesChanged(ByVal e As EventArgs)
    RaiseEvent GenitalExamNotesChanged(Me, e)
    OnPropertyChangedMethod("GenitalExamNotes")
End Sub

Protected Sub OnProstateExamChanged(ByVal e As EventArgs)
    RaiseEvent ProstateExamChanged(Me, e)
    OnPropertyChangedMethod("ProstateExam")
End Sub

Protected Sub OnProstateExamNotesChanged(ByVal e As EventArgs)
    RaiseEvent ProstateExamNotesChanged(Me, e)
    OnPropertyChangedMethod("ProstateExamNotes")
End Sub

Protected Sub OnPelvisExamChanged(ByVal e As EventArgs)
    RaiseEvent PelvisExamChanged(Me, e)
    OnPropertyChangedMethod("PelvisExam")
End Sub

Protected Sub OnPelvisExamNotesChanged(ByVal e As EventArgs)
    RaiseEvent PelvisExamNotesChanged(Me, e)
    OnPropertyChangedMethod("PelvisExamNotes")
End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Only resets the persistent dirty flag. mIsEditableDirty and any open edit are left
    ''' unchanged.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#End Region

#Region " IEditableObject Interface Implementation "

    ''' <summary>
    ''' A BeginEdit while an edit is already open is ignored, so the snapshot always holds the state
    ''' from the first call. SaveState sets mIsEditing, which starts suppressing PropertyChanged.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit


        If Not mIsEditing Then
            SaveState()
            ' Resetting the flag after the snapshot means EndEdit reports "All" only for changes
            ' made inside this edit.
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if no edit is open.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit


        If mIsEditing Then
            ' A record that has never been committed is not rolled back. Listeners get RemoveMe,
            ' and editing ends without restoring fields.
            If mIsEditableNew = True Then
                OnRemoveMe(New EventArgs())
                mIsEditing = False
            Else
                ' RestoreState writes the fields directly, so no change events are raised for the
                ' values it puts back.
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs unconditionally, even without BeginEdit. After the first EndEdit the record counts as
    ''' committed, so later cancels restore the snapshot instead of raising RemoveMe.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit


        ' mIsEditing must be cleared before OnPropertyChanged runs below, or the "All"
        ' notification would be suppressed.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty = True Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub


    ''' <summary>
    ''' mIsEditing is set first, so PropertyChanged stays suppressed for the rest of the edit.
    ''' </summary>
    Private Sub SaveState()

        mIsEditing = True

        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mBlood = mvarBlood
        mProtein = mvarProtein
        mGlucose = mvarGlucose
        mKetones = mvarKetones
        mLeucocytes = mvarLeucocytes
        mBilirubin = mvarBilirubin
        mNitrites = mvarNitrites
        mKidneyExam = mvarKidneyExam
        mKidneyExamNotes = mvarKidneyExamNotes
        mGenitalExam = mvarGenitalExam
        mGenitalExamNotes = mvarGenitalExamNotes
        mProstateExam = mvarProstateExam
        mProstateExamNotes = mvarProstateExamNotes
        mPelvisExam = mvarPelvisExam
        mPelvisExamNotes = mvarPelvisExamNotes
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

        mdbImg = mvardbImg
        ' Only the array reference is copied. A cancel undoes replacing Annotation with a new
        ' array, but not changes made to the bytes of the same array.
        mImg = mvarimg
    End Sub


    ''' <summary>
    ''' Copies every snapshot field back, including the dirty and new flags, so the record looks
    ''' exactly as it did at BeginEdit.
    ''' </summary>
    Private Sub RestoreState()

        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarBlood = mBlood
        mvarProtein = mProtein
        mvarGlucose = mGlucose
        mvarKetones = mKetones
        mvarLeucocytes = mLeucocytes
        mvarBilirubin = mBilirubin
        mvarNitrites = mNitrites
        mvarKidneyExam = mKidneyExam
        mvarKidneyExamNotes = mKidneyExamNotes
        mvarGenitalExam = mGenitalExam
        mvarGenitalExamNotes = mGenitalExamNotes
        mvarProstateExam = mProstateExam
        mvarProstateExamNotes = mProstateExamNotes
        mvarIsDirty = mIsDirty
        mvarPelvisExam = mPelvisExam
        mvarPelvisExamNotes = mPelvisExamNotes
        mvarIsNew = mIsNew

        mvardbImg = mdbImg
        mvarimg = mImg
        ' Clearing this last ends the edit and lets PropertyChanged fire again.
        mIsEditing = False
    End Sub

#End Region

#Region " Added functionality to support retrieving ExamGUS properties as Strings. "

    ''' <summary>
    ''' The three ID properties return Nothing for -1 and the plain number otherwise.
    ''' </summary>
    Public ReadOnly Property StrID() As String
        Get
            If ID = -1 Then
                Return Nothing
            Else
                Return CStr(ID)
            End If
        End Get
    End Property

    Public ReadOnly Property StrEncounterID() As String
        Get
            If EncounterID = -1 Then
                Return Nothing
            Else
                Return CStr(EncounterID)
            End If
        End Get
    End Property

    Public ReadOnly Property StrPatientID() As String
        Get
            If PatientID = -1 Then
                Return Nothing
            Else
                Return CStr(PatientID)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: -1 gives Nothing, 0 gives "Negative" and 2 gives "2+". Any other negative value,
    ''' such as -3, gives "-3+". The five readings below use the same mapping.
    ''' </summary>
    Public ReadOnly Property StrBlood() As String
        Get
            If Blood = -1 Then
                Return Nothing
            ElseIf Blood = 0 Then
                Return "Negative"
            Else
                Return CStr(Blood) & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrProtein() As String
        Get
            If Protein = -1 Then
                Return Nothing
            ElseIf Protein = 0 Then
                Return "Negative"
            Else
                Return CStr(Protein) & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrGlucose() As String
        Get
            If Glucose = -1 Then
                Return Nothing
            ElseIf Glucose = 0 Then
                Return "Negative"
            Else
                Return CStr(Glucose) & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrKetones() As String
        Get
            If Ketones = -1 Then
                Return Nothing
            ElseIf Ketones = 0 Then
                Return "Negative"
            Else
                Return CStr(Ketones) & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrLeucocytes() As String
        Get
            If Leucocytes = -1 Then
                Return Nothing
            ElseIf Leucocytes = 0 Then
                Return "Negative"
            Else
                Return CStr(Leucocytes) & "+"
            End If
        End Get
    End Property

    Public ReadOnly Property StrBilirubin() As String
        Get
            If Bilirubin = -1 Then
                Return Nothing
            ElseIf Bilirubin = 0 Then
                Return "Negative"
            Else
                Return CStr(Bilirubin) & "+"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Yes maps to "Positive" and No to "Negative". Unknown and any undefined value give Nothing.
    ''' </summary>
    Public ReadOnly Property StrNitrites() As String
        Get
            If Nitrites = Enums.YesNo.Unknown Then
                Return Nothing
            ElseIf Nitrites = Enums.YesNo.Yes Then
                Return "Positive"
            ElseIf Nitrites = Enums.YesNo.No Then
                Return "Negative"
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Enum.GetName returns the member's name, or Nothing for a value that is not defined in
    ''' NormalAbnormal. The other three findings below behave the same way.
    ''' </summary>
    Public ReadOnly Property StrKidneyExam() As String
        Get
            If KidneyExam = Enums.NormalAbnormal.Unknown Then
                Return Nothing
            Else
                Return System.Enum.GetName(GetType(Enums.NormalAbnormal), KidneyExam)
            End If
        End Get
    End Property

    Public ReadOnly Property StrGenitalExam() As String
        Get
            If GenitalExam = Enums.NormalAbnormal.Unknown Then
                Return Nothing
            Else
                Return System.Enum.GetName(GetType(Enums.NormalAbnormal), GenitalExam)
            End If
        End Get
    End Property

    Public ReadOnly Property StrProstateExam() As String
        Get
            If ProstateExam = Enums.NormalAbnormal.Unknown Then
                Return Nothing
            Else
                Return System.Enum.GetName(GetType(Enums.NormalAbnormal), ProstateExam)
            End If
        End Get
    End Property

    Public ReadOnly Property StrPelvisExam() As String
        Get
            If PelvisExam = Enums.NormalAbnormal.Unknown Then
                Return Nothing
            Else
                Return System.Enum.GetName(GetType(Enums.NormalAbnormal), PelvisExam)
            End If
        End Get
    End Property


#End Region

#Region " IsEmpty "
    ''' <summary>
    ''' True only when every field is blank: each finding is Unknown, every note trims to empty,
    ''' every Str* value is Nothing or blank, and there is no annotation or image name. Any set ID,
    ''' including one with no clinical data behind it, makes the record non-empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If KidneyExam <> Enums.NormalAbnormal.Unknown Then Return False
            If Trim(KidneyExamNotes) <> "" Then Return False
            If GenitalExam <> Enums.NormalAbnormal.Unknown Then Return False
            If Trim(GenitalExamNotes) <> "" Then Return False
            If ProstateExam <> Enums.NormalAbnormal.Unknown Then Return False
            If Trim(ProstateExamNotes) <> "" Then Return False

                        ' Trim of Nothing compared with "" counts as empty, because VB string
                        ' equality treats Nothing as "".
                        If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False
            If Trim(StrBlood) <> "" Then Return False
            If Trim(StrProtein) <> "" Then Return False
            If Trim(StrGlucose) <> "" Then Return False
            If Trim(StrKetones) <> "" Then Return False
            If Trim(StrLeucocytes) <> "" Then Return False
            If Trim(StrBilirubin) <> "" Then Return False
            If Trim(StrNitrites) <> "" Then Return False
            If Trim(StrKidneyExam) <> "" Then Return False
            If Trim(StrGenitalExam) <> "" Then Return False
            If Trim(StrProstateExam) <> "" Then Return False

            If Trim(StrPelvisExam) <> "" Then Return False
            If Trim(PelvisExamNotes) <> "" Then Return False
            If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then Return False
            ' Because GetImg fills DBImg with a default image, calling GetImg once is enough to
            ' make a record without data count as non-empty.
            If Not DBImg Is Nothing AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property
#End Region

#Region " ToXML "
    ''' <summary>
    ''' Returns Nothing for an empty record. Otherwise it returns a run of element fragments with no
    ''' enclosing root element.
    ''' </summary>
    Public Function GetXML() As String
        If IsEmpty Then Return Nothing

        ' s starts as Nothing, and VB concatenation treats Nothing as "", so the first &= works
        ' without an initial value.
        Dim s As String

        ' Readings are written through their Str* text, so unset values go in as Nothing. The
        ' three ID values count toward IsEmpty but are not written here.
        s &= ToXml("kidneyexamnotes ", KidneyExamNotes)
        s &= ToXml("genitalexamnotes ", GenitalExamNotes)
        s &= ToXml("prostateexamnotes ", ProstateExamNotes)

        s &= ToXml("blood ", StrBlood)
        s &= ToXml("protein ", StrProtein)
        s &= ToXml("glucose ", StrGlucose)
        s &= ToXml("ketones ", StrKetones)
        s &= ToXml("leucocytes ", StrLeucocytes)
        s &= ToXml("bilirubin ", StrBilirubin)
        s &= ToXml("nitrites ", StrNitrites)
        s &= ToXml("kidneyexam ", StrKidneyExam)
        s &= ToXml("genitalexam ", StrGenitalExam)
        s &= ToXml("prostateexam ", StrProstateExam)

        s &= ToXml("pelvisexam ", StrPelvisExam)
        s &= ToXml("pelvisexamnotes ", PelvisExamNotes)
        s &= ToXml("dbimg", DBImg)
        ' Both the image file name and the annotation can appear in the output. The annotation is
        ' written only when it has at least one byte.
        If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
            s &= ToXML("annotation", ImgTag & StrImg(Annotation) & "}")
        End If


        Return s
    End Function

#End Region
End Class
