' Fills merge fields in TX Text Control documents, and in plain strings, with data for one
' patient. BaseMerger drives the document pass. Merge loads the record once through the subclass's
' GetData. It then copies the text fields, hypertext links and document links into arrays and
' gives each array to loopItems, which uses IsMine and SetData to decide whether to fill or remove
' each field. The same pass then runs for every non-empty header and footer. Filling goes through
' ApplyRecord, which gets text from the field's own merger or from a column of the current row,
' and setText, which swaps the field for that text. ClinicalDetailsProvider registers the clinical
' field definitions and their shared mergers, and ClinicalDetailsMerger supplies the patient row
' that plain column fields read from.
Imports HWSCommon
Imports HWSCommon.DBFunction
Imports System.Text.RegularExpressions
Imports TXTextControl
''' <summary>
''' Subclasses supply GetData, DataRetrieved and HasData. The base class owns the walk over the
''' document and the choice between filling and removing each field.
''' </summary>
Public MustInherit Class BaseMerger


    Implements IFieldMerger
#Region "Declarations"
    ''' <summary>
    ''' Resolves a field's text to its TemplateField, and its UniqueName decides which fields IsMine
    ''' claims for this merger.
    ''' </summary>
    Protected mFieldProdider As IFieldProvider
    ''' <summary>
    ''' Backing field for MyRec. Assigning it directly skips the RecordSelected event that the
    ''' property raises.
    ''' </summary>
    Protected _myRec As DataRow
    ''' <summary>
    ''' Set to True by GetData implementations. SetData fills nothing while it is False.
    ''' </summary>
    Protected mDataRetrieved As Boolean = False
    Private mName As String
#End Region

#Region "Abstract methods and properties"
    Protected MustOverride Sub GetData(ByVal recs As RecordIDs, ByVal IsSuppress As Boolean)
    Protected MustOverride Property DataRetrieved() As Boolean
    Protected MustOverride Property HasData() As Boolean
#End Region

#Region "Overriddable methods"
    Public Event FindID As IFieldMerger.FindIDEventHandler Implements IFieldMerger.FindID
    Public Event RecordSelected As IFieldMerger.RecordSelectedEventHandler Implements IFieldMerger.RecordSelected

    Protected Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Protected Overridable Sub OnFindID(ByVal data As returndata)
        RaiseEvent FindID(Me, data)
    End Sub

#End Region


    Public Sub New(ByVal fp As IFieldProvider)
        mFieldProdider = fp
    End Sub

#Region "Properties"
    ''' <summary>
    ''' The setter raises RecordSelected on every assignment, including Nothing and reassigning the
    ''' same row.
    ''' </summary>
    Protected Property MyRec() As DataRow
        Get
            Return _myRec
        End Get
        Set(ByVal v As DataRow)
            _myRec = v
            RaiseEvent RecordSelected(Me, v)
        End Set
    End Property
    Private _myRecObj As Object
    ''' <summary>
    ''' When this is set, ApplyRecord passes it to field mergers instead of MyRec. GetFieldString
    ''' still reads only MyRec.
    ''' </summary>
    Protected Property MyRecObj() As Object
        Get
            Return _myRecObj
        End Get
        Set(ByVal value As Object)
            _myRecObj = value
            RaiseEvent RecordSelected(Me, value)
        End Set
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Keeps only rows whose DTSelected is True. The index advances only when a row is kept,
    ''' because Remove shifts the later rows down. For rows True, False, True: i goes 0 to 1, the
    ''' False row is removed, and the last row then sits at index 1 and is kept.
    ''' </summary>
    Protected Sub removeNonSelected(ByVal dt As DataTable)
        Dim i As Integer = 0
        Dim dr As DataRow
        While i < dt.Rows.Count
            dr = dt.Rows(i)
            If dr.IsNull("DTSelected") OrElse dr("DTSelected") = False Then
                dt.Rows.Remove(dr)
            Else
                i += 1
            End If
        End While
    End Sub
#End Region

#Region "Shared methods"

    ''' <summary>
    ''' Replaces the field tf with text loaded in the given format, either in the main body or, when
    ''' hf is given, through the header or footer's own selection. Nothing happens when tf is
    ''' Nothing. Blank text still removes the field, leaving nothing in its place.
    ''' </summary>
    Public Shared Sub setText(ByVal ctrl As TextControl, ByVal tf As TextField, _
                            ByVal text As String, ByVal type As TXTextControl.StringStreamType, _
                            ByVal hf As HeaderFooter)
        If Not tf Is Nothing Then
            If hf Is Nothing Then
                ' A zero-length selection one before the field's Start marks where the loaded text
                ' will go once the field itself is removed.
                ctrl.Selection.Start = tf.Start - 1
                ctrl.Selection.Length = 0
                ctrl.InsertionMode = TXTextControl.InsertionMode.Overwrite
                ctrl.TextFields.Remove(tf)
                ' The parameterless GetItem returns the table at the current input position, or
                ' Nothing when the position is outside a table.
                Dim tbl As TXTextControl.Table = ctrl.Tables.GetItem()
                If Not tbl Is Nothing Then
                    If type = TXTextControl.StringStreamType.RichTextFormat Then
                        ' The lazy match removes each run from \trowd up to the nearest following
                        ' \trpaddfb3, dropping the row definitions before the cell markup is
                        ' rewritten.
                        Dim strRegEx As String = "\\trowd(.*?)\\trpaddfb3"
                        Dim regExp As New Regex(strRegEx)
                        text = regExp.Replace(text, "")
                        text = text.Replace("\intbl", "")
                        text = text.Replace("\row", "\par")
                        ' This must come before the \cell replacement. Otherwise "\cellx2000"
                        ' would first become "\tabx2000" and no longer match. Together these steps
                        ' turn each row into a paragraph with tab-separated cells, so no table is
                        ' inserted inside the existing one.
                        text = text.Replace("\cellx", "\tx")
                        text = text.Replace("\cell", "\tab")
                        text = text.Replace("\pard", "")
                    End If
                End If
                ' Trim makes text made only of spaces count as empty, so no load is attempted.
                If Not Trim(text) = "" Then
                    ctrl.Selection.Load(text, type)
                End If
            Else
                ' The header/footer path skips both the table flattening and the change of
                ' insertion mode.
                hf.Selection.Start = tf.Start - 1
                hf.Selection.Length = 0
                hf.TextFields.Remove(tf)
                If Not Trim(text) = "" Then
                    hf.Selection.Load(text, type)
                End If
            End If
        End If
    End Sub
#End Region

#Region "more protected methods"
    ''' <summary>
    ''' Opens an RTF group with a colour table but leaves the outer \rtf1 group open, so a caller
    ''' appends the body and its closing brace.
    ''' </summary>
    Protected Function getrtfheader() As String
        Return "{\rtf1{{\colortbl;\red0\green0\blue0;\red255\green255\blue255;\red180\green0\blue0;\red0\green180\blue0;\red0\green0\blue180;\red0\green0\blue0;\red0\green0\blue0;}} "
    End Function
#End Region

#Region "Set Data"

    ''' <summary>
    ''' Returns True whenever a TemplateField is given and False otherwise. The field is always
    ''' replaced once text is obtained.
    ''' </summary>
    Protected Overridable Function ApplyRecord(ByVal doc As Document, ByVal rec As DataRow, _
            ByVal tf As TXTextControl.TextField, ByVal tef As TemplateField, ByVal hf As HeaderFooter) As Boolean
        Dim result As Boolean = False
        Dim isRtf As Boolean = False
        Dim text As String
        tf.Editable = True
        If Not tef Is Nothing Then
            If Not tef.FieldMerger Is Nothing Then
                ' A field with its own merger gets its text from that merger, which also sets
                ' isRtf through the ByRef argument. MyRecObj takes precedence over MyRec as the
                ' record handed over.
                If Not MyRecObj Is Nothing Then
                    text = tef.FieldMerger.GetText(MyRecObj, isRtf, Me, tef)
                Else
                    text = tef.FieldMerger.GetText(MyRec, isRtf, Me, tef)
                End If
            Else
                ' Fields without a merger read one column of MyRec through GetFieldString, which
                ' always yields plain text.
                isRtf = False
                text = GetFieldString(tef)
            End If
            result = True

            ' Casing is applied only to plain text. RTF from a field merger is loaded exactly as
            ' returned.
            If Not isRtf Then

                text = ConvertCasing(text, tef.Casing)
                setText(doc.TextControl, tf, text, TXTextControl.StringStreamType.PlainText, hf)
            Else
                setText(doc.TextControl, tf, text, TXTextControl.StringStreamType.RichTextFormat, hf)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' A False result makes loopItems remove the field from the document. This happens for blank
    ''' field text, for fields the provider does not know, and before data has been retrieved.
    ''' </summary>
    Protected Overridable Function SetData(ByVal doc As Document, ByVal tf As TXTextControl.TextField, ByVal hf As HeaderFooter) As Boolean
        If Not Trim(tf.Text) = "" Then
            Dim tefld As TemplateField
            tefld = mFieldProdider.getByTextField(tf)
            If Not tefld Is Nothing Then
                tefld.TextField = tf

                If Not tefld Is Nothing AndAlso DataRetrieved Then
                    If HasData Then
                        ' HasData being True means a record exists, so the field is filled from it
                        ' immediately.
                        Return ApplyRecord(doc, MyRec, tf, tefld, hf)
                    Else
                        ' With no record, user-defined fields are not removed. They are queued on
                        ' doc.UserDefineds along with their text field and header/footer so that
                        ' values can be supplied for them later.
                        If tefld.LetterFieldType = LetterFieldType.UserDefinedNotSelected Or tefld.LetterFieldType = LetterFieldType.UserDefined Then
                            tefld.TextField = tf
                            tefld.HeaderFooter = hf
                            doc.UserDefineds.Add(tefld)
                            Return True
                        End If
                    End If
                End If
            End If
        End If
        Return False
    End Function
#End Region

#Region "civi version"
    ''' <summary>
    ''' Returns an empty string when the field names no column, when there is no current row, or
    ''' when the column is DB null.
    ''' </summary>
    Public Overridable Function GetFieldString(ByVal tef As TemplateField) As String
        If Not Trim(tef.DBFieldName) = "" AndAlso Not MyRec Is Nothing AndAlso Not MyRec.IsNull(tef.DBFieldName) Then
            If tef.DataType = FieldDataType.DateShort Then
                ' The escaped slash is written as a literal "/" whatever the culture's date
                ' separator, and day and month always take two digits.
                Return DirectCast(MyRec(tef.DBFieldName), Date).ToString("dd\/MM\/yyyy")
            ElseIf tef.DataType = FieldDataType.DateLong Then
                ' Gives the abbreviated day name, a comma, the full month name, a two-digit day
                ' and a four-digit year, all in the current culture.
                Return DirectCast(MyRec(tef.DBFieldName), Date).ToString("ddd',' MMMM dd yyyy")
            ElseIf tef.DataType = FieldDataType.Time Then
                ' A TIME column comes back as a TimeSpan, which DBToDate turns into a time of day.
                Return DBToDate(MyRec(tef.DBFieldName)).ToString("HH:mm")
            Else
                ' Every other data type is converted with ToString and then passed through
                ' DBtoString.
                Return DBtoString(MyRec(tef.DBFieldName).ToString)
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' This is the string-based counterpart of the document SetData. Unknown field text leaves
    ''' content unchanged, and a field's own FieldMerger is not consulted, so only direct column
    ''' values are substituted.
    ''' </summary>
    Protected Overridable Function SetData(ByVal content As String, ByVal text As String) As String
        Dim data As String
        Dim tefld As TemplateField
        tefld = mFieldProdider.getByTextField(text)
        If tefld Is Nothing Then
            Return content
        End If
        data = GetFieldString(tefld)
        data = ConvertCasing(data, tefld.Casing)
        ' String.Replace substitutes every occurrence of the field text, so a field repeated in
        ' the content is filled everywhere.
        content = content.Replace(text, data)
        Return content
    End Function



#End Region


    Protected Overridable Function IsMine(ByVal tf As TXTextControl.TextField) As Boolean
        Return IsMine(tf.Text)
    End Function

    ''' <summary>
    ''' Claims a field when the table-name part of its text matches the provider's UniqueName after
    ''' trimming, ignoring case. Blank text is never claimed.
    ''' </summary>
    Protected Overridable Function IsMine(ByVal text As String) As Boolean
        If IsBlank(text) OrElse UCase(Trim(FieldProviderAdapter.GetFieldTableName(text))) <> UCase(mFieldProdider.UniqueName) Then
            Return False
        End If
        Return True
    End Function
#Region "Loop Items"
    ''' <summary>
    ''' Works on an array copied from the collection, so removing fields from the live collection
    ''' does not skip or shift the remaining entries. Nothing entries and fields other mergers own
    ''' are left alone.
    ''' </summary>
    Public Overridable Function loopItems(ByVal doc As Document, ByVal textFields() As TextField, ByVal coll As TextFieldCollectionBase, ByVal hf As TXTextControl.HeaderFooter) As Object
        Dim j As Integer = 0
        Dim result As Boolean = False
        While j < textFields.Length
            Dim tf As TXTextControl.TextField = textFields(j)
            If Not tf Is Nothing AndAlso IsMine(tf) Then
                result = False
                result = SetData(doc, tf, hf)
                If Not result Then
                    ' A field is removed through the collection type it came from. Hypertext and
                    ' document links need their specific type cast for Remove.
                    If TypeOf coll Is TXTextControl.TextFieldCollection Then
                        DirectCast(coll, TXTextControl.TextFieldCollection).Remove(tf)
                    ElseIf TypeOf coll Is TXTextControl.DocumentLinkCollection Then
                        DirectCast(coll, TXTextControl.DocumentLinkCollection).Remove(DirectCast(tf, TXTextControl.DocumentLink))
                    ElseIf TypeOf coll Is TXTextControl.HypertextLinkCollection Then
                        DirectCast(coll, TXTextControl.HypertextLinkCollection).Remove(DirectCast(tf, TXTextControl.HypertextLink))
                    End If
                End If
            End If
            j += 1
        End While
    End Function
#End Region
#Region "interface"
    Public Function Merge(ByVal doc As Document, Optional ByVal headFoot As TXTextControl.HeaderFooter = Nothing) As Boolean Implements IFieldMerger.Merge
        ' GetData runs only on the top-level call. The recursive calls for headers and footers
        ' reuse the record already loaded.
        If headFoot Is Nothing Then
            GetData(doc.RecordIDs, doc.IsSuppress)
        End If
        Dim i As Integer = 0
        Dim result As Boolean = False


        Dim enumTableField As IEnumerator
        enumTableField = doc.TextControl.TextFields.GetEnumerator()
        ' A VB array bound is the highest index, so the array has Count+1 slots and the last stays
        ' Nothing, which loopItems skips with its null check.
        Dim arr(doc.TextControl.TextFields.Count) As TXTextControl.TextField
        doc.TextControl.TextFields.CopyTo(arr, 0)
        Me.loopItems(doc, arr, doc.TextControl.TextFields, headFoot)

        i = 0

        arr = New TXTextControl.TextField(doc.TextControl.HypertextLinks.Count) {}
        doc.TextControl.HypertextLinks.CopyTo(arr, 0)
        Me.loopItems(doc, arr, doc.TextControl.HypertextLinks, headFoot)

        i = 0

        arr = New TXTextControl.TextField(doc.TextControl.DocumentLinks.Count) {}
        doc.TextControl.DocumentLinks.CopyTo(arr, 0)
        Me.loopItems(doc, arr, doc.TextControl.DocumentLinks, headFoot)

        ' After the body, each section's headers and footers are activated one at a time and
        ' merged only if they contain characters.
        If headFoot Is Nothing Then


            Dim sect As Section
            Dim hf As HeaderFooter
            Dim enumSec As IEnumerator
            Dim enumhf As IEnumerator
            enumSec = doc.TextControl.Sections.GetEnumerator()
            While enumSec.MoveNext()
                sect = DirectCast(enumSec.Current, TXTextControl.Section)

                enumhf = sect.HeadersAndFooters.GetEnumerator()
                While enumhf.MoveNext()
                    hf = DirectCast(enumhf.Current, TXTextControl.HeaderFooter)
                    ' Any exception raised while merging one header or footer is swallowed, so the
                    ' remaining ones are still processed. Finally always deactivates the one that
                    ' was activated.
                    Try
                        hf.Activate()
                        If hf.TextChars.Count > 0 Then
                            ' The recursive call reruns the three field passes with hf passed
                            ' down, so setText edits through the header or footer's selection, and
                            ' it skips both GetData and this header/footer loop.
                            Merge(doc, hf)
                        End If
                    Catch ex As Exception
                    Finally
                        If Not hf Is Nothing Then
                            hf.Deactivate()
                        End If
                    End Try
                End While
            End While
        End If

        Return result
    End Function


    Public Function GetText(ByVal fld As DisplayField) As String Implements IFieldMerger.GetText
    End Function


    ''' <summary>
    ''' When a row is given, it becomes the current record directly and GetData is not called.
    ''' Otherwise data is loaded with IsSuppress set to True.
    ''' </summary>
    Public Function Merge(ByVal content As String, ByVal txtflds As Microsoft.VisualBasic.Collection, ByVal recids As RecordIDs, Optional ByVal row As DataRow = Nothing) As String Implements IFieldMerger.Merge
        If row Is Nothing Then
            GetData(recids, True)
        Else
            MyRec = row
        End If
        Dim txtField As String
        ' A VB Collection is indexed from 1, so the loop runs from 1 to Count.
        For i As Integer = 1 To txtflds.Count
            txtField = CType(txtflds(i), String)
            If IsMine(txtField) Then
                content = SetData(content, txtField)
            End If
        Next
        Return content
    End Function
#End Region
End Class
''' <summary>
''' Defines the clinical fields offered under one provider. Each field either points at a shared
''' merger that builds its text or names a patient column.
''' </summary>
Public Class ClinicalDetailsProvider
    Inherits FieldProviderAdapter
#Region "decalrations"
    Private currRx As CurrentRxList
    Private pastRx As PastRxList
    Private allergy As AllergyList
    Private famHist As FamilyHistoryList
    Private medHist As MedicalHistoryList
    Private paps As PapSmearList
    Private tobal As TobAlcoMerger
    Private ante As AntenatalMerger


#End Region

    Public Sub New()
        MyBase.New("Clinical Details")
    End Sub
#Region "TemplatedTextEditor"
    ''' <summary>
    ''' The reset calls need loadFields to have run first, because the list mergers are Nothing
    ''' until it creates them. Each call returns a fresh ClinicalDetailsMerger tied to this
    ''' provider.
    ''' </summary>
    Protected Overrides Function getMerger() As IFieldMerger
        currRx.reset()
        pastRx.reset()
        allergy.reset()
        famHist.reset()
        medHist.reset()
        paps.reset()
        tobal.reset()
        ante.reset()

        Return New ClinicalDetailsMerger(Me)

    End Function

    ''' <summary>
    ''' Mergers are created only when missing, so later loads reuse the same instances and getMerger
    ''' can reset them between merges.
    ''' </summary>
    Protected Overrides Sub loadFields()
        If currRx Is Nothing Then currRx = New CurrentRxList
        If pastRx Is Nothing Then pastRx = New PastRxList
        If allergy Is Nothing Then allergy = New AllergyList
        If famHist Is Nothing Then famHist = New FamilyHistoryList
        If medHist Is Nothing Then medHist = New MedicalHistoryList
        If paps Is Nothing Then paps = New PapSmearList
        If tobal Is Nothing Then tobal = New TobAlcoMerger
        If ante Is Nothing Then ante = New AntenatalMerger

        Dim tlfd As DisplayField

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Alcohol"
        tlfd.UniqueProviderName = UniqueName
        ' Alcohol, Smoking and Smoking Quitting Stage all share this one merger. ApplyRecord
        ' passes the TemplateField to GetText, and that argument is what lets the merger tell
        ' these fields apart.
        tlfd.FieldMerger = tobal
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.SummaryLink

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Allergies"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = allergy
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Antenatal History"
        tlfd.UniqueProviderName = UniqueName
        ' Nine display fields share this single antenatal merger, from Antenatal History to
        ' Pregnancy Pathology Results.
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Antenatal Visits"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Current Pregnancy"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "EDC"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Family History"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = famHist
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Gravida"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "History List"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = medHist
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "LNMP"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Measurement

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Measurements"
        tlfd.UniqueProviderName = UniqueName
        ' Unlike the other mergers, this one is created anew on each load and is not reset in
        ' getMerger.
        tlfd.FieldMerger = New MeasurementMerger
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Medication List"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = currRx
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Pap Smears"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = paps
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Parity"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Past Obstetric History"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Pregnancy Pathology Results"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = ante
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Prescription List"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = pastRx
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Smoking"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = tobal
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        tlfd.DBFieldName = ""
        tlfd.DisplayName = "Smoking Quitting Stage"
        tlfd.UniqueProviderName = UniqueName
        tlfd.FieldMerger = tobal
        FieldHash.Add(tlfd.DisplayName, tlfd)

        tlfd = New DisplayField

        tlfd.LetterFieldType = LetterFieldType.Normal

        tlfd.DataType = FieldDataType.Character
        tlfd.DBDataType = DBDataType.Complex
        ' This is the only field here without a merger. ApplyRecord falls back to GetFieldString,
        ' which reads this column from the patient row that ClinicalDetailsMerger fetches.
        tlfd.DBFieldName = "PATIENT_SOCIAL_HISTORY"
        tlfd.DisplayName = "Social History"
        tlfd.UniqueProviderName = UniqueName
        FieldHash.Add(tlfd.DisplayName, tlfd)

    End Sub


    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function
    ''' <summary>
    ''' Scans FieldList for the first field whose DisplayName equals the name part of the text and
    ''' returns its template field. It returns Nothing when none matches.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField
        Dim tlfd As DisplayField

        For Each tlfd In FieldList

            If tlfd.DisplayName = GetFieldName(text) Then
                Dim tf As TemplateField = tlfd.GetTemplateField()
                Return (tf)
            End If
        Next

        Return Nothing


    End Function

#End Region


End Class
''' <summary>
''' Loads the patient row that column-based fields read from. The list mergers are given that row
''' through ApplyRecord.
''' </summary>
Public Class ClinicalDetailsMerger
    Inherits BaseMerger

#Region "declarations"
    ''' <summary>
    ''' Stays 0 when no positive patient id is found, and in that case no record is fetched.
    ''' </summary>
    Private patientId As Integer = 0
#End Region

    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub


    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal value As Boolean)
            mDataRetrieved = value
        End Set
    End Property

    ''' <summary>
    ''' The DataRetrieved guard means the ids are read once per merger instance. Later Merge calls
    ''' reuse the first result even if they pass different record ids.
    ''' </summary>
    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        If Not DataRetrieved Then
            Dim recid As RecordID

            ' If several patient ids are present, the last one wins.
            For Each recid In recids
                If recid.RecordIDType = RecordIdType.PatientId Then
                    patientId = recid.Value
                End If
            Next

            If patientId <= 0 Then
            End If

            If patientId > 0 Then
                fetchRecord()
            End If

        End If
        ' The flag is set even when nothing was fetched, so a missing patient is not looked up
        ' again and SetData then takes its no-data path.
        mDataRetrieved = True

    End Sub

    ''' <summary>
    ''' True only when fetchRecord found a row. Without one, SetData keeps only user-defined fields.
    ''' </summary>
    Protected Overrides Property HasData() As Boolean
        Get
            Return (MyRec IsNot Nothing)
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property


    Private Sub fetchRecord()
        ' patientId is an Integer, so the concatenation yields a numeric literal. Zero rows leave
        ' MyRec Nothing, and with several rows only the first is used.
        Dim d As DataTable = getDataTable("select * from patient where patient_id = " & patientId)
        If d.Rows.Count > 0 Then
            MyRec = d.Rows(0)
        End If

    End Sub
End Class
