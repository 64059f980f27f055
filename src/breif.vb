''' <summary>
''' Describes letter templates and the fields placed in them. TemplateDocument ties a document to
''' the TemplateMaster it was built from. TemplateField turns a field into a text-control field. For
''' user-defined fields it builds a hyperlink whose target packs the type code, maximum length, save
''' flags and default value into a pipe-separated string, and getCustomByFieldText parses that
''' string back into a field. TemplateMaster holds a template's id, author, dates, stream type,
''' content and page settings, and a dirty flag records whether a tracked value changed since the
''' flag was last cleared; blank letter and blank template instances cannot be saved until
''' clearBlanks is called.
''' </summary>
Public Class TemplateDocument
    Inherits Document
    Private mPrivateIds As IList
    Private mTemplate As TemplateMaster

    Public Property Template() As TemplateMaster
        Get
            Return mTemplate
        End Get
        Set(ByVal Value As TemplateMaster)
            mTemplate = Value
        End Set
    End Property
End Class

''' <summary>
''' Extends DisplayField with what is needed to place a field in a text-control document and to
''' rebuild a user-defined field from its hyperlink.
''' </summary>
Public Class TemplateField
    Inherits DisplayField
    Private mFieldName As String = ""
    Private mFieldText As String
    Private mMaxLength As Integer
    Private mSaveValue As Boolean = False
    Private mUseLastSavedValue As Boolean = False
    Private mDefaultValue As String
    Private mAddlData As String
    ''' <summary>
    ''' Holds a text-control field assigned by callers; GetField builds a new one instead of
    ''' returning this.
    ''' </summary>
    Private mTextField As TXTextControl.TextField
    Private mTag As Object
    Private mAscending As Boolean = True
    Private mTarget As String 'custome hyperlink where fieldtext goes to
    Private mHeaderFooter As TXTextControl.HeaderFooter

    Public Property HeaderFooter() As TXTextControl.HeaderFooter
        Get
            Return mHeaderFooter
        End Get
        Set(ByVal Value As TXTextControl.HeaderFooter)
            mHeaderFooter = Value
        End Set
    End Property

    Public Property TextField() As TXTextControl.TextField
        Get
            Return mTextField
        End Get
        Set(ByVal Value As TXTextControl.TextField)
            mTextField = Value
        End Set
    End Property
    Public Property FieldName() As String
        Get
            Return mFieldName
        End Get
        Set(ByVal Value As String)
            mFieldName = Value
        End Set
    End Property
    Public Property FieldText() As String
        Get
            Return mFieldText
        End Get
        Set(ByVal Value As String)
            mFieldText = Value
        End Set
    End Property
    Public Property MaxLength() As Integer
        Get
            Return mMaxLength
        End Get
        Set(ByVal Value As Integer)
            mMaxLength = Value
        End Set
    End Property
    Public Property SaveValue() As Boolean
        Get
            Return mSaveValue
        End Get
        Set(ByVal Value As Boolean)
            mSaveValue = Value
        End Set
    End Property

    Public Property UseLastSavedValue() As Boolean
        Get
            Return mUseLastSavedValue
        End Get
        Set(ByVal Value As Boolean)
            mUseLastSavedValue = Value
        End Set
    End Property

    Public Property DefaultValue() As String
        Get
            Return mDefaultValue
        End Get
        Set(ByVal Value As String)
            mDefaultValue = Value
        End Set
    End Property
    Public Property AddlData() As String
        Get
            Return mAddlData
        End Get
        Set(ByVal Value As String)
            mAddlData = Value
        End Set
    End Property
    Public Property Ascending() As Boolean
        Get
            Return mAscending
        End Get
        Set(ByVal Value As Boolean)
            mAscending = Value
        End Set
    End Property
    ''' <summary>
    ''' Trims surrounding spaces, then strips trailing '&gt;' and leading '&lt;' characters, so "
    ''' &lt;Patient Age&gt; " becomes "Patient Age" and "&lt;&lt;x&gt;&gt;" becomes "x".
    ''' </summary>
    Public Shared Function getCustomFieldName(ByVal str As String) As String
        Return Trim(str).TrimEnd(">").TrimStart("<")
    End Function

    ''' <summary>
    ''' Reads the layout written by getHyperlinkTarget: part 0 is the prefix and is ignored, part 1
    ''' is the type code, part 2 the maximum length and part 3 the flags; part 4, the default's
    ''' length, is skipped, and parts from 5 on hold the default or the list items. For example
    ''' "CUSTOM#|N|5|SU|2|10" gives Number, MaxLength 5, both save flags and default "10".
    ''' </summary>
    Public Shared Function getCustomByFieldText(ByVal text As String, ByVal hyperlink As String) As TemplateField
        Dim returnField As TemplateField
        Try
            returnField = New TemplateField
            returnField.FieldText = text
            returnField.LetterFieldType = LetterFieldType.UserDefined
            ' With a blank hyperlink only the text-derived properties below are set, and the data
            ' type keeps its DisplayField default.
            If Trim(hyperlink) <> "" Then
                Dim strArr() As String = Trim(hyperlink).Split("|")
                returnField.DataType = fieldDataTypeFromgetCode(strArr(1))
                ' Val reads the leading number and gives 0 for an empty part, which is what
                ' getHyperlinkTarget writes when MaxLength is not positive.
                returnField.MaxLength = Val(strArr(2))
                ' S must lead the flag part and U must trail it, so "S", "U" and "SU" are all
                ' accepted.
                If Trim(strArr(3)).StartsWith("S") Then
                    returnField.SaveValue = True
                End If
                If Trim(strArr(3)).EndsWith("U") Then
                    returnField.UseLastSavedValue = True
                End If
                If returnField.DataType = FieldDataType.List Or returnField.DataType = FieldDataType.ListMulti Then
                    Dim i As Integer
                    ' Empty items are skipped, which drops the empty part left after the pipe that
                    ' getDefaultString writes behind each list item; kept items are stored
                    ' untrimmed.
                    For i = 5 To strArr.Length - 1
                        If Trim(strArr(i)) <> "" Then
                            returnField.ItemList.Add(strArr(i))
                        End If
                    Next
                Else
                    ' Non-list types need at least six parts; a shorter string makes this index
                    ' throw, and the empty Catch then lets the method return Nothing.
                    returnField.DefaultValue = strArr(5)
                End If
            End If
            ' The display name always comes from the field text, never from the hyperlink.
            returnField.DisplayName = getCustomFieldName(text)
            returnField.UniqueProviderName = ""
            returnField.Casing = LetterCasing.nOCaSing
            Return returnField
        Catch ex As Exception

        End Try
    End Function

    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property

    Public Sub setTarget(ByVal str As String)
        mTarget = str
    End Sub
    Public Function GetField() As TXTextControl.TextField
        Dim returnField As TXTextControl.TextField

        ' Normal, not-selected user-defined, counter and summary fields become plain text fields;
        ' user-defined, measurement and summary-link fields become hyperlinks whose target comes
        ' from getHyperlinkTarget.
        Select Case Me.LetterFieldType
            Case AllDataObjects.LetterFieldType.Normal, AllDataObjects.LetterFieldType.UserDefinedNotSelected, AllDataObjects.LetterFieldType.Counter, AllDataObjects.LetterFieldType.Summary
                returnField = New TXTextControl.TextField

            Case AllDataObjects.LetterFieldType.UserDefined, AllDataObjects.LetterFieldType.Measurement
                returnField = New TXTextControl.HypertextLink(Me.FieldText, getHyperlinkTarget)

            Case AllDataObjects.LetterFieldType.SummaryLink
                returnField = New TXTextControl.HypertextLink(Me.FieldText, getHyperlinkTarget)

        End Select
        ' Name and text come from this object, and each field is made deletable but not editable
        ' in the document.
        returnField.Name = Me.FieldName
        returnField.Text = Me.FieldText

        returnField.Deleteable = True
        returnField.DoubleClickEvent = False
        returnField.DoubledInputPosition = True
        returnField.Editable = False
        returnField.ShowActivated = True

        Return returnField

    End Function

    ''' <summary>
    ''' List types join the items with a pipe written after each one, yes/no fields default to "N",
    ''' and other types return DefaultValue, or an empty string when it is Nothing.
    ''' </summary>
    Private Function getDefaultString() As String
        Dim s As String = ""
        If Me.DataType = FieldDataType.List Or Me.DataType = FieldDataType.ListMulti Then
            For Each obj As Object In Me.ItemList
                s &= obj & "|"
            Next
            s.TrimEnd("|")
        ElseIf Me.DataType = FieldDataType.YesNo Then
            Return "N"
        Else
            Return If(Me.DefaultValue, "")
        End If
        Return s
    End Function
    Private Function getHyperlinkTarget() As String
        ' A target set through setTarget wins whenever it is not blank; Trim turns Nothing into an
        ' empty string, so an unset target falls through.
        If Trim(mTarget) <> "" Then Return mTarget
        ' Measurement links, and any type not handled below, keep this bare "#".
        Dim s As String = "#"

        Select Case Me.LetterFieldType
            Case AllDataObjects.LetterFieldType.UserDefined
                ' Builds "CUSTOM#|type|maxlen|flags|deflen|default". A Number field with MaxLength
                ' 5, SaveValue set and default "10" gives "CUSTOM#|N|5|S|2|10", and
                ' getCustomByFieldText splits that at the pipes back into the same settings.
                s = "CUSTOM#"
                s &= "|" & getCodeFromFieldDataType(Me.DataType) & "|"
                If Me.MaxLength > 0 Then s &= Me.MaxLength
                s &= "|"
                If Me.SaveValue Then s &= "S"
                If Me.UseLastSavedValue Then s &= "U"
                s &= "|"
                ' The default's length sits one part ahead of the default itself, which is why the
                ' parser starts reading values at part 5.
                s &= getDefaultString.Length
                s &= "|"
                s &= getDefaultString()
            Case AllDataObjects.LetterFieldType.Measurement

            Case AllDataObjects.LetterFieldType.SummaryLink
                ' Only the summary link with this exact display name carries a sort direction: "+"
                ' when Ascending and "-" otherwise; other summary links keep "#".
                If Me.DisplayName = "Progress Notes (All)" Then
                    If Me.Ascending Then
                        s = "+"
                    Else
                        s = "-"
                    End If
                End If
        End Select
        Return s
    End Function
End Class

''' <summary>
''' Tracks a template's stored values and whether they changed; most setters compare with the old
''' value and mark the template dirty only on a real change.
''' </summary>
Public Class TemplateMaster
    ''' <summary>
    ''' -1 marks a template that has not been given an id yet, which is what isNew checks.
    ''' </summary>
    Private _TID As Integer = -1
    Private _tname As String = String.Empty
    Private _tauthorID As Integer = -1
    Private _tauthorCode As String = ""
    Private _tDisplayAuthorCode As String = String.Empty
    Private _tcreateDate As Date = Date.MinValue
    Private _tmodifyDate As Date = Date.MinValue
    Private _ttype As String = String.Empty
    Private _tstreamtTypeStr As String = String.Empty
    ''' <summary>
    ''' The enum is the value read back; _tstreamtTypeStr only lets TStreamTypeStr ignore a repeated
    ''' set.
    ''' </summary>
    Private _tstreamtTypeEnum As TXTextControl.StringStreamType
    Private _isDirty As Boolean = False
    Private _streamEdit As Boolean = False
    Private Const SELF As String = "SELF"
    Private _isSystem As Boolean = False
    Private _isSummary As Boolean = False
    Private _isBlankLetter As Boolean = False
    Private _isBlankTemplate As Boolean = False
    Private _content, _settings As String
    Private _shareall As Boolean

    Public Property IsShareall() As Boolean
        Get
            Return _shareall
        End Get
        Set(ByVal Value As Boolean)
            _shareall = Value
            Me._isDirty = True
        End Set
    End Property

    Public ReadOnly Property IsBlankLetter() As Boolean
        Get
            Return _isBlankLetter
        End Get
    End Property
    Public ReadOnly Property IsBlankTemplate() As Boolean
        Get
            Return _isBlankTemplate
        End Get
    End Property
    Public ReadOnly Property isNew() As Boolean
        Get
            Return Me.TID = -1
        End Get
    End Property
    Public ReadOnly Property TID() As Integer
        Get
            Return Me._TID
        End Get
    End Property
    Public ReadOnly Property TAuthorCode() As String
        Get
            Return _tauthorCode
        End Get
    End Property

    Public ReadOnly Property TDisplayAuthorCode() As String
        Get
            ' Shows "SELF" when the author code equals the key of mv_staff, and the stored code
            ' otherwise.
            Return If(Me.TAuthorCode = mv_staff.Key, SELF, Me.TAuthorCode)
        End Get
    End Property


    Public ReadOnly Property TAuthorID() As Integer
        Get
            Return _tauthorID
        End Get
    End Property

    Public ReadOnly Property TCreateDate() As DateTime
        Get
            Return _tcreateDate
        End Get
    End Property
    Public ReadOnly Property TModifyDate() As DateTime
        Get
            Return _tmodifyDate
        End Get
    End Property
    Public Property TType() As String
        Get
            Return _ttype
        End Get
        Set(ByVal Value As String)
            ' Setting the type, like settings, does not mark the template dirty.
            _ttype = Value
        End Set
    End Property

    Public Property TStreamTypeStr() As String
        Get
            ' Reads back the name of the current enum value rather than the last string assigned.
            Return getStreamTypeNm(TStreamTypeEnum)
        End Get
        Set(ByVal Value As String)
            ' Compares case-insensitively with the last string set here, not with the current
            ' enum, so repeating that string does nothing even if TStreamTypeEnum was changed
            ' directly since.
            If StrComp(_tstreamtTypeStr, Value, CompareMethod.Text) <> 0 Then
                _tstreamtTypeStr = Value
                ' getStreamTypeID returns a StreamType whose numeric value carries across to
                ' StringStreamType, and an unknown name gives zero; the enum setter marks dirty
                ' only if the value changes.
                TStreamTypeEnum = getStreamTypeID(_tstreamtTypeStr)
            End If
        End Set
    End Property

    Public Property TStreamTypeEnum() As TXTextControl.StringStreamType
        Get
            Return _tstreamtTypeEnum
        End Get

        Set(ByVal Value As TXTextControl.StringStreamType)
            If _tstreamtTypeEnum <> Value Then
                _tstreamtTypeEnum = Value
                _isDirty = True
            End If
        End Set
    End Property
    Public Property TName() As String
        Get
            Return _tname
        End Get
        Set(ByVal Value As String)
            ' The comparison ignores case, so a change of case alone, such as "letter" to
            ' "Letter", is dropped and the old name stays.
            If StrComp(_tname, Value, CompareMethod.Text) <> 0 Then
                _tname = Value
                _isDirty = True
            End If
        End Set
    End Property

    Public Property settings() As String
        Get
            Return _settings
        End Get
        Set(ByVal Value As String)
            _settings = Value
        End Set
    End Property

    ''' <summary>
    ''' Expects exactly eleven comma-separated parts and divides parts 1 and 2 by 14.4, so
    ''' "0,1440,720,..." gives a 100 by 50 size after rounding to whole numbers; any other shape
    ''' returns an empty Size.
    ''' </summary>
    Public ReadOnly Property SettingSize() As Drawing.Size
        Get
            Dim sz As New Drawing.Size
            If Trim(settings) <> "" Then
                Dim lstStr() As String = Trim(settings).Split(",")
                If Not lstStr Is Nothing Then
                    If lstStr.Length = 11 Then
                        sz.Width = Val(lstStr(1)) / 14.4
                        sz.Height = Val(lstStr(2)) / 14.4
                        Return sz
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses parts 5 to 8 of the same eleven-part settings string as left, top, right and bottom
    ''' margins, each divided by 14.4; a wrong part count or an exception leaves the getter
    ''' returning the type's default value.
    ''' </summary>
    Public ReadOnly Property SettinsMargin() As TXTextControl.PageMargins
        Get
            Try
                If Trim(settings) <> "" Then
                    Dim lstStr() As String = Trim(settings).Split(",")
                    If Not lstStr Is Nothing Then
                        If lstStr.Length = 11 Then

                            Dim Mar As New TXTextControl.PageMargins
                            Mar.Left = Val(lstStr(5)) / 14.4
                            Mar.Top = Val(lstStr(6)) / 14.4
                            Mar.Right = Val(lstStr(7)) / 14.4
                            Mar.Bottom = Val(lstStr(8)) / 14.4
                            Return Mar
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property

    Public ReadOnly Property IsSystem() As Boolean
        Get
            Return Me._isSystem
        End Get
    End Property
    Public ReadOnly Property IsSummary() As Boolean
        Get
            Return Me._isSummary
        End Get
    End Property

    ''' <summary>
    ''' Encodes the kind as "2" for summary, "1" for system and "0" otherwise; summary takes
    ''' precedence if both flags are set.
    ''' </summary>
    Public Function GetSystem() As String
        If Me._isSummary Then
            Return "2"
        ElseIf Me._isSystem Then
            Return "1"
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Clears both flags first, so any string other than "1" or "2" leaves a plain template, and
    ''' this method never sets both flags.
    ''' </summary>
    Public Sub setIsSystem(ByVal str As String)
        Me._isSystem = False
        Me._isSummary = False
        If str = "1" Then
            Me._isSystem = True
        ElseIf str = "2" Then
            Me._isSummary = True
        End If
    End Sub


    Public Shared Function getBlankLetter() As TemplateMaster
        Dim tm As New TemplateMaster
        ' Setting TName changes it from the empty default and so marks the new blank dirty;
        ' CanSave still refuses it until clearBlanks runs.
        tm._isBlankLetter = True
        tm.TName = "Blank Letter"
        Return tm
    End Function

    Public Shared Function getBlankTemplate() As TemplateMaster
        Dim tm As New TemplateMaster
        tm._isBlankTemplate = True
        tm.TName = "Blank Template"
        Return tm
    End Function

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Turns a blank letter or blank template into an ordinary one, so CanSave and CanSaveAs allow
    ''' saving.
    ''' </summary>
    Public Sub clearBlanks()
        _isBlankLetter = False
        _isBlankTemplate = False
    End Sub
    ''' <summary>
    ''' Lets callers set or clear the dirty flag from outside, since isDirty itself is private.
    ''' </summary>
    Public WriteOnly Property setDirty() As Boolean
        Set(ByVal Value As Boolean)
            isDirty = Value
        End Set
    End Property
    Public Sub setTID(ByVal id As Integer)
        If Me._TID <> id Then
            Me._TID = id
            isDirty = True
        End If
    End Sub
    Public Sub setAuthorCode(ByVal code As String)
        If StrComp(_tauthorCode, code, CompareMethod.Text) <> 0 Then
            _tauthorCode = code
            isDirty = True
        End If
    End Sub

    Public Sub setAuthorID(Value As Integer)
        If _tauthorID <> Value Then
            _tauthorID = Value
            isDirty = True
        End If
    End Sub
    ''' <summary>
    ''' Both date setters and setContent mark the template dirty on every call without comparing
    ''' values.
    ''' </summary>
    Public Sub setCreateDate(ByVal value As Date)
        _tcreateDate = value
        isDirty = True
    End Sub
    Public Sub setModifyDate(ByVal value As Date)
        _tmodifyDate = value
        isDirty = True
    End Sub
    Private Property isDirty() As Boolean
        Get
            Return Me._isDirty
        End Get
        Set(ByVal Value As Boolean)
            Me._isDirty = Value
        End Set
    End Property
    Public ReadOnly Property Is_Dirty() As Boolean
        Get
            Return isDirty
        End Get
    End Property
    Public ReadOnly Property Content() As String
        Get
            Return _content
        End Get
    End Property
    Public Sub setContent(ByVal str As String)
        _content = str
        isDirty = True
    End Sub
    ''' <summary>
    ''' CanSave and CanSaveAs apply the same rule: they refuse only blank letters and blank
    ''' templates.
    ''' </summary>
    Public ReadOnly Property CanSave() As Boolean
        Get
            If IsBlankLetter Or IsBlankTemplate Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property CanSaveAs() As Boolean
        Get
            If IsBlankLetter Or IsBlankTemplate Then Return False
            Return True
        End Get
    End Property
End Class
