' Stands in for the TXTextControl word-processing control, a third-party component that no package
' registry serves. Only the types and members the library's letter merge calls. It holds a document's
' text and its fields for real (the main text, and the headers and footers of its sections) so that a
' merge computes the merged letter from the template and the data; it does no layout or rendering.
' Documents are loaded from plain-text and RTF string streams: plain text gives text without fields;
' RTF is read for its text (paragraphs, tabs, table cells, escaped and Unicode characters), its fields
' ({\field{\*\fldinst ...}{\fldrslt ...}}: HYPERLINK "target" makes a hypertext link, HYPERLINK \l
' "name" a document link, any other instruction a text field), its headers and footers and its page
' size (\paperw, \paperh). Other formatting is dropped.
Imports System.Text

Namespace TXTextControl

    ''' <summary>
    ''' Formats of a document held in a string. The library stores the names of these values with
    ''' its templates and maps them by number to StreamType.
    ''' </summary>
    Public Enum StringStreamType
        PlainText = 1
        HTMLFormat = 2
        RichTextFormat = 4
        InternalFormat = 8
        InternalUnicodeFormat = 16
        MSWord = 32
        XMLFormat = 64
        CascadingStyleSheet = 128
        AdobePDF = 256
        WordprocessingML = 512
    End Enum

    ''' <summary>
    ''' Formats of a document held in a file; same numbers as StringStreamType.
    ''' </summary>
    Public Enum StreamType
        PlainText = 1
        HTMLFormat = 2
        RichTextFormat = 4
        InternalFormat = 8
        InternalUnicodeFormat = 16
        MSWord = 32
        XMLFormat = 64
        CascadingStyleSheet = 128
        AdobePDF = 256
        WordprocessingML = 512
    End Enum

    Public Enum InsertionMode
        Insert = 0
        Overwrite = 1
    End Enum

    Public Enum MeasuringUnit
        Twips = 0
        Inch = 1
    End Enum

    Public Class LoadSettings
        Public Property LoadImages As Boolean
    End Class

    Public Class PageSize
        Private mWidth, mHeight As Single

        Public Sub New(ByVal width As Single, ByVal height As Single)
            mWidth = width
            mHeight = height
        End Sub

        Public ReadOnly Property Width() As Single
            Get
                Return mWidth
            End Get
        End Property

        Public ReadOnly Property Height() As Single
            Get
                Return mHeight
            End Get
        End Property
    End Class

    Public Class PageMargins
        Public Property Left As Double
        Public Property Top As Double
        Public Property Right As Double
        Public Property Bottom As Double
    End Class

    ''' <summary>
    ''' A table of the document. The stand-in keeps table contents as text, so it holds no tables.
    ''' </summary>
    Public Class Table
    End Class

    Public Class TableCollection
        ''' <summary>
        ''' The table at the current input position: none, as tables are kept as text.
        ''' </summary>
        Public Function GetItem() As Table
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' A field of the document: a piece of its text that can be found, changed and removed as one.
    ''' </summary>
    Public Class TextField
        Private mText As String = ""
        Friend Owner As DocumentPart

        Public Sub New()
        End Sub

        Public Property Name As String = ""
        Public Property Editable As Boolean = True
        Public Property Deleteable As Boolean = True
        Public Property DoubleClickEvent As Boolean
        Public Property DoubledInputPosition As Boolean
        Public Property ShowActivated As Boolean

        ''' <summary>
        ''' The field's text, which is part of the document's text.
        ''' </summary>
        Public Property Text() As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mText = value
            End Set
        End Property

        ''' <summary>
        ''' The one-based position of the field's first character in its text part; 0 when the field
        ''' is in no document.
        ''' </summary>
        Public ReadOnly Property Start() As Integer
            Get
                If Owner Is Nothing Then Return 0
                Return Owner.OffsetOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property Length() As Integer
            Get
                Return mText.Length
            End Get
        End Property
    End Class

    Public Class HypertextLink
        Inherits TextField

        Private mTarget As String

        Public Sub New(ByVal text As String, ByVal target As String)
            Me.Text = text
            mTarget = target
        End Sub

        Public ReadOnly Property Target() As String
            Get
                Return mTarget
            End Get
        End Property
    End Class

    Public Class DocumentTarget
        Private mTargetName As String

        Public Sub New(ByVal targetName As String)
            mTargetName = targetName
        End Sub

        Public ReadOnly Property TargetName() As String
            Get
                Return mTargetName
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A link to a target (bookmark) in the document.
    ''' </summary>
    Public Class DocumentLink
        Inherits TextField

        Private mDocumentTarget As DocumentTarget

        Public Sub New(ByVal text As String, ByVal target As DocumentTarget)
            Me.Text = text
            mDocumentTarget = target
        End Sub

        Public ReadOnly Property DocumentTarget() As DocumentTarget
            Get
                Return mDocumentTarget
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The text of one part of a document (the main text, a header or a footer) as a run of plain
    ''' strings and fields, with its input position.
    ''' </summary>
    Friend Class DocumentPart
        Friend ReadOnly Items As New List(Of Object)
        Friend SelStart As Integer
        Friend SelLength As Integer

        Friend Function GetText() As String
            Dim sb As New StringBuilder
            For Each o As Object In Items
                sb.Append(ItemText(o))
            Next
            Return sb.ToString()
        End Function

        Private Shared Function ItemText(ByVal o As Object) As String
            If TypeOf o Is TextField Then Return DirectCast(o, TextField).Text
            Return CStr(o)
        End Function

        ''' <summary>
        ''' Zero-based offset of a field in this part's text.
        ''' </summary>
        Friend Function OffsetOf(ByVal f As TextField) As Integer
            Dim pos As Integer = 0
            For Each o As Object In Items
                If o Is f Then Return pos
                pos += ItemText(o).Length
            Next
            Return -1
        End Function

        Friend Function Fields() As List(Of TextField)
            Dim list As New List(Of TextField)
            For Each o As Object In Items
                If TypeOf o Is TextField Then list.Add(DirectCast(o, TextField))
            Next
            Return list
        End Function

        Friend Sub Clear()
            For Each f As TextField In Fields()
                f.Owner = Nothing
            Next
            Items.Clear()
            SelStart = 0
            SelLength = 0
        End Sub

        ''' <summary>
        ''' Splits the run so that a new item can go at the zero-based offset; returns the index to
        ''' insert at. An offset inside a field puts the insertion after the field.
        ''' </summary>
        Private Function SplitAt(ByVal offset As Integer) As Integer
            Dim pos As Integer = 0
            For idx As Integer = 0 To Items.Count - 1
                Dim t As String = ItemText(Items(idx))
                If offset <= pos Then Return idx
                If offset < pos + t.Length Then
                    If TypeOf Items(idx) Is TextField Then Return idx + 1
                    Items(idx) = t.Substring(0, offset - pos)
                    Items.Insert(idx + 1, t.Substring(offset - pos))
                    Return idx + 1
                End If
                pos += t.Length
            Next
            Return Items.Count
        End Function

        ''' <summary>
        ''' Inserts text and fields at a zero-based offset; returns the number of characters inserted.
        ''' </summary>
        Friend Function InsertAt(ByVal offset As Integer, ByVal content As List(Of Object)) As Integer
            Dim idx As Integer = SplitAt(Math.Max(0, offset))
            Dim n As Integer = 0
            For Each o As Object In content
                If TypeOf o Is TextField Then
                    Dim f As TextField = DirectCast(o, TextField)
                    If f.Owner IsNot Nothing Then f.Owner.RemoveField(f)
                    f.Owner = Me
                End If
                Items.Insert(idx, o)
                idx += 1
                n += ItemText(o).Length
            Next
            Return n
        End Function

        ''' <summary>
        ''' Deletes length characters from a zero-based offset; fields that overlap the range go.
        ''' </summary>
        Friend Sub DeleteRange(ByVal offset As Integer, ByVal length As Integer)
            If length <= 0 Then Return
            Dim pos As Integer = 0
            Dim idx As Integer = 0
            While idx < Items.Count
                Dim t As String = ItemText(Items(idx))
                Dim s As Integer = Math.Max(offset, pos)
                Dim e As Integer = Math.Min(offset + length, pos + t.Length)
                pos += t.Length
                If e > s Then
                    If TypeOf Items(idx) Is TextField Then
                        DirectCast(Items(idx), TextField).Owner = Nothing
                        Items.RemoveAt(idx)
                        Continue While
                    End If
                    Dim start As Integer = s - (pos - t.Length)
                    Items(idx) = t.Remove(start, e - s)
                End If
                idx += 1
            End While
        End Sub

        ''' <summary>
        ''' Removes a field and its text.
        ''' </summary>
        Friend Function RemoveField(ByVal f As TextField) As Boolean
            Dim idx As Integer = Items.IndexOf(f)
            If idx < 0 Then Return False
            Items.RemoveAt(idx)
            f.Owner = Nothing
            Return True
        End Function

        ''' <summary>
        ''' Replaces the selection with the loaded content and puts the input position after it.
        ''' </summary>
        Friend Sub LoadAtSelection(ByVal content As List(Of Object))
            Dim start As Integer = Math.Min(Math.Max(0, SelStart), GetText().Length)
            DeleteRange(start, SelLength)
            SelStart = start + InsertAt(start, content)
            SelLength = 0
        End Sub
    End Class

    ''' <summary>
    ''' The fields of one kind in one text part.
    ''' </summary>
    Public MustInherit Class TextFieldCollectionBase
        Implements IEnumerable

        Friend ReadOnly Part As DocumentPart

        Friend Sub New(ByVal part As DocumentPart)
            Me.Part = part
        End Sub

        Friend MustOverride Function IsOfKind(ByVal f As TextField) As Boolean

        Friend Function Items() As List(Of TextField)
            Return Part.Fields().FindAll(AddressOf IsOfKind)
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return Items().Count
            End Get
        End Property

        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            DirectCast(Items(), ICollection).CopyTo(array, index)
        End Sub

        ''' <summary>
        ''' Enumerates a copy, so fields can be removed while the loop runs.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items().GetEnumerator()
        End Function

        ''' <summary>
        ''' Puts a field at the input position of the text part.
        ''' </summary>
        Protected Function AddField(ByVal f As TextField) As Boolean
            If f Is Nothing Then Return False
            Dim content As New List(Of Object)
            content.Add(f)
            Part.SelStart += Part.InsertAt(Part.SelStart, content)
            Return True
        End Function

        ''' <summary>
        ''' Removes a field of this collection together with its text.
        ''' </summary>
        Protected Function RemoveField(ByVal f As TextField) As Boolean
            If f Is Nothing OrElse Not IsOfKind(f) Then Return False
            Return Part.RemoveField(f)
        End Function
    End Class

    Public Class TextFieldCollection
        Inherits TextFieldCollectionBase

        Friend Sub New(ByVal part As DocumentPart)
            MyBase.New(part)
        End Sub

        Friend Overrides Function IsOfKind(ByVal f As TextField) As Boolean
            Return Not TypeOf f Is HypertextLink AndAlso Not TypeOf f Is DocumentLink
        End Function

        Public Function Add(ByVal textField As TextField) As Boolean
            Return AddField(textField)
        End Function

        Public Function Remove(ByVal textField As TextField) As Boolean
            Return RemoveField(textField)
        End Function
    End Class

    Public Class HypertextLinkCollection
        Inherits TextFieldCollectionBase

        Friend Sub New(ByVal part As DocumentPart)
            MyBase.New(part)
        End Sub

        Friend Overrides Function IsOfKind(ByVal f As TextField) As Boolean
            Return TypeOf f Is HypertextLink
        End Function

        Public Function Add(ByVal link As HypertextLink) As Boolean
            Return AddField(link)
        End Function

        Public Function Remove(ByVal link As HypertextLink) As Boolean
            Return RemoveField(link)
        End Function
    End Class

    Public Class DocumentLinkCollection
        Inherits TextFieldCollectionBase

        Friend Sub New(ByVal part As DocumentPart)
            MyBase.New(part)
        End Sub

        Friend Overrides Function IsOfKind(ByVal f As TextField) As Boolean
            Return TypeOf f Is DocumentLink
        End Function

        Public Function Remove(ByVal link As DocumentLink) As Boolean
            Return RemoveField(link)
        End Function
    End Class

    ''' <summary>
    ''' The selection (input position) of a text part: zero-based Start and Length.
    ''' </summary>
    Public Class Selection
        Private ReadOnly mPart As DocumentPart

        Friend Sub New(ByVal part As DocumentPart)
            mPart = part
        End Sub

        Public Property Start() As Integer
            Get
                Return mPart.SelStart
            End Get
            Set(ByVal value As Integer)
                mPart.SelStart = Math.Max(0, value)
            End Set
        End Property

        Public Property Length() As Integer
            Get
                Return mPart.SelLength
            End Get
            Set(ByVal value As Integer)
                mPart.SelLength = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>
        ''' Replaces the selected text with the text (and fields) read from the string.
        ''' </summary>
        Public Sub Load(ByVal text As String, ByVal type As StringStreamType)
            mPart.LoadAtSelection(DocumentReader.ReadContent(text, type))
        End Sub
    End Class

    Public Class TextCharCollection
        Private ReadOnly mPart As DocumentPart

        Friend Sub New(ByVal part As DocumentPart)
            mPart = part
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mPart.GetText().Length
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A header or footer of a section. Activated, it is the part the control's fields and
    ''' selection refer to, until it is deactivated.
    ''' </summary>
    Public Class HeaderFooter
        Friend ReadOnly Part As New DocumentPart
        Private ReadOnly mControl As TextControl

        Friend Sub New(ByVal control As TextControl)
            mControl = control
        End Sub

        Public Sub Activate()
            mControl.ActivePart = Part
        End Sub

        Public Sub Deactivate()
            If mControl.ActivePart Is Part Then mControl.ActivePart = mControl.Body
        End Sub

        Public ReadOnly Property Selection() As Selection
            Get
                Return New Selection(Part)
            End Get
        End Property

        Public ReadOnly Property TextChars() As TextCharCollection
            Get
                Return New TextCharCollection(Part)
            End Get
        End Property

        Public ReadOnly Property TextFields() As TextFieldCollection
            Get
                Return New TextFieldCollection(Part)
            End Get
        End Property

        ''' <summary>
        ''' The header's or footer's text.
        ''' </summary>
        Public ReadOnly Property Text() As String
            Get
                Return Part.GetText()
            End Get
        End Property
    End Class

    Public Class Section
        Private ReadOnly mHeadersAndFooters As New List(Of HeaderFooter)

        Public ReadOnly Property HeadersAndFooters() As IEnumerable
            Get
                Return mHeadersAndFooters.ToArray()
            End Get
        End Property

        Friend Sub Add(ByVal hf As HeaderFooter)
            mHeadersAndFooters.Add(hf)
        End Sub
    End Class

    ''' <summary>
    ''' The word-processing control: a document of main text and sections with headers and footers.
    ''' </summary>
    Public Class TextControl
        Private Const TWIPS_PER_INCH As Single = 1440
        Friend ReadOnly Body As New DocumentPart
        Friend ActivePart As DocumentPart
        Friend ReadOnly SectionList As New List(Of Section)
        ' Page size in twips: A4 until a document sets its own.
        Private mPageWidth As Single = 11906
        Private mPageHeight As Single = 16838

        Public Sub New()
            ActivePart = Body
            SectionList.Add(New Section)
        End Sub

        Public Property Landscape As Boolean
        Public Property PageUnit As MeasuringUnit = MeasuringUnit.Twips
        Public Property InsertionMode As InsertionMode = InsertionMode.Insert

        ''' <summary>
        ''' The main text. Setting it replaces the main text, with no fields.
        ''' </summary>
        Public Property Text() As String
            Get
                Return Body.GetText()
            End Get
            Set(ByVal value As String)
                ActivePart = Body
                Body.Clear()
                If Not String.IsNullOrEmpty(value) Then Body.Items.Add(value)
            End Set
        End Property

        Public Property PageSize() As PageSize
            Get
                Dim f As Single = UnitFactor()
                Return New PageSize(mPageWidth / f, mPageHeight / f)
            End Get
            Set(ByVal value As PageSize)
                Dim f As Single = UnitFactor()
                mPageWidth = value.Width * f
                mPageHeight = value.Height * f
            End Set
        End Property

        Private Function UnitFactor() As Single
            If PageUnit = MeasuringUnit.Inch Then Return TWIPS_PER_INCH
            Return 1
        End Function

        Friend ReadOnly Property PageSizeTwipsWidth() As Single
            Get
                Return mPageWidth
            End Get
        End Property

        Friend ReadOnly Property PageSizeTwipsHeight() As Single
            Get
                Return mPageHeight
            End Get
        End Property

        Friend Sub SetPageTwips(ByVal width As Single, ByVal height As Single)
            mPageWidth = width
            mPageHeight = height
        End Sub

        Public ReadOnly Property Sections() As IEnumerable
            Get
                Return SectionList.ToArray()
            End Get
        End Property

        Public ReadOnly Property Selection() As Selection
            Get
                Return New Selection(ActivePart)
            End Get
        End Property

        Public ReadOnly Property Tables() As TableCollection
            Get
                Return New TableCollection
            End Get
        End Property

        ''' <summary>
        ''' The text fields of the active part (the main text, or the activated header or footer).
        ''' </summary>
        Public ReadOnly Property TextFields() As TextFieldCollection
            Get
                Return New TextFieldCollection(ActivePart)
            End Get
        End Property

        Public ReadOnly Property HypertextLinks() As HypertextLinkCollection
            Get
                Return New HypertextLinkCollection(ActivePart)
            End Get
        End Property

        Public ReadOnly Property DocumentLinks() As DocumentLinkCollection
            Get
                Return New DocumentLinkCollection(ActivePart)
            End Get
        End Property

        ''' <summary>
        ''' Replaces the document with the one held in the string.
        ''' </summary>
        Public Sub Load(ByVal text As String, ByVal type As StringStreamType, ByVal settings As LoadSettings)
            ActivePart = Body
            Body.Clear()
            SectionList.Clear()
            SectionList.Add(New Section)
            SetPageTwips(11906, 16838)
            Dim reader As New DocumentReader(Me)
            Body.InsertAt(0, reader.Read(text, type))
        End Sub

        ''' <summary>
        ''' Replaces the document with the one held in the file.
        ''' </summary>
        Public Sub Load(ByVal path As String, ByVal type As StreamType, ByVal settings As LoadSettings)
            Load(System.IO.File.ReadAllText(path, Encoding.Default), CType(CInt(type), StringStreamType), settings)
        End Sub
    End Class

    ''' <summary>
    ''' Reads plain text and RTF into text runs and fields.
    ''' </summary>
    Friend Class DocumentReader
        Private ReadOnly mControl As TextControl
        Private s As String
        Private i As Integer
        Private ucSkip As Integer = 1

        Private Shared ReadOnly SkippedDestinations As String() = {"fonttbl", "colortbl", "stylesheet", "info", "pict", "object", _
            "listtable", "listoverridetable", "generator", "themedata", "colorschememapping", "latentstyles", "datastore", _
            "filetbl", "revtbl", "rsidtbl", "xmlnstbl", "pgdsctbl", "bkmkstart", "bkmkend"}
        Private Shared ReadOnly HeaderDestinations As String() = {"header", "headerl", "headerr", "headerf", _
            "footer", "footerl", "footerr", "footerf"}

        ''' <summary>
        ''' control is Nothing when reading a fragment: headers, footers and page size are then ignored.
        ''' </summary>
        Friend Sub New(ByVal control As TextControl)
            mControl = control
        End Sub

        Friend Shared Function ReadContent(ByVal text As String, ByVal type As StringStreamType) As List(Of Object)
            Return New DocumentReader(Nothing).Read(text, type)
        End Function

        Friend Function Read(ByVal text As String, ByVal type As StringStreamType) As List(Of Object)
            Dim content As New List(Of Object)
            If text Is Nothing Then text = ""
            Select Case type
                Case StringStreamType.PlainText
                    If text <> "" Then content.Add(text)
                Case StringStreamType.RichTextFormat
                    s = text
                    i = 0
                    While i < s.Length
                        ParseItem(content)
                    End While
                Case Else
                    Throw New NotSupportedException("Stream type " & type.ToString() & " is not read.")
            End Select
            Return content
        End Function

        Private Shared Sub AppendText(ByVal content As List(Of Object), ByVal text As String)
            If text = "" Then Return
            If content.Count > 0 AndAlso TypeOf content(content.Count - 1) Is String Then
                content(content.Count - 1) = CStr(content(content.Count - 1)) & text
            Else
                content.Add(text)
            End If
        End Sub

        Private Shared Function TextOf(ByVal content As List(Of Object)) As String
            Dim sb As New StringBuilder
            For Each o As Object In content
                If TypeOf o Is TextField Then sb.Append(DirectCast(o, TextField).Text) Else sb.Append(CStr(o))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Reads one item at i: a group, a control word or symbol, or a character.
        ''' </summary>
        Private Sub ParseItem(ByVal content As List(Of Object))
            Dim c As Char = s(i)
            Select Case c
                Case "{"c
                    Dim dest As String = PeekDestination()
                    If dest = "field" Then
                        i += 1
                        ParseField(content)
                    ElseIf Array.IndexOf(HeaderDestinations, dest) >= 0 Then
                        i += 1
                        Dim target As New List(Of Object)
                        ParseGroup(target)
                        If mControl IsNot Nothing Then
                            Dim hf As New HeaderFooter(mControl)
                            hf.Part.InsertAt(0, target)
                            mControl.SectionList(mControl.SectionList.Count - 1).Add(hf)
                        End If
                    ElseIf dest.StartsWith("*") OrElse Array.IndexOf(SkippedDestinations, dest) >= 0 Then
                        SkipGroup()
                    Else
                        i += 1
                        ParseGroup(content)
                    End If
                Case "}"c
                    i += 1
                Case "\"c
                    ParseControl(content)
                Case ControlChars.Cr, ControlChars.Lf
                    i += 1
                Case Else
                    AppendText(content, c)
                    i += 1
            End Select
        End Sub

        ''' <summary>
        ''' Reads a group's contents after its opening brace, up to and including its closing brace.
        ''' </summary>
        Private Sub ParseGroup(ByVal content As List(Of Object))
            Dim savedSkip As Integer = ucSkip
            While i < s.Length
                If s(i) = "}"c Then
                    i += 1
                    Exit While
                End If
                ParseItem(content)
            End While
            ucSkip = savedSkip
        End Sub

        ''' <summary>
        ''' The destination word of the group that opens at i ("*word" for an ignorable one).
        ''' </summary>
        Private Function PeekDestination() As String
            Dim j As Integer = i + 1
            Dim prefix As String = ""
            While j < s.Length AndAlso (s(j) = " "c OrElse s(j) = ControlChars.Cr OrElse s(j) = ControlChars.Lf)
                j += 1
            End While
            If j + 1 < s.Length AndAlso s(j) = "\"c AndAlso s(j + 1) = "*"c Then
                prefix = "*"
                j += 2
                While j < s.Length AndAlso (s(j) = " "c OrElse s(j) = ControlChars.Cr OrElse s(j) = ControlChars.Lf)
                    j += 1
                End While
            End If
            If j + 1 < s.Length AndAlso s(j) = "\"c AndAlso Char.IsLetter(s(j + 1)) Then
                Dim k As Integer = j + 1
                While k < s.Length AndAlso Char.IsLetter(s(k))
                    k += 1
                End While
                Return prefix & s.Substring(j + 1, k - j - 1)
            End If
            Return prefix
        End Function

        Private Sub SkipGroup()
            Dim depth As Integer = 0
            While i < s.Length
                Dim c As Char = s(i)
                If c = "\"c Then
                    i += 2
                    Continue While
                End If
                i += 1
                If c = "{"c Then
                    depth += 1
                ElseIf c = "}"c Then
                    depth -= 1
                    If depth = 0 Then Exit While
                End If
            End While
        End Sub

        Private Sub ParseControl(ByVal content As List(Of Object))
            i += 1
            If i >= s.Length Then Return
            Dim c As Char = s(i)
            If Char.IsLetter(c) Then
                Dim start As Integer = i
                While i < s.Length AndAlso Char.IsLetter(s(i))
                    i += 1
                End While
                Dim word As String = s.Substring(start, i - start)
                Dim hasParam As Boolean = False
                Dim param As Integer = 0
                Dim pstart As Integer = i
                If i < s.Length AndAlso (s(i) = "-"c OrElse Char.IsDigit(s(i))) Then
                    i += 1
                    While i < s.Length AndAlso Char.IsDigit(s(i))
                        i += 1
                    End While
                    hasParam = Integer.TryParse(s.Substring(pstart, i - pstart), param)
                End If
                If i < s.Length AndAlso s(i) = " "c Then i += 1
                HandleWord(content, word, hasParam, param)
            Else
                i += 1
                Select Case c
                    Case "\"c, "{"c, "}"c
                        AppendText(content, c)
                    Case "~"c
                        AppendText(content, ChrW(160))
                    Case "_"c
                        AppendText(content, "-")
                    Case "'"c
                        AppendText(content, ReadHexChar())
                    Case ControlChars.Cr, ControlChars.Lf
                        AppendText(content, vbCrLf)
                End Select
            End If
        End Sub

        Private Function ReadHexChar() As String
            If i + 2 > s.Length Then
                i = s.Length
                Return ""
            End If
            Dim code As Integer
            If Not Integer.TryParse(s.Substring(i, 2), Globalization.NumberStyles.HexNumber, Nothing, code) Then Return ""
            i += 2
            Try
                Return Encoding.GetEncoding(1252).GetString(New Byte() {CByte(code)})
            Catch ex As Exception
                Return ChrW(code).ToString()
            End Try
        End Function

        Private Sub HandleWord(ByVal content As List(Of Object), ByVal word As String, ByVal hasParam As Boolean, ByVal param As Integer)
            Select Case word
                Case "par", "line", "row"
                    AppendText(content, vbCrLf)
                Case "tab", "cell"
                    AppendText(content, vbTab)
                Case "uc"
                    If hasParam Then ucSkip = param
                Case "u"
                    If hasParam Then
                        If param < 0 Then param += 65536
                        AppendText(content, ChrW(param))
                        SkipFallback()
                    End If
                Case "sect"
                    AppendText(content, vbCrLf)
                    If mControl IsNot Nothing Then mControl.SectionList.Add(New Section)
                Case "paperw"
                    If mControl IsNot Nothing AndAlso hasParam Then mControl.SetPageTwips(param, mControl.PageSizeTwipsHeight)
                Case "paperh"
                    If mControl IsNot Nothing AndAlso hasParam Then mControl.SetPageTwips(mControl.PageSizeTwipsWidth, param)
            End Select
        End Sub

        ''' <summary>
        ''' Skips the ucSkip characters that stand for a \u character in readers without Unicode.
        ''' </summary>
        Private Sub SkipFallback()
            Dim n As Integer = ucSkip
            While n > 0 AndAlso i < s.Length
                If s(i) = "\"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "'"c Then
                    i += 4
                ElseIf s(i) = "{"c OrElse s(i) = "}"c OrElse s(i) = "\"c Then
                    Exit While
                Else
                    i += 1
                End If
                n -= 1
            End While
        End Sub

        ''' <summary>
        ''' Reads a field group after its opening brace: its instruction and its result make one field.
        ''' </summary>
        Private Sub ParseField(ByVal content As List(Of Object))
            Dim inst As String = ""
            Dim result As String = ""
            While i < s.Length
                Dim c As Char = s(i)
                If c = "}"c Then
                    i += 1
                    Exit While
                ElseIf c = "{"c Then
                    Dim dest As String = PeekDestination()
                    If dest = "*fldinst" OrElse dest = "fldinst" OrElse dest = "fldrslt" Then
                        i += 1
                        Dim part As New List(Of Object)
                        ParseGroup(part)
                        If dest = "fldrslt" Then result = TextOf(part) Else inst = TextOf(part)
                    Else
                        SkipGroup()
                    End If
                ElseIf c = "\"c Then
                    ParseControl(New List(Of Object))
                Else
                    i += 1
                End If
            End While
            content.Add(MakeField(Trim(inst), result))
        End Sub

        Private Shared Function MakeField(ByVal inst As String, ByVal text As String) As TextField
            Dim words As String() = inst.Split(New Char() {" "c}, 2, StringSplitOptions.RemoveEmptyEntries)
            Dim kind As String = If(words.Length > 0, UCase(words(0)), "")
            Dim args As String = If(words.Length > 1, words(1).Trim(), "")
            If kind = "HYPERLINK" Then
                If args.StartsWith("\l") Then
                    Return New DocumentLink(text, New DocumentTarget(Unquote(args.Substring(2))))
                End If
                Return New HypertextLink(text, Unquote(args))
            End If
            Dim f As New TextField
            f.Name = Unquote(args)
            f.Text = text
            Return f
        End Function

        Private Shared Function Unquote(ByVal str As String) As String
            str = Trim(str)
            If str.StartsWith("""") Then
                Dim e As Integer = str.IndexOf(""""c, 1)
                If e > 0 Then Return str.Substring(1, e - 1)
                Return str.Substring(1)
            End If
            Return str
        End Function
    End Class

End Namespace
