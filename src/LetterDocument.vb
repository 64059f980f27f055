' Turns a template, a plain-text template or a stored file into a letter in a TX Text Control and
' fills in its merge fields. The Load* factories clear the control, load the content with shared
' load settings and copy in record IDs; the plain-text and file paths then run Merge. Merge lets
' each registered field provider that finds its fields run its merger, with the merger's events
' routed back to this document. It then prompts for user-defined values unless suppressed, and
' strips leftover placeholder fields and links. The string overload of Merge applies the providers
' to plain text instead of the control.
Imports TXTextControl
Imports HWSCommon.DocumentStoreManager
Imports HWSCommon.MdlCommon

Public Class LetterDocument

    Inherits Document

    Private mProviderNameMerger As New System.Collections.Hashtable
    Private mRecordIDs As New ArrayList
    Private mMerged As Boolean
    ''' <summary>
    ''' LoadLetterFromCorr sets this only after loading and merging, so it is Nothing while Merge
    ''' runs.
    ''' </summary>
    Private mCorr As Correspondence

    ''' <summary>
    ''' Only an AddresseeMerger's selection counts: its record becomes the Addressee (cast to
    ''' AddBook), or Nothing when no record is passed; other mergers' selections are ignored.
    ''' </summary>
    Private Sub RecoundSelected_Handler(ByVal sender As IFieldMerger, ByVal rd As Object)
        If Not sender Is Nothing Then
            If TypeOf sender Is AddresseeMerger Then
                If Not rd Is Nothing Then Addressee = CType(rd, AddBook) Else Addressee = Nothing
            End If
        End If
    End Sub

#Region "Properties"
    Public Property Corr() As Correspondence
        Get
            Return mCorr
        End Get
        Set(ByVal Value As Correspondence)
            mCorr = Value
        End Set
    End Property
    Public ReadOnly Property Merged As Boolean
        Get
            Return mMerged
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Linear scan that returns True at the first entry of the given type; an empty collection
    ''' gives False.
    ''' </summary>
    Private Function RecordContains(ByVal records As RecordIDs, ByVal type As RecordIdType) As Boolean

        For Each r As RecordID In records
            If r.RecordIDType = type Then Return True
        Next
        Return False
    End Function

#Region "Merge"
    ''' <summary>
    ''' UserDefineds is cleared first, so only entries added during this run trigger
    ''' MergeUserDefined. The Addressee is added as an AddressId record unless one already exists,
    ''' so address mergers can find it before any provider runs.
    ''' </summary>
    Public Sub Merge()

        UserDefineds.Clear()
        If Not Addressee Is Nothing AndAlso Not RecordContains(RecordIDs, RecordIdType.AddressId) Then
            Dim r As New RecordID
            r.RecordIDType = RecordIdType.AddressId
            r.Object = Addressee
            RecordIDs.Add(r)
        End If

        Dim m As IFieldMerger
        For Each provider As IFieldProvider In FieldProviderManager.Providers.Values
            If provider.containAny(Me) Then
                m = provider.getMerger
                ' Handlers are attached just for this merger's run, so FindID and RecordSelected
                ' raised while it merges reach this document, and removed afterwards so the merger
                ' keeps no link back here.
                AddHandler m.FindID, AddressOf SearchOverride
                AddHandler m.RecordSelected, AddressOf RecoundSelected_Handler
                m.Merge(Me, Nothing)
                RemoveHandler m.FindID, AddressOf SearchOverride
                RemoveHandler m.RecordSelected, AddressOf RecoundSelected_Handler
            End If
        Next

        If UserDefineds.Count > 0 Then MergeUserDefined()

        ' Cleanup failures are swallowed, so Merge still returns if removal throws part way;
        ' anything not yet removed stays in the document.
        Try
            removeFields()
            removeLinks(Nothing)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Collects each distinct &lt;&lt;...&gt;&gt; token: from every "&lt;&lt;" it copies characters
    ''' up to the next "&gt;&gt;" and appends "&gt;&gt;", so "Dear &lt;&lt;Name&gt;&gt;," yields
    ''' "&lt;&lt;Name&gt;&gt;". Reading past the end throws and the outer Catch skips that position.
    ''' A token with no closing "&gt;&gt;" fails the EndsWith check, and a repeat is dropped because
    ''' its key already exists.
    ''' </summary>
    Private Function GetTextFields(ByVal content As String) As Collection
        GetTextFields = New Collection
        For i As Integer = 0 To content.Length - 1
            Try
                If content.Chars(i) = "<" AndAlso content.Chars(i + 1) = "<" Then
                    Dim tmp As String = ""
                    For j As Integer = i To content.Length - 1
                        If content.Chars(j) = ">" AndAlso content.Chars(j + 1) = ">" Then
                            tmp &= ">>"
                            Exit For
                        Else
                            tmp &= content.Chars(j)
                        End If
                    Next
                    If Not IsBlank(tmp) AndAlso tmp.EndsWith(">>") Then
                        Try
                            GetTextFields.Add(tmp, tmp)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
    End Function
    ''' <summary>
    ''' Record IDs come from recids, or a new empty set if Nothing, and IsSuppress stays True on
    ''' this document, so a later Merge() won't show the value form. Tokens are found once in the
    ''' original text; each provider whose fields appear among them rewrites the text in turn, one
    ''' provider's output feeding the next.
    ''' </summary>
    Public Function Merge(ByVal plaintext As String, ByVal recids As RecordIDs, ByVal row As DataRow) As String
        Dim col As Collection = GetTextFields(plaintext)
        RecordIDs = recids
        IsSuppress = True
        If RecordIDs Is Nothing Then RecordIDs = New RecordIDs
        If Not Addressee Is Nothing AndAlso Not RecordContains(RecordIDs, RecordIdType.AddressId) Then
            Dim r As New RecordID
            r.RecordIDType = RecordIdType.AddressId
            r.Object = Addressee
            RecordIDs.Add(r)
        End If
        For Each provider As IFieldProvider In FieldProviderManager.Providers.Values
            If provider.containAny(col) Then

                plaintext = provider.getMerger.Merge(plaintext, col, RecordIDs, row)
            End If
        Next
        Return plaintext
    End Function
    ''' <summary>
    ''' The array is one slot longer than the collection, so its last entry stays Nothing and is
    ''' skipped; copying into it lets fields be removed without changing the collection being looped
    ''' over.
    ''' </summary>
    Private Sub removeFields()
        Dim fs As TextField() = New TextField(TextControl.TextFields.Count) {}
        Dim check As String = ChrW(9744).ToString
        Dim check2 As String = ChrW(9745).ToString
        TextControl.TextFields.CopyTo(fs, 0)
        For Each f As TextField In fs
            If f Is Nothing Then Continue For
            'Note you are searching some custom fields may not be properly handled in the replacement object, so they  may not get replaced since they only appear once in a table,
            'Therefore they do not get added to the UserDefineValCollection. for now do not remove any missing 
            'fields, they will be replaced as best they can, either way they have $$ in them so are never going to go to the recipient
            'letter.
            If f.Text = check2 OrElse f.Text = check Then Continue For
            ' Trimmed text must match exactly, so "$$" with other text around it is still removed.
            If Trim(f.Text) <> "$$" AndAlso Trim(f.Text) <> "$ $" Then
                TextControl.TextFields.Remove(f)
            End If
        Next
    End Sub

#End Region
    ''' <summary>
    ''' Removes hypertext and document links whose trimmed text starts with "&lt;" and ends with
    ''' "&gt;", the placeholders no merger replaced. Called with Nothing, it also activates each
    ''' non-empty header and footer of every section and calls itself with it; a non-Nothing
    ''' argument skips that walk, so recursion is one level deep.
    ''' </summary>
    Private Sub removeLinks(ByVal headfoot As TXTextControl.HeaderFooter)
        Dim t As TextField() = New TextField(TextControl.HypertextLinks.Count) {}
        TextControl.HypertextLinks.CopyTo(t, 0)
        For Each tf As TextField In t
            If tf Is Nothing Then Continue For
            If Trim(tf.Text).StartsWith("<") AndAlso Trim(tf.Text).EndsWith(">") Then
                TextControl.HypertextLinks.Remove(tf)
            End If
        Next
        t = New TextField(TextControl.DocumentLinks.Count) {}
        TextControl.DocumentLinks.CopyTo(t, 0)
        For Each tf As TextField In t
            If tf Is Nothing Then Continue For
            If Trim(tf.Text).StartsWith("<") AndAlso Trim(tf.Text).EndsWith(">") Then
                TextControl.DocumentLinks.Remove(tf)
            End If
        Next
        If headfoot Is Nothing Then
            Dim s As Section
            For Each s In TextControl.Sections
                Dim h As TXTextControl.HeaderFooter
                For Each h In s.HeadersAndFooters
                    If Not h Is Nothing Then
                        ' An error in one header or footer is swallowed, and Finally deactivates
                        ' it either way so it isn't left active when the loop moves on.
                        Try
                            h.Activate()
                            If h.TextChars.Count > 0 Then removeLinks(h)
                        Catch ex As Exception
                        Finally
                            If Not h Is Nothing Then h.Deactivate()
                        End Try
                    End If
                Next

            Next
        End If
    End Sub
    ''' <summary>
    ''' With IsSuppress True, the collected user-defined fields are left as they are and no form is
    ''' shown.
    ''' </summary>
    Private Sub MergeUserDefined()
        If Not IsSuppress Then
            Dim f As New UserDefinedValManager(Me)
            f.Show()
        End If
    End Sub
    Private Sub SearchOverride(ByVal sender As IFieldMerger, ByVal rd As returndata)
        MyBase.OnFindID(sender, rd)
    End Sub
#Region "Loading"

    ''' <summary>
    ''' Loads without merging; the record IDs are only copied in for a later Merge. A stream type of
    ''' 0 is treated as RTF and written back onto tmp itself.
    ''' </summary>
    Public Shared Function LoadLetterFromTemplate(ByVal tx As TextControl, ByVal tmp As TemplateMaster, ByVal recordids As ArrayList, Optional ByVal issupp As Boolean = False) As LetterDocument
        LoadLetterFromTemplate = New LetterDocument
        LoadLetterFromTemplate.IsSuppress = issupp
        LoadLetterFromTemplate.TextControl = tx
        If tmp.TStreamTypeEnum = 0 Then tmp.TStreamTypeEnum = StringStreamType.RichTextFormat
        ' The control is cleared and set to portrait before Load; settings goes to Load and then
        ' to loadSettings, so what Load records in it is applied to the document.
        LoadLetterFromTemplate.TextControl.Text = ""
        Dim settings As LoadSettings = Document.GetSettings
        LoadLetterFromTemplate.TextControl.Landscape = False


        LoadLetterFromTemplate.TextControl.Load(tmp.Content, tmp.TStreamTypeEnum, settings)
        LoadLetterFromTemplate.loadSettings(settings)
        If Not recordids Is Nothing Then
            For Each r As RecordID In recordids
                LoadLetterFromTemplate.RecordIDs.Add(r)
            Next
        End If
    End Function
    ''' <summary>
    ''' Always reads tmp.Content as plain text and merges straight away, after the record IDs are
    ''' added.
    ''' </summary>
    Public Shared Function LoadLetterFromStringTemplate(ByVal tx As TextControl, ByVal tmp As TemplateMaster, ByVal recordids As ArrayList, Optional ByVal issupp As Boolean = False) As LetterDocument
        LoadLetterFromStringTemplate = New LetterDocument
        LoadLetterFromStringTemplate.IsSuppress = issupp
        LoadLetterFromStringTemplate.TextControl = tx
        LoadLetterFromStringTemplate.TextControl.Text = ""
        Dim settings As LoadSettings = Document.GetSettings
        LoadLetterFromStringTemplate.TextControl.Landscape = False
        LoadLetterFromStringTemplate.TextControl.Load(tmp.Content, StringStreamType.PlainText, settings)
        LoadLetterFromStringTemplate.loadSettings(settings)
        If Not recordids Is Nothing Then
            For Each r As RecordID In recordids
                LoadLetterFromStringTemplate.RecordIDs.Add(r)
            Next
        End If
        LoadLetterFromStringTemplate.Merge()
    End Function
    ''' <summary>
    ''' The MD5 comparison ignores case, so "AB12" matches "ab12". A blank hash skips the check, and
    ''' a mismatch throws InvalidDataException before anything is loaded into tx.
    ''' </summary>
    Public Shared Function LoadLetterFromCorr(ByVal tx As TextControl, ByVal corr As Correspondence) As LetterDocument
        Dim path As String = getDocument(corr.FilePath)
        If Not Trim(corr.DocumentHash) = "" Then
            Dim md As String = getMD5(path)
            If Not UCase(md) = UCase(corr.DocumentHash) Then
                Throw New System.IO.InvalidDataException("The stored document does not match its recorded hash.")
            End If
        End If
        Dim ans As LetterDocument = LoadLetterFromFile(tx, path, Nothing)
        ans.Corr = corr
        Return ans
    End Function

    ''' <summary>
    ''' Always loads as RTF and merges; IsSuppress is left at its default here, so the user-defined
    ''' value form can appear.
    ''' </summary>
    Private Shared Function LoadLetterFromFile(ByVal tx As TextControl, ByVal file As String, ByVal recordids As ArrayList) As LetterDocument
        LoadLetterFromFile = New LetterDocument
        LoadLetterFromFile.TextControl = tx
        LoadLetterFromFile.TextControl.Text = ""
        Dim settings As LoadSettings = Document.GetSettings
        LoadLetterFromFile.TextControl.Landscape = False
        LoadLetterFromFile.TextControl.Load(file, StreamType.RichTextFormat, settings)
        LoadLetterFromFile.loadSettings(settings)
        If Not recordids Is Nothing Then
            For Each r As RecordID In recordids
                LoadLetterFromFile.RecordIDs.Add(r)
            Next
        End If
        LoadLetterFromFile.Merge()
    End Function


    ''' <summary>
    ''' Opens tmp for editing as a TemplateDocument with nothing merged; a stream type of 0 is again
    ''' turned into RTF on tmp.
    ''' </summary>
    Public Shared Function LoadFromTemplate(ByVal tx As TextControl, ByVal tmp As TemplateMaster) As TemplateDocument
        LoadFromTemplate = New TemplateDocument
        LoadFromTemplate.TextControl = tx
        LoadFromTemplate.Template = tmp
        If tmp.TStreamTypeEnum = 0 Then tmp.TStreamTypeEnum = StringStreamType.RichTextFormat
        LoadFromTemplate.TextControl.Text = ""
        Dim settings As LoadSettings = Document.GetSettings
        LoadFromTemplate.TextControl.Landscape = False
        LoadFromTemplate.TextControl.Load(tmp.Content, tmp.TStreamTypeEnum, settings)
        LoadFromTemplate.loadSettings(settings)
    End Function
    Public Shared Function GetNewTemplate(ByVal tx As TextControl) As TemplateDocument
        GetNewTemplate = New TemplateDocument
        GetNewTemplate.TextControl = tx
        GetNewTemplate.Template = New TemplateMaster
        GetNewTemplate.TextControl.Text = ""
    End Function

#End Region
End Class
