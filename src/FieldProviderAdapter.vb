' Holds what every field provider shares: a unique provider name, a sorted table of field
' definitions filled once by the derived loadFields, and checks for whether a document or a list
' of field texts refers to this provider. Field text looks like "<Provider:Field>".
' GetFieldTableName and GetFieldName split it at the first colon: containAny compares the provider
' part, and derived getByTextField methods compare the field part.
Imports TXTextControl

Public MustInherit Class FieldProviderAdapter
    Implements IFieldProvider

    ''' <summary>
    ''' Keyed by display name; SortedList keeps its keys ordered, so FieldList yields definitions in
    ''' display-name order.
    ''' </summary>
    Private mFieldHash As SortedList
    Private mTableName As String
    Private mUniqueName As String


    ' The derived class should implement this method
    ' to create all the fields requested by this provider
    ' adds to the mFieldHash
    ' can make use of FieldHash protected property
    Protected MustOverride Sub loadFields()

    ' The derived class overrides this to give the merger that fills its fields.
    Protected Overridable Function getMerger() As IFieldMerger Implements IFieldProvider.getMerger
        Return Nothing
    End Function

    ' The derived class should implement this method
    Public MustOverride Overloads Function getByTextField(ByVal text As String) As TemplateField Implements IFieldProvider.getByTextField
    ' The derived class should implement this method
    Public MustOverride Overloads Function getByTextField(ByVal tf As TextField) As TemplateField Implements IFieldProvider.getByTextField


    ''' <summary>
    ''' loadFields runs here, before any derived constructor body or derived field initializer, so
    ''' overrides may rely only on FieldHash and on UniqueName, which is set first.
    ''' </summary>
    Public Sub New(ByVal un As String)

        UniqueName = un

        If mFieldHash Is Nothing Then
            mFieldHash = New SortedList
            loadFields()
        End If

    End Sub

    Protected ReadOnly Property FieldHash() As SortedList
        Get
            Return mFieldHash

        End Get
    End Property

    Public ReadOnly Property FieldList() As ICollection Implements IFieldProvider.FieldList
        Get
            Return mFieldHash.Values()
        End Get
    End Property


    ' returns true if doc control has any fields
    ' from our Provider
    Protected Overridable Overloads Function containAny(ByVal doc As Document, ByVal headFoot As HeaderFooter) As Boolean
        ' Scans the text fields, hypertext links and document links reachable through
        ' doc.TextControl, comparing provider names case-insensitively; with no match it reaches
        ' End Function and returns False.
        Dim tf As TextField
        ' try field/hyperlink
        For Each tf In doc.TextControl.TextFields
            If UCase(GetFieldTableName(tf.Text)) = UCase(UniqueName) Then
                Return True
            End If
        Next
        For Each tf In doc.TextControl.HypertextLinks
            If UCase(GetFieldTableName(tf.Text)) = UCase(UniqueName) Then
                Return True
            End If
        Next
        For Each tf In doc.TextControl.DocumentLinks()
            If UCase(GetFieldTableName(tf.Text)) = UCase(UniqueName) Then
                Return True
            End If
        Next


    End Function

    Public Overridable Overloads Function containAny(ByVal col As Collection) As Boolean Implements IFieldProvider.containAny
        Dim s As String
        ' Each string in col is split with GetFieldTableName, so "<Doctor:Fax>" counts for a
        ' provider named "doctor"; with no match the result is False.
        For Each s In col
            If UCase(GetFieldTableName(s)) = UCase(UniqueName) Then
                Return True
            End If
        Next
    End Function


    Public Overridable Overloads Function containAny(ByVal doc As Document) As Boolean Implements IFieldProvider.containAny
        Dim _active As Boolean
        Dim sect As Section
        Dim head As HeaderFooter

        If containAny(doc, Nothing) Then
            Return True
        End If

        ' Only headers and footers that hold text fields are searched. Each is activated before
        ' the same search and deactivated in Finally, which also runs on the early Return.
        ' Exceptions are caught so the scan moves on to the next one.
        For Each sect In doc.TextControl.Sections
            For Each head In sect.HeadersAndFooters

                Try
                    _active = False
                    If head.TextFields.Count > 0 Then
                        head.Activate()
                        _active = True

                        If (containAny(doc, head)) Then Return True

                    End If
                Catch ex As Exception

                Finally
                    If _active AndAlso Not head Is Nothing Then head.Deactivate()
                End Try
            Next
        Next
        Return False
    End Function


    Public Property UniqueName() As String Implements IFieldProvider.UniqueName
        Get
            Return mUniqueName
        End Get
        Set(ByVal Value As String)

            mUniqueName = Value
        End Set
    End Property

    ''' <summary>
    ''' " &lt;Doctor:Phone&gt;" gives "Doctor"; text with no colon, or with the colon first, gives
    ''' "".
    ''' </summary>
    Public Shared Function GetFieldTableName(ByVal fld As String) As String

        Dim temp As String = Trim(fld).TrimStart("<")

        If temp.IndexOf(":") > 0 Then
            Return temp.Substring(0, temp.IndexOf(":"))
        Else
            Return ""
        End If


    End Function
    ''' <summary>
    ''' Also drops a trailing "&gt;", so "&lt;Doctor:Phone&gt;" gives "Phone"; without a colon the
    ''' whole stripped text is returned.
    ''' </summary>
    Public Shared Function GetFieldName(ByVal fld As String) As String
        Dim temp As String = Trim(fld).TrimStart("<")
        temp = temp.TrimEnd(">")

        If temp.IndexOf(":") > 0 Then
            Return temp.Substring(temp.IndexOf(":") + 1)
        Else
            Return temp
        End If


    End Function


End Class
