' Holds one exam's findings in a single editable record: lymph, bruising, pallor, splenomegaly and
' hepatomegaly values with their notes, plus other notes, a stored image name and an annotation
' image. Each setter writes its mvar field only when the value differs, sets both dirty flags,
' raises its own event and then PropertyChanged with the property name. BeginEdit, CancelEdit and
' EndEdit snapshot the mvar fields into the m-prefixed copies and restore them, and
' PropertyChanged stays silent between BeginEdit and EndEdit. GetImg picks a default image file by
' gender when no image is set. GetXML turns a non-empty record into a string of ToXml elements.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HWSCommon.Strings
Imports HWSCommon.Logs
Imports HWSCommon.MdlCommon
Imports HWSCommon.Enums
Public Class ExamHPS
    Implements IEditableObject

    Dim mvardbImg As String
    ''' <summary>
    ''' -1 marks an ID as unset: StrID returns Nothing for it, and IsEmpty uses that to treat the
    ''' record as having no key. The same applies to EncounterID and PatientID below.
    ''' </summary>
    Dim mvarID As Integer = -1
    Dim mvarEncounterID As Integer = -1
    Dim mvarPatientID As Integer = -1
    Dim mvarLymph As NormalAbnormal
    Dim mvarLymphNotes As String
    Dim mvarBruising As YesNo
    Dim mvarBruisingNotes As String
    Dim mvarPallor As YesNo
    Dim mvarPallorNotes As String
    Dim mvarSplenomegaly As YesNo
    Dim mvarSplenomegalyNotes As String
    Dim mvarHepatomegaly As YesNo
    Dim mvarHepatomegalyNotes As String
    Dim mvarOtherNotes As String
    ''' <summary>
    ''' Stays set across edit sessions until clearDirty is called. mIsEditableDirty, by contrast, is
    ''' reset by BeginEdit and EndEdit.
    ''' </summary>
    Dim mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True and is cleared only by clearNew. CancelEdit's RestoreState can put it back to
    ''' the value captured at BeginEdit.
    ''' </summary>
    Dim mvarIsNew As Boolean = True
    Dim mvarimg() As Byte
    ''' <summary>
    ''' The m-prefixed fields from here down to mIsNew are a snapshot filled by SaveState and read
    ''' only by RestoreState. Any new mvar field must be added to both.
    ''' </summary>
    Dim mdbImg As String
    Dim mImg() As Byte
    Dim mID As Integer
    Dim mEncounterID As Integer
    Dim mPatientID As Integer
    Dim mLymph As NormalAbnormal
    Dim mLymphNotes As String
    Dim mBruising As YesNo
    Dim mBruisingNotes As String
    Dim mPallor As YesNo
    Dim mPallorNotes As String
    Dim mSplenomegaly As YesNo
    Dim mSplenomegalyNotes As String
    Dim mHepatomegaly As YesNo
    Dim mHepatomegalyNotes As String
    Dim mOtherNotes As String
    Dim mIsDirty As Boolean
    Dim mIsNew As Boolean
    ''' <summary>
    ''' Records whether any setter ran since the last BeginEdit or EndEdit. EndEdit uses it to
    ''' decide whether to raise one PropertyChanged for "All".
    ''' </summary>
    Dim mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' The gender for which GetImg last assigned a default image. Once set, a call with a different
    ''' gender leaves DBImg as it is.
    ''' </summary>
    Dim _tempgender As String
    ''' <summary>
    ''' UCase makes "m" and "M" both pick the first constant. Any other value, including an empty
    ''' string, falls through to the second.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            gender = UCase(gender)
            If gender = "M" Then Return HPS_IMG_M1
            Return HPS_IMG_F1
        End Get
    End Property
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
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between the two is
            ' not counted as a change and raises no event.
            If mvardbImg <> Value Then
                mvardbImg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDBImgChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A default property, so it can be read as record(gender). Reading it can change state: when
    ''' no image and no annotation exist, it assigns DBImg through the setter, which marks the
    ''' record dirty and raises DBImgChanged.
    ''' </summary>
    Default Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' Example: the first call with "M" stores "M" and the male file name. A later call
            ' with "F" takes this empty branch and still returns the male image path.
            If _tempgender IsNot Nothing AndAlso _
                _tempgender <> gender Then
                'do nothing
            ElseIf DBImg Is Nothing _
            OrElse DBImg = "" Then
                ' An annotation takes the place of a default image. No file name is assigned, so
                ' the method returns Nothing unless DBImg already held one.
                If Annotation IsNot Nothing _
                AndAlso Annotation.Length > 0 Then
                    DBImg = Nothing
                Else
                    _tempgender = gender
                    DBImg = ImgFile(gender)
                End If
            End If
            ' Only the file name is kept in DBImg. The master images folder is prefixed on every
            ' read, so moving that folder does not require changing stored names.
            If DBImg <> "" Then Return HWSCommon.MdlCommon.GetPath(Paths.PATH_MASTER_IMAGES) & DBImg
            Return Nothing
        End Get
    End Property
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
    Public Property Lymph() As NormalAbnormal
        Get
            Return mvarLymph
        End Get
        Set(ByVal Value As NormalAbnormal)
            If mvarLymph <> Value Then
                mvarLymph = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLymphChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property LymphNotes() As String
        Get
            Return mvarLymphNotes
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case and treats Nothing as "". Changing
            ' "left" to "Left" is therefore ignored and the old text is kept. The other notes
            ' setters behave the same way.
            If StrComp(mvarLymphNotes, Value, CompareMethod.Text) <> 0 Then
                mvarLymphNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLymphNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Bruising() As YesNo
        Get
            Return mvarBruising
        End Get
        Set(ByVal Value As YesNo)
            If mvarBruising <> Value Then
                mvarBruising = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBruisingChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property BruisingNotes() As String
        Get
            Return mvarBruisingNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBruisingNotes, Value, CompareMethod.Text) <> 0 Then
                mvarBruisingNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBruisingNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Pallor() As YesNo
        Get
            Return mvarPallor
        End Get
        Set(ByVal Value As YesNo)
            If mvarPallor <> Value Then
                mvarPallor = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPallorChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PallorNotes() As String
        Get
            Return mvarPallorNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPallorNotes, Value, CompareMethod.Text) <> 0 Then
                mvarPallorNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPallorNotesChanged(System.EventArgs.Empty)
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
                OnSplenomegalyChanged(System.EventArgs.Empty)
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
                OnSplenomegalyNotesChanged(System.EventArgs.Empty)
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
                OnHepatomegalyChanged(System.EventArgs.Empty)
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
                OnHepatomegalyNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property OtherNotes() As String
        Get
            Return mvarOtherNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarOtherNotes, Value, CompareMethod.Text) <> 0 Then
                mvarOtherNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOtherNotesChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cleared only through the Friend clearNew, so it can be reset only from within the same
    ''' assembly.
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

    Public Event ImgChanged As EventHandler
    Public Event DBImgChanged As EventHandler
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event EncounterIDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event LymphChanged As EventHandler
    Public Event LymphNotesChanged As EventHandler
    Public Event BruisingChanged As EventHandler
    Public Event BruisingNotesChanged As EventHandler
    Public Event PallorChanged As EventHandler
    Public Event PallorNotesChanged As EventHandler
    Public Event SplenomegalyChanged As EventHandler
    Public Event SplenomegalyNotesChanged As EventHandler
    Public Event HepatomegalyChanged As EventHandler
    Public Event HepatomegalyNotesChanged As EventHandler
    Public Event OtherNotesChanged As EventHandler

    Protected Sub OnDBImgChanged(ByVal e As EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")
    End Sub
    Protected Sub OnImgChanged(ByVal e As EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub
    ''' <summary>
    ''' While an edit is open, the per-field events still fire but PropertyChanged is held back.
    ''' EndEdit then sends a single "All" notification in its place.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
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
    Protected Sub OnLymphChanged(ByVal e As EventArgs)
        RaiseEvent LymphChanged(Me, e)
        OnPropertyChangedMethod("Lymph")
    End Sub
    Protected Sub OnLymphNotesChanged(ByVal e As EventArgs)
        RaiseEvent LymphNotesChanged(Me, e)
        OnPropertyChangedMethod("LymphNotes")
    End Sub
    Protected Sub OnBruisingChanged(ByVal e As EventArgs)
        RaiseEvent BruisingChanged(Me, e)
        OnPropertyChangedMethod("Bruising")
    End Sub
    Protected Sub OnBruisingNotesChanged(ByVal e As EventArgs)
        RaiseEvent BruisingNotesChanged(Me, e)
        OnPropertyChangedMethod("BruisingNotes")
    End Sub
    Protected Sub OnPallorChanged(ByVal e As EventArgs)
        RaiseEvent PallorChanged(Me, e)
        OnPropertyChangedMethod("Pallor")
    End Sub
    Protected Sub OnPallorNotesChanged(ByVal e As EventArgs)
        RaiseEvent PallorNotesChanged(Me, e)
        OnPropertyChangedMethod("PallorNotes")
    End Sub
    Protected Sub OnSplenomegalyChanged(ByVal e As EventArgs)
        RaiseEvent SplenomegalyChanged(Me, e)
        OnPropertyChangedMethod("Splenomegaly")
    End Sub
    Protected Sub OnSplenomegalyNotesChanged(ByVal e As EventArgs)
        RaiseEvent SplenomegalyNotesChanged(Me, e)
        OnPropertyChangedMethod("SplenomegalyNotes")
    End Sub
    Protected Sub OnHepatomegalyChanged(ByVal e As EventArgs)
        RaiseEvent HepatomegalyChanged(Me, e)
        OnPropertyChangedMethod("Hepatomegaly")
    End Sub
    Protected Sub OnHepatomegalyNotesChanged(ByVal e As EventArgs)
        RaiseEvent HepatomegalyNotesChanged(Me, e)
        OnPropertyChangedMethod("HepatomegalyNotes")
    End Sub
    Protected Sub OnOtherNotesChanged(ByVal e As EventArgs)
        RaiseEvent OtherNotesChanged(Me, e)
        OnPropertyChangedMethod("OtherNotes")
    End Sub
    ''' <summary>
    ''' Resets only mvarIsDirty. The edit-session flag mIsEditableDirty is untouched.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. While it holds, CancelEdit treats the record as never
    ''' committed and asks its owner to remove it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A repeated BeginEdit during an open edit is ignored, so the snapshot from the first call
        ' is kept.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If mIsEditing Then
            ' A record that was never committed is not restored. RemoveMe is raised so the owner
            ' can drop it, and editing is closed by hand because RestoreState does not run.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' RestoreState writes the fields directly, so no change events or PropertyChanged
                ' are raised for the values it puts back.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        ' mIsEditing must be cleared before the "All" notification below, or OnPropertyChanged
        ' would suppress it.
        mIsEditing = False
        ' From now on, CancelEdit restores the snapshot instead of raising RemoveMe.
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Setting the editing flag here, before the copies are taken, is what makes
        ' PropertyChanged go quiet for the rest of the edit.
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mLymph = mvarLymph
        mLymphNotes = mvarLymphNotes
        mBruising = mvarBruising
        mBruisingNotes = mvarBruisingNotes
        mPallor = mvarPallor
        mPallorNotes = mvarPallorNotes
        mSplenomegaly = mvarSplenomegaly
        mSplenomegalyNotes = mvarSplenomegalyNotes
        mHepatomegaly = mvarHepatomegaly
        mHepatomegalyNotes = mvarHepatomegalyNotes
        mOtherNotes = mvarOtherNotes
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mdbImg = mvardbImg
        ' The array reference is stored, not its contents. RestoreState therefore puts back the
        ' array that was assigned when the edit began.
        mImg = mvarimg
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarLymph = mLymph
        mvarLymphNotes = mLymphNotes
        mvarBruising = mBruising
        mvarBruisingNotes = mBruisingNotes
        mvarPallor = mPallor
        mvarPallorNotes = mPallorNotes
        mvarSplenomegaly = mSplenomegaly
        mvarSplenomegalyNotes = mSplenomegalyNotes
        mvarHepatomegaly = mHepatomegaly
        mvarHepatomegalyNotes = mHepatomegalyNotes
        mvarOtherNotes = mOtherNotes
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mvardbImg = mdbImg
        mvarimg = mImg
        mIsEditing = False
    End Sub

    Public ReadOnly Property StrID() As String
        Get
            ' Example: an ID of 42 gives "42", and the unset value -1 gives Nothing.
            If ID = -1 Then
                Return Nothing
            End If
            Return CStr(ID)
        End Get
    End Property
    Public ReadOnly Property StrEncounterID() As String
        Get
            If EncounterID = -1 Then
                Return Nothing
            End If
            Return CStr(EncounterID)
        End Get
    End Property
    Public ReadOnly Property StrPatientID() As String
        Get
            If PatientID = -1 Then
                Return Nothing
            End If
            Return CStr(PatientID)
        End Get
    End Property
    Public ReadOnly Property StrLymph() As String
        Get
            ' Comparing an enum to Nothing tests it against its zero value. A zero value therefore
            ' counts as unset here and yields Nothing instead of a name, and the same holds for
            ' the other Str properties below.
            If Lymph = Nothing Then
                Return Nothing
            End If
            ' Enum.GetName returns Nothing for a value that has no named member.
            Return [Enum].GetName(GetType(NormalAbnormal), Lymph)
        End Get
    End Property
    Public ReadOnly Property StrBruising() As String
        Get
            If Bruising = Nothing Then
                Return Nothing
            End If
            Return [Enum].GetName(GetType(YesNo), Bruising)
        End Get
    End Property
    Public ReadOnly Property StrPallor() As String
        Get
            If Pallor = Nothing Then
                Return Nothing
            End If
            Return [Enum].GetName(GetType(YesNo), Pallor)
        End Get
    End Property
    Public ReadOnly Property StrSplenomegaly() As String
        Get
            If Splenomegaly = Nothing Then
                Return Nothing
            End If
            Return [Enum].GetName(GetType(YesNo), Splenomegaly)
        End Get
    End Property
    Public ReadOnly Property StrHepatomegaly() As String
        Get
            If Hepatomegaly = Nothing Then
                Return Nothing
            End If
            Return [Enum].GetName(GetType(YesNo), Hepatomegaly)
        End Get
    End Property

    ''' <summary>
    ''' Trim of Nothing gives "", so unset notes count as empty. Any ID other than -1, including 0,
    ''' makes the record non-empty, so a saved record with an ID is never empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If Lymph <> Nothing Then Return False
            If Trim(LymphNotes) <> "" Then Return False
            If Bruising <> Nothing Then Return False
            If Trim(BruisingNotes) <> "" Then Return False
            If Pallor <> Nothing Then Return False
            If Trim(PallorNotes) <> "" Then Return False
            If Splenomegaly <> Nothing Then Return False
            If Trim(SplenomegalyNotes) <> "" Then Return False
            If Hepatomegaly <> Nothing Then Return False
            If Trim(HepatomegalyNotes) <> "" Then Return False
            If Trim(OtherNotes) <> "" Then Return False
            If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False
            If Trim(StrLymph) <> "" Then Return False
            If Trim(StrBruising) <> "" Then Return False
            If Trim(StrPallor) <> "" Then Return False
            If Trim(StrSplenomegaly) <> "" Then Return False
            If Trim(StrHepatomegaly) <> "" Then Return False
            If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then Return False
            ' A DBImg assigned by reading GetImg is enough to make the record non-empty.
            If DBImg IsNot Nothing AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property

    Public Const XML_ROOT As String = "examhps"
    Public Function GetXML() As String
        ' An empty record yields Nothing instead of an empty string. This lets callers skip it
        ' entirely.
        If IsEmpty Then Return Nothing
        ' Concatenating with &= onto Nothing works because VB treats a Nothing string as "" in
        ' concatenation.
        Dim XML As String = Nothing
        ' Notes are written first, then the enum fields by name through the Str properties, then
        ' the image name and annotation. Reading code that expects this order must change with it.
        XML &= ToXml("lymphnotes ", LymphNotes)
        XML &= ToXml("bruisingnotes ", BruisingNotes)
        XML &= ToXml("pallornotes ", PallorNotes)
        XML &= ToXml("splenomegalynotes ", SplenomegalyNotes)
        XML &= ToXml("hepatomegalynotes ", HepatomegalyNotes)
        XML &= ToXml("othernotes ", OtherNotes)
        XML &= ToXml("lymph ", StrLymph)
        XML &= ToXml("bruising ", StrBruising)
        XML &= ToXml("pallor ", StrPallor)
        XML &= ToXml("splenomegaly ", StrSplenomegaly)
        XML &= ToXml("hepatomegaly ", StrHepatomegaly)
        XML &= ToXml("dbimg", DBImg)
        If Annotation IsNot Nothing _
        AndAlso Annotation.Length > 0 Then
            ' The annotation bytes go through StrImg and are wrapped between ImgTag and a closing
            ' brace, which marks where the image text begins and ends inside the element.
            XML &= ToXml("annotation", ImgTag & StrImg(Annotation) & "}")
        End If
        Return XML
    End Function

    ''' <summary>
    ''' A Shared field, so its value is common to every instance. Whatever it holds is the opening
    ''' marker that GetXML pairs with "}".
    ''' </summary>
    Public Shared ImgTag As String = "{AnnotationHPS"
End Class
