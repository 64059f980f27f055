' Offers four practice fields, address, fax, name and phone, to letter templates and fills them
' from the practice held in modDeclare.mvar_practice rather than from a database row. The
' DisplayField entries therefore carry no column names, and PracticeMerger reports its data as
' already retrieved and present so the base merge goes straight to ApplyRecord. ApplyRecord
' chooses the text by display name, writing plain text for most fields and an RTF block for the
' address.
Imports OBMELIATemplateFields
Imports TXTextControl

Public Class PracticeProvider
    Inherits FieldProviderAdapter

    Public Sub New()
        MyBase.New("Practice")
    End Sub

    Protected Overrides Function getMerger() As IFieldMerger
        Return New PracticeMerger(Me)

    End Function


    ''' <summary>
    ''' Every entry has an empty column name, because ApplyRecord reads the values from the global
    ''' practice object.
    ''' </summary>
    Protected Overrides Sub loadFields()
        Dim df As DisplayField
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = ""
        df.DisplayName = "Address"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = ""
        df.DisplayName = "Fax"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = ""
        df.DisplayName = "Name"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = ""
        df.DisplayName = "Phone"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)

    End Sub

    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField

        Return getByTextField(txt.Text)
    End Function

    ''' <summary>
    ''' Same lookup as the other providers: the first display name equal to GetFieldName of the text
    ''' wins, and no match gives Nothing.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal Text As String) As TemplateField
        Dim df As DisplayField

        For Each df In FieldList
            If df.DisplayName = GetFieldName(Text) Then
                Return df.GetTemplateField
            End If
        Next
        Return Nothing
    End Function
End Class
Public Class PracticeMerger
    Inherits BaseMerger


    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub
    ''' <summary>
    ''' Always True and ignores assignments, so the base merge never waits on GetData, which does
    ''' nothing.
    ''' </summary>
    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            'nothing
        End Set
    End Property

    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        'nothing
    End Sub

    Protected Overrides Property HasData() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            'nothing
        End Set
    End Property

    Protected Overrides Function ApplyRecord(ByVal doc As Document, ByVal rec As System.Data.DataRow, ByVal tf As TXTextControl.TextField, ByVal tef As TemplateField, ByVal hf As TXTextControl.HeaderFooter) As Boolean
        Dim Handled As Boolean = False

        ' Makes the text field editable before anything else, even when tef is Nothing and nothing
        ' is written.
        tf.Editable = True


        If Not tef Is Nothing Then
            Dim rtf As Boolean = False

            Dim AddressStr As String = ""
            ' The display name is upper-cased before matching, so the case used in the template
            ' does not matter; an unmatched name still sets Handled and writes an empty string
            ' into the field.
            Select Case UCase(tef.DisplayName)
                Case "ADDRESS"
                    ' Starts from the RTF header, adds each line escaped with \par between lines,
                    ' then closes with "}". The second street line appears only when it is
                    ' non-blank after trimming, and the last line is suburb, state and postcode
                    ' separated by spaces, with only the suburb title-cased.
                    AddressStr = getrtfheader()


                    AddressStr &= EscapeRtf(convertcasing(modDeclare.mvar_practice.address.addr1, LetterCasing.Title))
                    If Trim(modDeclare.mvar_practice.address.addr2) <> "" Then
                        AddressStr &= "\par " & EscapeRtf(convertcasing(modDeclare.mvar_practice.address.addr2, LetterCasing.Title))
                    End If

                    AddressStr &= "\par " & EscapeRtf(convertcasing(modDeclare.mvar_practice.address.suburb, LetterCasing.Title)) & " " & EscapeRtf(modDeclare.mvar_practice.address.state) & " " & EscapeRtf(modDeclare.mvar_practice.address.pCode)
                    AddressStr &= "}"
                    rtf = True

                Case "FAX"

                    AddressStr = modDeclare.mvar_practice.Fax
                Case "NAME"

                    AddressStr = modDeclare.mvar_practice.Name
                Case "PHONE"

                    AddressStr = modDeclare.mvar_practice.Phone1
            End Select

            Handled = True
            ' Only the address sets rtf, so it alone is inserted as rich text; fax, name and phone
            ' go in as plain text.
            If Not rtf Then
                setText(doc.TextControl, tf, AddressStr, StringStreamType.PlainText, hf)
            Else
                setText(doc.TextControl, tf, AddressStr, StringStreamType.RichTextFormat, hf)
            End If
        End If

        Return Handled
    End Function

    ''' <summary>
    ''' Backslashes are doubled first; if braces were escaped first, the backslashes added for them
    ''' would then be doubled too. Example: "A{B}" becomes "A\{B\}" and a single backslash becomes
    ''' two; Nothing becomes "".
    ''' </summary>
    Friend Shared Function EscapeRtf(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function


End Class
