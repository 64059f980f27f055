' Keeps one skin exam record: its IDs, free notes, a system-notes XML string built from a list of
' legions, a stored image name and an annotation image. Every setter that sees a change sets both
' the persistence dirty flag and the edit-session dirty flag, raises its own event, and raises
' PropertyChanged unless an edit is open. UpdateXML writes the legion list into SystemNotes, and
' populateLegionsFromXML rebuilds the list from it. BeginEdit, CancelEdit and EndEdit snapshot and
' restore the scalar fields. GetXML joins the non-empty parts into one string.
Imports System.ComponentModel
Imports HWSCommon
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO


Public Class ExamDS
#Region " BE "
    Implements IEditableObject

#Region "Img"
    Private mvardbImg As String

    Private mvarID As Integer
    Private mvarEncounterID As Integer
    Private mvarPatientID As Integer
    Private mvarNotes As String
    Private mvarSystemNotes As String
    Private mvarIsDirty As Boolean
    Private mvarIsLegionDirty As Boolean
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' The list's ListChanged is wired to LegionChanged in the constructor, so any change to the
    ''' list marks both dirty flags.
    ''' </summary>
    Private mvarExamDSLegions As New ExamDSLegions
    Public Const XML_ROOT As String = "examds"

    'Annotation image
    Private mvarimg As Byte()

    'for retaining values betwenn editing stages
    Private mdbImg As String
    Private mImg As Byte()
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mNotes As String
    Private mSystemNotes As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    Public Sub New()
        AddHandler mvarExamDSLegions.ListChanged, AddressOf LegionChanged
    End Sub

    Public Event ImgChanged As EventHandler
    Public Event DBImgChanged As EventHandler

    ''' <summary>
    ''' Gender is uppercased first, so "m" and "M" select the male image, and any other value,
    ''' including an empty one, selects the female image.
    ''' </summary>
    Public Shared ReadOnly Property ImgFile(ByVal gender As String) As String
        Get
            gender = UCase(gender)
            Select Case gender
                Case "M"
                    Return SKIN_IMG_M1
                Case Else
                    Return SKIN_IMG_F1
            End Select
        End Get
    End Property

    Public Shared ImgTag As String = "{AnnotationDS"
    ''' <summary>
    ''' Unlike the other setters, this one does not compare values, so assigning the same bytes
    ''' still marks the object dirty and raises ImgChanged.
    ''' </summary>
    Public Property Annotation() As Byte()
        Get
            Return Me.mvarimg
        End Get
        Set(ByVal Value As Byte())
            Me.mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnImgChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property DBImg() As String
        Get
            Return Me.mvardbImg
        End Get
        Set(ByVal Value As String)
            If Me.mvardbImg = Value Then Exit Property
            Me.mvardbImg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnDBImgChanged(EventArgs.Empty)
        End Set
    End Property

    Protected Sub OnImgChanged(ByVal e As EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub
    Protected Sub OnDBImgChanged(ByVal e As EventArgs)
        RaiseEvent DBImgChanged(Me, e)
        OnPropertyChangedMethod("DBImg")
    End Sub

    Dim _tempgender As String
    ''' <summary>
    ''' Reading this property can write DBImg, and that write marks the object dirty and raises
    ''' DBImgChanged. With DBImg empty, no annotation and gender "M", it stores the male image name
    ''' and returns the ExamImage path followed by that name. With an annotation present it clears
    ''' DBImg and returns Nothing.
    ''' </summary>
    Public ReadOnly Property GetImg(ByVal gender As String) As String
        Get
            ' _tempgender is only set when a static image is chosen, so a DBImg loaded from the
            ' database is kept until a static image has been picked and the gender then changes.
            If (_tempgender IsNot Nothing AndAlso _tempgender <> gender) OrElse DBImg Is Nothing OrElse DBImg = "" Then          'gender changed or no db img: use static
                If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then
                    DBImg = Nothing
                Else
                    _tempgender = gender
                    DBImg = ImgFile(gender)
                End If
            End If
            ' Nothing compares equal to "" here, so a cleared DBImg returns Nothing rather than a
            ' bare folder path.
            If DBImg <> "" Then Return GetPath(MdlCommon.Paths.ExamImage) & DBImg Else Return Nothing
        End Get
    End Property
#End Region

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            If Not mvarID = Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Event IDChanged As EventHandler
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Public Property EncounterID() As Integer
        Get
            Return mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If Not mvarEncounterID = Value Then
                mvarEncounterID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEncounterIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Event EncounterIDChanged As EventHandler
    Protected Sub OnEncounterIDChanged(ByVal e As EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub
    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If Not mvarPatientID = Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Event PatientIDChanged As EventHandler
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As String)
            ' The text compare ignores case and treats Nothing as "". Changing only the letter
            ' case, or going between Nothing and "", is not seen as a change.
            If StrComp(mvarNotes, Value, CompareMethod.Text) <> 0 Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Event NotesChanged As EventHandler
    Protected Sub OnNotesChanged(ByVal e As EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub
    Public Property SystemNotes() As String
        Get
            Return mvarSystemNotes
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive compare as Notes, so UpdateXML writing identical XML does not
            ' dirty the object again.
            If StrComp(mvarSystemNotes, Value, CompareMethod.Text) <> 0 Then
                mvarSystemNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSystemNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Event SystemNotesChanged As EventHandler
    Protected Sub OnSystemNotesChanged(ByVal e As EventArgs)
        RaiseEvent SystemNotesChanged(Me, e)
        OnPropertyChangedMethod("SystemNotes")
    End Sub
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
    Public ReadOnly Property ExamDSLegions() As ExamDSLegions
        Get
            Return mvarExamDSLegions
        End Get
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler

    Public Event RemoveMe As EventHandler

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' While an edit is open, all property notifications are dropped rather than queued.
        ' EndEdit then raises a single "All" notification instead.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Resets both persistence flags but not the edit-session flag, so EndEdit still reports
    ''' changes made during the edit.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
        mvarIsLegionDirty = False
    End Sub
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
#End Region

#Region " Custom Code "
    Private Sub LegionChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        mvarIsDirty = True
        mvarIsLegionDirty = True
    End Sub
    ''' <summary>
    ''' Runs only after the legion list has changed. An empty list clears SystemNotes. Otherwise
    ''' each legion becomes a legion element under a legions root.
    ''' </summary>
    Public Sub UpdateXML()
        If mvarIsLegionDirty Then
            If Me.ExamDSLegions.Count = 0 Then
                SystemNotes = Nothing
            Else
                Dim domDoc As New XmlDocument, elementNode As XmlElement
                Dim childNode As XmlElement, legionNode As XmlElement
                elementNode = domDoc.CreateElement("legions")
                domDoc.AppendChild(elementNode)
                ' type is always written. length and width are written only when above zero, and
                ' side, sidevert and site only when not blank. So a legion with type "A", width 3
                ' and nothing else gives <legion><type>A</type><width>3</width></legion>.
                For Each legion As ExamDSLegion In Me.ExamDSLegions
                    legionNode = domDoc.CreateElement("legion")
                    elementNode.AppendChild(legionNode)
                    childNode = domDoc.CreateElement("type")
                    childNode.InnerText = legion.LegionType
                    legionNode.AppendChild(childNode)

                    If legion.Length > 0 Then
                        childNode = domDoc.CreateElement("length")
                        childNode.InnerText = legion.StrLength
                        legionNode.AppendChild(childNode)
                    End If
                    If Not Trim(legion.Side) = "" Then
                        childNode = domDoc.CreateElement("side")
                        childNode.InnerText = legion.Side
                        legionNode.AppendChild(childNode)
                    End If
                    If Not Trim(legion.SideVert) = "" Then
                        childNode = domDoc.CreateElement("sidevert")
                        childNode.InnerText = legion.SideVert
                        legionNode.AppendChild(childNode)
                    End If
                    If legion.Width > 0 Then
                        childNode = domDoc.CreateElement("width")
                        childNode.InnerText = legion.StrWidth
                        legionNode.AppendChild(childNode)
                    End If
                    If Not Trim(legion.Site) = "" Then
                        childNode = domDoc.CreateElement("site")
                        childNode.InnerText = legion.Site
                        legionNode.AppendChild(childNode)
                    End If
                Next
                Dim xmlOutput As System.IO.StringWriter = New StringWriter
                Dim xmlTextWriter As System.Xml.XmlTextWriter = New XmlTextWriter(xmlOutput)
                domDoc.WriteTo(xmlTextWriter)
                xmlTextWriter.Flush()
                ' The document has no declaration node, so the string begins with the legions
                ' element. Setting it through the property raises SystemNotesChanged.
                SystemNotes = xmlOutput.ToString
            End If
        End If
    End Sub

    Public Sub populateLegionsFromXML()
        Try
            ' The list is cleared only after the reader and navigator are built. If SystemNotes
            ' cannot be read, the exception leaves the existing legions in place.
            Dim XR As XmlReader = modDeclare.GetXml(SystemNotes)
            Dim XPathDoc As New XPathDocument(XR)
            Dim XPathNav As XPathNavigator = XPathDoc.CreateNavigator
            Dim tempLegion As ExamDSLegion
            Dim XPathResults As XPathNodeIterator
            Dim LowerXpathResults As System.Xml.XPath.XPathNodeIterator
            Dim candidate As String
            Me.ExamDSLegions.Clear()
            XPathResults = XPathNav.Select("/legions/legion")

            Do While XPathResults.MoveNext
                tempLegion = New ExamDSLegion
                tempLegion.clearDirty()
                LowerXpathResults = XPathResults.Current.SelectChildren(XPathNodeType.Element)
                Do While LowerXpathResults.MoveNext
                    ' Element names are lowercased before matching, so tag case does not matter.
                    ' Unknown children are skipped. Val returns 0 for text with no leading number.
                    candidate = LCase(LowerXpathResults.Current.Name)
                    Select Case candidate
                        Case "type" : tempLegion.LegionType = LowerXpathResults.Current.Value
                        Case "length" : tempLegion.Length = Val(LowerXpathResults.Current.Value)
                        Case "width" : tempLegion.Width = Val(LowerXpathResults.Current.Value)
                        Case "side" : tempLegion.Side = LowerXpathResults.Current.Value
                        Case "sidevert" : tempLegion.SideVert = LowerXpathResults.Current.Value
                        Case "site" : tempLegion.Site = LowerXpathResults.Current.Value
                    End Select
                Loop
                ' The legion's dirty flag was cleared before its children were applied, so only
                ' legions that a recognised child changed get added.
                If tempLegion.IsDirty Then
                    tempLegion.clearNew()
                    tempLegion.clearDirty()
                    ' A loaded lesion counts as edited, so a cancelled edit restores it.
                    tempLegion.EndEdit()
                    Me.ExamDSLegions.Add(tempLegion)
                End If
            Loop
            ' Catch exceptions
        Catch ex As Exception

        End Try
    End Sub

#End Region


#Region " MultiEditable "
    Private mIsEditing As Boolean = False
    Private mIsEditableDirty As Boolean = False
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' A nested BeginEdit is ignored, so the first snapshot is kept. The snapshot covers the scalar
    ''' fields, DBImg and Annotation. The lesion list is not captured, so CancelEdit leaves it as
    ''' edited.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            Call SaveState()
            mIsEditableDirty = False
        End If
    End Sub
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' mIsEditableNew stays true until the first EndEdit, so cancelling the first edit
            ' raises RemoveMe for the owner to drop the item, and does not restore the fields.
            If mIsEditableNew Then
                Call OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else : Call RestoreState()
            End If
        End If
    End Sub
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Editing is turned off before notifying, so the "All" notification is not suppressed by
        ' OnPropertyChanged.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mNotes = mvarNotes
        mSystemNotes = mvarSystemNotes
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
        mdbImg = mvardbImg
        mImg = mvarimg
    End Sub
    ''' <summary>
    ''' Fields are written directly, so no change events fire on cancel. Listeners keep whatever
    ''' they saw during the edit.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarNotes = mNotes
        mvarSystemNotes = mSystemNotes
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mvardbImg = mdbImg
        mvarimg = mImg
        mIsEditing = False
    End Sub

#End Region

#Region " DB Helpers "
    ''' <summary>
    ''' -1 maps to Nothing. Any other value, including the default 0, is returned as its decimal
    ''' text.
    ''' </summary>
    Public ReadOnly Property StrID() As String
        Get
            If Me.ID = -1 Then Return Nothing Else Return Me.ID
        End Get
    End Property

    Public ReadOnly Property StrEncounterID() As String
        Get
            If Me.EncounterID = -1 Then Return Nothing Else Return Me.EncounterID
        End Get
    End Property

    Public ReadOnly Property StrPatientID() As String
        Get
            If Me.PatientID = -1 Then Return Nothing Else Return Me.PatientID
        End Get
    End Property
#End Region

#Region "XML Extensions"

    ''' <summary>
    ''' Trim turns Nothing into "", so whitespace-only notes count as empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If Trim(Notes) <> "" Then Return False
            If Trim(SystemNotes) <> "" Then Return False
            If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then Return False
            If DBImg IsNot Nothing AndAlso DBImg.Length > 0 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' SystemNotes is added raw, then notes and dbimg go through ToXml. The annotation bytes are
    ''' wrapped as ImgTag, then StrImg text, then "}". An empty object returns Nothing.
    ''' </summary>
    Public Function GetXML() As String
        If IsEmpty Then Return Nothing
        Dim ret As String
        If Trim(SystemNotes) <> "" Then ret = SystemNotes
        ret &= ToXml("notes", Notes)
        ret &= ToXml("dbimg", DBImg)
        If Annotation IsNot Nothing AndAlso Annotation.Length > 0 Then
            ret &= ToXml("annotation", ImgTag & StrImg(Annotation) & "}")
        End If
        Return ret
    End Function
#End Region
End Class
