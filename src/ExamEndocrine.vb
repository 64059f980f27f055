' Holds one endocrine exam record (thyroid and left/right breast findings with notes, other notes,
' and an annotation image) and tracks its change state for data binding. Setters store a new
' value, mark the record dirty both for saving and for the current edit, then raise a per-property
' event followed by PropertyChanged, which is held back while an edit is open. BeginEdit snapshots
' every field; CancelEdit either restores that snapshot or, for a record never committed, raises
' RemoveMe; EndEdit commits and reports a single "All" change. GetXML writes non-empty records as
' element text through ToXml.
Imports System.ComponentModel
Imports HWSCommon.Enums

Public Class ExamEndocrine
    Implements IEditableObject
    Public Const XML_ROOT As String = "examendocrine"
    ''' <summary>
    ''' Picks the base body image by gender after upper-casing it, so "m" and "M" both give the male
    ''' constant; any other value, including Nothing, gives the female one.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get

            gender = UCase(gender)
            If gender = "M" Then
                Return END_IMG_M1
            Else
                Return END_IMG_F1
            End If

        End Get
    End Property
    ''' <summary>
    ''' Opening marker for the annotation text; GetXML writes ImgTag, then StrImg of the bytes, then
    ''' a closing brace.
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationEND"

#Region " Instance Variables "

    Private mvarimg() As Byte
    ''' <summary>
    ''' Image file name without a folder; GetImg puts the images path from GetPath in front of it.
    ''' </summary>
    Private mvardbImg As String
    ''' <summary>
    ''' -1 means not yet assigned; StrID, StrEncounterID and StrPatientID turn -1 into Nothing.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarEncounterID As Integer = -1
    Private mvarPatientID As Integer = -1

    Private mvarThyroid As NormalAbnormal
    Private mvarThyroidNotes As String
    Private mvarOtherNotes As String

    ''' <summary>
    ''' Save-level dirty flag, cleared only by clearDirty. It differs from mIsEditableDirty, which
    ''' covers only changes since the last BeginEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean = True

    Private mvarBreastLeft As NormalAbnormal
    Private mvarBreastLeftNotes As String
    Private mvarBreastRight As NormalAbnormal
    Private mvarBreastRightNotes As String

#End Region

#Region " Properties "

#Region " Img "
    Public Property Annotation() As Byte()
        Get
            Return mvarimg
        End Get
        Set(ByVal Value As Byte())
            ' There is no equality check here, so every assignment, even of the same array, marks
            ' both dirty flags and raises ImgChanged and PropertyChanged.
            mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnImgChanged(EventArgs.Empty)
        End Set
    End Property

    Public Event ImgChanged As EventHandler
    Public Property DBImg() As String
        Get
            Return mvardbImg
        End Get
        Set(ByVal Value As String)
            ' VB string <> treats Nothing and "" as equal, so switching between those two values
            ' stores nothing and raises no events.
            If mvardbImg <> Value Then
                mvardbImg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Private _tempgender As String
    ''' <summary>
    ''' Getter with side effects: it may assign DBImg, which marks the record dirty and raises
    ''' events. Example: DBImg empty and no annotation, GetImg("F") stores the female file and
    ''' returns its full path. A later GetImg("M") stores the male file instead. If annotation bytes
    ''' exist at that point, DBImg is cleared and Nothing is returned. _tempgender is only set when
    ''' a base file is chosen, so a DBImg loaded from storage is kept until the first empty case.
    ''' </summary>
    Default Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            If (_tempgender IsNot Nothing AndAlso _tempgender <> gender) OrElse DBImg Is Nothing OrElse DBImg = "" Then
                If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
                    DBImg = Nothing
                Else
                    _tempgender = gender
                    DBImg = ImgFile(gender)
                End If
            End If
            ' An empty or Nothing DBImg gives Nothing rather than a bare folder path.
            Return If(DBImg <> "", HWSCommon.MdlCommon.GetPath(HWSCommon.MdlCommon.Paths.Images) & DBImg, Nothing)

        End Get
    End Property

    Public Event DBImgChanged As EventHandler



#End Region

#Region " ID "
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' The ID, EncounterID, PatientID and finding setters store and notify only when the
            ' value actually differs.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " EncounterID "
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
#End Region

#Region " PatientID "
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
#End Region

#Region " Thyroid "
    Public Property Thyroid() As NormalAbnormal
        Get
            Return mvarThyroid
        End Get
        Set(ByVal Value As NormalAbnormal)
            If mvarThyroid <> Value Then
                mvarThyroid = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnThyroidChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " ThyroidNotes "
    Public Property ThyroidNotes() As String
        Get
            Return mvarThyroidNotes
        End Get
        Set(ByVal Value As String)
            ' The text-mode StrComp ignores case, so an edit that only changes case, e.g. "nodule"
            ' to "Nodule", is not stored and raises nothing. The other notes setters behave the
            ' same way.
            If StrComp(mvarThyroidNotes, Value, CompareMethod.Text) <> 0 Then
                mvarThyroidNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnThyroidNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " OtherNotes "
    Public Property OtherNotes() As String
        Get
            Return mvarOtherNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarOtherNotes, Value, CompareMethod.Text) <> 0 Then
                mvarOtherNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOtherNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " IsNew "
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property
#End Region

#Region " IsDirty "
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
#End Region

#Region " Breast "
    Public Property BreastLeft() As NormalAbnormal
        Get
            Return mvarBreastLeft
        End Get
        Set(ByVal Value As NormalAbnormal)
            If mvarBreastLeft <> Value Then
                mvarBreastLeft = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBreastLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " BreastNotes "
    Public Property BreastLeftNotes() As String
        Get
            Return mvarBreastLeftNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBreastLeftNotes, Value, CompareMethod.Text) <> 0 Then
                mvarBreastLeftNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBreastLeftNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " Breast "
    Public Property BreastRight() As NormalAbnormal
        Get
            Return mvarBreastRight
        End Get
        Set(ByVal Value As NormalAbnormal)
            If mvarBreastRight <> Value Then
                mvarBreastRight = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBreastRightChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region " BreastNotes "
    Public Property BreastRightNotes() As String
        Get
            Return mvarBreastRightNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBreastRightNotes, Value, CompareMethod.Text) <> 0 Then
                mvarBreastRightNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBreastRightNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#End Region

#Region " Events "

    Public Event PropertyChanged As PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event EncounterIDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event ThyroidChanged As EventHandler
    Public Event ThyroidNotesChanged As EventHandler
    Public Event OtherNotesChanged As EventHandler
    Public Event BreastLeftChanged As EventHandler
    Public Event BreastLeftNotesChanged As EventHandler
    Public Event BreastRightChanged As EventHandler
    Public Event BreastRightNotesChanged As EventHandler

#End Region

#Region " Event Delegators "
    Protected Sub OnImgChanged(ByVal e As EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub

    Protected Sub OnDBImgChanged(ByVal e As EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")
    End Sub

    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' PropertyChanged is suppressed while an edit is open, but the per-property events above
        ' it still fire. EndEdit later sends one "All" notification for the whole edit.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Raised by CancelEdit so the owner can discard a record that was added but never committed.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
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

    Protected Sub OnThyroidChanged(ByVal e As EventArgs)
        RaiseEvent ThyroidChanged(Me, e)
        OnPropertyChangedMethod("Thyroid")
    End Sub

    Protected Sub OnThyroidNotesChanged(ByVal e As EventArgs)
        RaiseEvent ThyroidNotesChanged(Me, e)
        OnPropertyChangedMethod("ThyroidNotes")
    End Sub

    Protected Sub OnOtherNotesChanged(ByVal e As EventArgs)
        RaiseEvent OtherNotesChanged(Me, e)
        OnPropertyChangedMethod("OtherNotes")
    End Sub

    Protected Sub OnBreastLeftChanged(ByVal e As EventArgs)
        RaiseEvent BreastLeftChanged(Me, e)
        OnPropertyChangedMethod("BreastLeft")
    End Sub

    Protected Sub OnBreastLeftNotesChanged(ByVal e As EventArgs)
        RaiseEvent BreastLeftNotesChanged(Me, e)
        OnPropertyChangedMethod("BreastLeftNotes")
    End Sub

    Protected Sub OnBreastRightChanged(ByVal e As EventArgs)
        RaiseEvent BreastRightChanged(Me, e)
        OnPropertyChangedMethod("BreastRight")
    End Sub

    Protected Sub OnBreastRightNotesChanged(ByVal e As EventArgs)
        RaiseEvent BreastRightNotesChanged(Me, e)
        OnPropertyChangedMethod("BreastRightNotes")
    End Sub

#End Region

#Region " In Memory "

#Region " Dirty Methods "
    ''' <summary>
    ''' Resets only the save-level flag; an open edit's mIsEditableDirty is left as it is.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
#End Region

#End Region

#Region " Editable "
    ''' <summary>
    ''' mIsEditing is true from SaveState until EndEdit or RestoreState. mIsEditableNew stays true
    ''' until the first EndEdit, and it decides whether a cancel removes the record or reverts it.
    ''' </summary>
    Private mIsEditing As Boolean = False
    Private mIsEditableDirty As Boolean = False
    Private mIsEditableNew As Boolean = True

    Public Sub New()

    End Sub
    ''' <summary>
    ''' A repeated BeginEdit during an open edit does nothing, so the snapshot always reflects the
    ''' state at the first call.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub
    ''' <summary>
    ''' A never-committed record is not restored; it asks to be removed. Otherwise RestoreState
    ''' writes the fields directly, so reverted values raise no change events.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs())
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' mIsEditing must be cleared before the "All" notification, or OnPropertyChanged would swallow
    ''' it. The notification goes out only if a setter ran since BeginEdit. This also runs when no
    ''' edit is open and marks the record as committed.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then OnPropertyChanged(New PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Snapshot copies of the backing fields, filled by SaveState and read back by RestoreState.
    ''' </summary>
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer

    Private mThyroid As NormalAbnormal
    Private mThyroidNotes As String
    Private mOtherNotes As String

    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    Private mBreastLeft As NormalAbnormal
    Private mBreastLeftNotes As String
    Private mBreastRight As NormalAbnormal
    Private mBreastRightNotes As String


    Private mdbImg As String
    ''' <summary>
    ''' Arrays are reference types, so this keeps the same byte array; only replacing Annotation is
    ''' undone by a cancel, not changes made inside the array.
    ''' </summary>
    Private mImg As Byte()
    ''' <summary>
    ''' mIsEditing is set here, so PropertyChanged stays suppressed from the first BeginEdit on.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID

        mThyroid = mvarThyroid
        mThyroidNotes = mvarThyroidNotes
        mOtherNotes = mvarOtherNotes


        mBreastLeft = mvarBreastLeft
        mBreastLeftNotes = mvarBreastLeftNotes
        mBreastRight = mvarBreastRight
        mBreastRightNotes = mvarBreastRightNotes

        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew

        mdbImg = mvardbImg
        mImg = mvarimg
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID

        mvarThyroid = mThyroid
        mvarThyroidNotes = mThyroidNotes
        mvarOtherNotes = mOtherNotes

        ' The save-level dirty and new flags are reverted too, so a cancelled edit does not leave
        ' the record marked for saving.
        mvarIsDirty = mIsDirty

        mvarBreastLeft = mBreastLeft
        mvarBreastLeftNotes = mBreastLeftNotes
        mvarBreastRight = mBreastRight
        mvarBreastRightNotes = mBreastRightNotes

        mvarIsNew = mIsNew

        mvardbImg = mdbImg
        mvarimg = mImg

        mIsEditing = False
    End Sub

    Public ReadOnly Property StrID() As String
        Get
            ' Gives the decimal text of the ID, or Nothing for the -1 default, e.g. 42 gives "42".
            Return If(ID = -1, Nothing, CType(ID, String))
        End Get
    End Property

    Public ReadOnly Property StrEncounterID() As String
        Get
            Return If(EncounterID = -1, Nothing, CType(EncounterID, String))
        End Get
    End Property

    Public ReadOnly Property StrPatientID() As String
        Get
            Return If(PatientID = -1, Nothing, CType(PatientID, String))
        End Get
    End Property

    Public ReadOnly Property StrThyroid() As String
        Get
            ' For an enum, Nothing is its zero value, so a finding whose value is 0 counts as
            ' unset and yields Nothing instead of its member name.
            Return If(Thyroid = Nothing, Nothing, System.Enum.GetName(GetType(NormalAbnormal), CType(Thyroid, NormalAbnormal)))
        End Get
    End Property

    Public ReadOnly Property StrBreastLeft() As String
        Get
            Return If(BreastLeft = Nothing, Nothing, System.Enum.GetName(GetType(NormalAbnormal), CType(BreastLeft, NormalAbnormal)))
        End Get
    End Property
    Public ReadOnly Property StrBreastRight() As String
        Get
            Return If(BreastRight = Nothing, Nothing, System.Enum.GetName(GetType(NormalAbnormal), CType(BreastRight, NormalAbnormal)))
        End Get
    End Property

#End Region
#Region " Empty "

    ''' <summary>
    ''' The record counts as empty only if every finding is 0, every note is blank, the IDs are -1,
    ''' and there is neither annotation data nor an image name. Trim of Nothing gives "", so Nothing
    ''' notes count as blank. A record holding only an assigned ID is therefore not empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If Thyroid <> Nothing Then Return False
            If Trim(ThyroidNotes) <> "" Then Return False
            If Trim(OtherNotes) <> "" Then Return False
            If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False
            If Trim(StrThyroid) <> "" Then Return False
            If Trim(StrBreastLeft) <> "" Then Return False
            If Trim(BreastLeftNotes) <> "" Then Return False
            If Trim(StrBreastRight) <> "" Then Return False
            If Trim(BreastRightNotes) <> "" Then Return False
            If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then Return False
            If Not DBImg Is Nothing AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property
#End Region
#Region " XML "
    Public Function GetXML() As String
        ' Empty records give Nothing rather than an empty string.
        If IsEmpty Then Return Nothing

        ' str starts as Nothing; VB concatenation treats it as "", so the first += starts the
        ' text. The IDs are not written here.
        Dim str As String
        str += ToXml("thyroidnotes ", ThyroidNotes)
        str += ToXml("othernotes ", OtherNotes)
        str += ToXml("thyroid ", StrThyroid)
        str += ToXml("breastleft ", StrBreastLeft)
        str += ToXml("breastleftnotes ", BreastLeftNotes)
        str += ToXml("breastright ", StrBreastRight)
        str += ToXml("breastrightnotes ", BreastRightNotes)
        ' The image name is written whenever IsEmpty is false, including a default file that
        ' GetImg may have chosen.
        str += ToXml("dbimg", DBImg)
        ' The annotation element is added only when bytes exist, so records without a drawing have
        ' no annotation element.
        If Not Annotation Is Nothing AndAlso Annotation.Length > 0 Then
            str += ToXml("annotation", ImgTag & StrImg(Annotation) & "}")
        End If
        Return str
    End Function
#End Region

End Class
