''' <summary>
''' Shows a dialog for filling in the document's user-defined fields and writes the entered values
''' into the document. The constructor wires the OK and Cancel buttons. Show lays out one label and
''' one input control per field across as many tabs as needed, then runs the dialog modally and
''' disposes it. Each field and its control point at each other through their Tag properties, which
''' is how clickOk finds the control for a field. OK writes each control's value as the field's
''' text, Cancel writes empty text to every field, and both then clear the Tag and TextField links.
''' </summary>
Public Class UserDefinedValManager
    ''' <summary>
    ''' Holds the same list object as the document's UserDefineds, so Tag changes made here are
    ''' visible through the document.
    ''' </summary>
    Private mItems As ArrayList
    Private mDoc As Document
    Private mFrm As frmUserDefinedVal
    ''' <summary>
    ''' Layout in pixels: labels sit at LABEL_LEFT, inputs at TEXT_LEFT, and rows are separated by
    ''' DELTA_TOP. Row heights are 24 for single-line inputs, 56 for multi-line boxes and 72 for
    ''' multi-select lists.
    ''' </summary>
    Private Const DELTA_TOP As Integer = 8
    Private Const START_TOP As Integer = 16
    Private Const SPACE_BOTTOM As Integer = 16
    Private Const LABEL_LEFT As Integer = 24
    Private Const TEXT_LEFT As Integer = 184
    Private Const LABEL_WIDTH As Integer = 160
    Private Const LABEL_HEIGHT As Integer = 24
    Private Const TEXT_WIDTH As Integer = 340
    Private Const DATE_WIDTH As Integer = 150
    Private Const CMB_WIDTH As Integer = 340
    Private Const TEXT_HEIGHT As Integer = 24
    Private Const TEXT_MULTI_HEIGHT As Integer = 56
    Private Const LIST_MULTI_HEIGHT As Integer = 72

    ''' <summary>
    ''' Takes the field list from the document and creates the form, attaching the button handlers
    ''' before Show can open it.
    ''' </summary>
    Public Sub New(ByVal vdoc As Document)
        mItems = vdoc.UserDefineds
        mDoc = vdoc
        mFrm = New frmUserDefinedVal
        addHandlers()
    End Sub

    ''' <summary>
    ''' Controls are built before ShowDialog, and the form is disposed once it closes, so a second
    ''' Show on the same manager would use a disposed form.
    ''' </summary>
    Public Sub Show()
        Dim nPages As Integer = setPages()
        mFrm.ShowDialog()
        mFrm.Dispose()
    End Sub

    Private Sub addHandlers()
        AddHandler mFrm.btnOk.Click, AddressOf clickOk
        AddHandler mFrm.btnCancel.Click, AddressOf clickCancel
    End Sub

    ''' <summary>
    ''' Adds one row per field, starting on TabPage1 and opening a new tab named "Fields N" when the
    ''' next row would not fit. nTextWidth holds the row height, not a width, and nHeight runs 16
    ''' above nTop, leaving that much spare at each page's bottom. Example: on a 200-pixel tab with
    ''' single-line rows (24 + 8 each), rows start at 16, 48, 80, 112 and 144; the sixth gives 192 +
    ''' 24 &gt; 200 and starts a new tab.
    ''' </summary>
    Private Function setPages() As Integer
        Dim nPages As Integer = 1
        Dim nMaxHeight As Integer = mFrm.TabPage1.Height
        Dim nHeight, nTop, nCurrentTop As Integer
        Dim tbPage As TabPage = mFrm.TabPage1
        Dim retTextBox As CustomControls.CTextBox
        Dim retDateTextBox As CustomControls.CDateTextBox
        Dim retLabel As System.Windows.Forms.Label
        Dim retCmb As ComboBox
        Dim nTextWidth As Integer
        nHeight = 32
        nTop = 16
        nCurrentTop = nHeight
        For Each item As TemplateField In mItems
            ' UserDefinedNotSelected fields get a multi-line box whatever their data type. This
            ' test must stay in step with the first branch below so the reserved height fits the
            ' control.
            If item.LetterFieldType = LetterFieldType.UserDefinedNotSelected _
                    OrElse item.DataType = FieldDataType.CharacterMultiLine Then
                nTextWidth = TEXT_MULTI_HEIGHT
            ElseIf item.DataType = FieldDataType.ListMulti Then
                nTextWidth = LIST_MULTI_HEIGHT
            Else
                nTextWidth = LABEL_HEIGHT
            End If

            ' A field taller than a whole tab still gets a fresh tab of its own and overflows it.
            If nHeight + nTextWidth > nMaxHeight Then
                nPages = nPages + 1
                nHeight = 32
                nTop = 16
                tbPage = New TabPage("Fields " & nPages)
                mFrm.tbMain.TabPages.Add(tbPage)
            End If

            If _
                    item.LetterFieldType = LetterFieldType.UserDefinedNotSelected _
                    OrElse item.DataType = FieldDataType.CharacterMultiLine Then
                retTextBox = New CustomControls.CTextBox()
                Dim nWidth As Integer
                ' Width follows the field length at 10 pixels per character, so MaxLength 20 gives
                ' 200; a MaxLength of 0 or less falls back to 340.
                If item.MaxLength > 0 Then
                    nWidth = item.MaxLength * 10
                Else
                    nWidth = 340
                End If
                retTextBox.Multiline = True
                retTextBox.Left = TEXT_LEFT
                retTextBox.Top = nTop
                retTextBox.Width = nWidth
                retTextBox.Height = TEXT_MULTI_HEIGHT
                ' The two-way Tag link lets clickOk read the value back for this field.
                retTextBox.Tag = item
                item.Tag = retTextBox
                Me.setDefaultText(retTextBox, item)

                tbPage.Controls.Add(retTextBox)

                ' Create a label for each control
                retLabel = New System.Windows.Forms.Label()
                retLabel.Text = item.DisplayName
                retLabel.Left = LABEL_LEFT
                retLabel.Top = nTop
                retLabel.Height = LABEL_HEIGHT
                retLabel.Width = LABEL_WIDTH
                tbPage.Controls.Add(retLabel)

            ElseIf item.DataType = FieldDataType.Character Then
                retTextBox = New CustomControls.CTextBox()
                Dim nWidth As Integer
                If item.MaxLength > 0 Then
                    nWidth = item.MaxLength * 10
                Else
                    nWidth = 340
                End If

                retTextBox.Multiline = True
                retTextBox.Left = TEXT_LEFT
                retTextBox.Top = nTop
                retTextBox.Width = nWidth
                retTextBox.Height = LABEL_HEIGHT
                retTextBox.Tag = item
                item.Tag = retTextBox
                Me.setDefaultText(retTextBox, item)
                tbPage.Controls.Add(retTextBox)

                ' Create a label for each control
                retLabel = New System.Windows.Forms.Label()
                retLabel.Text = item.DisplayName
                retLabel.Left = LABEL_LEFT
                retLabel.Top = nTop
                retLabel.Height = LABEL_HEIGHT
                retLabel.Width = LABEL_WIDTH

                tbPage.Controls.Add(retLabel)

            ElseIf item.DataType = FieldDataType.DateLong _
                    OrElse item.DataType = FieldDataType.DateShort Then

                ' Date fields get a fixed-width date box, and their default goes through
                ' setDefaultValue, which ignores text the box rejects.
                retDateTextBox = New CustomControls.CDateTextBox()
                retDateTextBox.Width = DATE_WIDTH
                retDateTextBox.Left = TEXT_LEFT
                retDateTextBox.Top = nTop
                retDateTextBox.Height = LABEL_HEIGHT
                retDateTextBox.Tag = item
                item.Tag = retDateTextBox
                Me.setDefaultValue(retDateTextBox, item)
                tbPage.Controls.Add(retDateTextBox)

                ' Create a label for each control
                retLabel = New System.Windows.Forms.Label()
                retLabel.Text = item.DisplayName
                retLabel.Left = LABEL_LEFT
                retLabel.Top = nTop
                retLabel.Height = LABEL_HEIGHT
                retLabel.Width = LABEL_WIDTH

                tbPage.Controls.Add(retLabel)

            ElseIf item.DataType = FieldDataType.List Then
                ' The list starts with a blank entry. An item ending in "^" is the preset choice:
                ' the caret is removed and its index kept. Example: items A, B^, C give entries
                ' blank, A, B, C with index 2 selected. With no marked item, index 0 (the blank)
                ' is selected, and a later marked item wins over an earlier one.
                retCmb = New ComboBox
                retCmb.Items.Add("")
                Dim x As Integer = 0, nSel As Integer = 0
                Dim s As String
                If item.ItemList IsNot Nothing Then
                    For Each item2 As Object In item.ItemList
                        s = item2
                        x = x + 1
                        If Trim(s).EndsWith("^") Then
                            retCmb.Items.Add(Trim(s).Substring(0, Trim(s).Length - 1))
                            nSel = x
                        Else
                            retCmb.Items.Add(s)
                        End If
                    Next
                End If
                retCmb.Left = TEXT_LEFT
                retCmb.Top = nTop
                retCmb.Height = LABEL_HEIGHT
                retCmb.Tag = item
                item.Tag = retCmb
                retCmb.Width = CMB_WIDTH
                retCmb.SelectedIndex = nSel
                ' A non-blank DefaultValue applied here replaces the preset selection made just
                ' above.
                Me.setDefaultText(retCmb, item)
                tbPage.Controls.Add(retCmb)

                ' Create a label for each control
                retLabel = New System.Windows.Forms.Label()
                retLabel.Text = item.DisplayName
                retLabel.Left = LABEL_LEFT
                retLabel.Top = nTop
                retLabel.Height = LABEL_HEIGHT
                retLabel.Width = LABEL_WIDTH

                tbPage.Controls.Add(retLabel)

            ElseIf item.DataType = FieldDataType.Number Then
                retTextBox = New CustomControls.CTextBox()
                Dim nWidth As Integer
                If item.MaxLength > 0 Then
                    nWidth = item.MaxLength * 10
                Else
                    nWidth = 340
                End If
                retTextBox.Multiline = True
                retTextBox.Left = TEXT_LEFT
                retTextBox.Top = nTop
                retTextBox.Width = nWidth
                retTextBox.Height = LABEL_HEIGHT
                retTextBox.Tag = item
                item.Tag = retTextBox
                retTextBox.NumericOnly = True
                Me.setDefaultText(retTextBox, item)

                tbPage.Controls.Add(retTextBox)

                ' Create a label for each control
                retLabel = New System.Windows.Forms.Label()
                retLabel.Text = item.DisplayName
                retLabel.Left = LABEL_LEFT
                retLabel.Top = nTop
                retLabel.Height = LABEL_HEIGHT
                retLabel.Width = LABEL_WIDTH
                tbPage.Controls.Add(retLabel)

            ElseIf item.DataType = FieldDataType.YesNo Then
                ' Yes/No fields offer a blank entry plus Yes and No, with no entry chosen unless a
                ' default is applied.
                retCmb = New ComboBox
                retCmb.Items.Add("")
                retCmb.Items.Add("Yes")
                retCmb.Items.Add("No")
                retCmb.Left = TEXT_LEFT
                retCmb.Top = nTop
                retCmb.Height = LABEL_HEIGHT
                retCmb.Tag = item
                item.Tag = retCmb
                retCmb.Width = CMB_WIDTH
                Me.setDefaultText(retCmb, item)
                tbPage.Controls.Add(retCmb)

                ' Create a label for each control
                retLabel = New System.Windows.Forms.Label()
                retLabel.Text = item.DisplayName
                retLabel.Left = LABEL_LEFT
                retLabel.Top = nTop
                retLabel.Height = LABEL_HEIGHT
                retLabel.Width = LABEL_WIDTH

                tbPage.Controls.Add(retLabel)
            ElseIf item.DataType = FieldDataType.ListMulti Then
                ' Built like the single list but in MultiSimple mode. SelectedIndex selects only
                ' the marked item, or the blank entry, and the user toggles further entries by
                ' clicking.
                Dim retList As ListBox
                retList = New ListBox
                retList.SelectionMode = SelectionMode.MultiSimple
                retList.Items.Add("")
                Dim x As Integer = 0, nSel As Integer = 0
                Dim s As String
                If item.ItemList IsNot Nothing Then
                    For Each item2 As Object In item.ItemList
                        s = item2
                        x = x + 1
                        If Trim(s).EndsWith("^") Then
                            retList.Items.Add(Trim(s).Substring(0, Trim(s).Length - 1))
                            nSel = x
                        Else
                            retList.Items.Add(s)
                        End If
                    Next
                End If
                retList.Left = TEXT_LEFT
                retList.Top = nTop
                retList.Height = LIST_MULTI_HEIGHT
                retList.Tag = item
                item.Tag = retList
                retList.Width = CMB_WIDTH
                retList.SelectedIndex = nSel
                Me.setDefaultText(retList, item)
                tbPage.Controls.Add(retList)

                ' Create a label for each control
                retLabel = New System.Windows.Forms.Label()
                retLabel.Text = item.DisplayName
                retLabel.Left = LABEL_LEFT
                retLabel.Top = nTop
                retLabel.Height = LABEL_HEIGHT
                retLabel.Width = LABEL_WIDTH

                tbPage.Controls.Add(retLabel)
            End If

            ' A field of any other data type gets no control but still advances the layout,
            ' leaving an empty row.
            nTop = nTop + nTextWidth + DELTA_TOP
            nHeight = nHeight + nTextWidth + DELTA_TOP
        Next
        Return nPages
    End Function

    ''' <summary>
    ''' Uses the field's DefaultValue as the control's text only when it is not blank, so a blank
    ''' default keeps any preset list selection.
    ''' </summary>
    Private Sub setDefaultText(ByVal txt As Control, ByVal tef As TemplateField)
        Dim bFound As Boolean = False
        Dim userdef As Object = tef.SaveValue
        If Trim(tef.DefaultValue) <> "" AndAlso bFound = False Then
            txt.Text = tef.DefaultValue
        End If
    End Sub
    ''' <summary>
    ''' Works like setDefaultText for date boxes, but any exception raised while setting the text is
    ''' swallowed and the box is left as it was.
    ''' </summary>
    Private Sub setDefaultValue(ByVal txt As CustomControls.CDateTextBox, ByVal tef As TemplateField)
        Dim bFound As Boolean = False
        Dim userdef As Object = tef.SaveValue
        If Trim(tef.DefaultValue) <> "" AndAlso bFound = False Then
            Try
                txt.Text = tef.DefaultValue
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Collects a text value for each field from its control and writes it into the document, then
    ''' closes the form. Fields with no control (Tag is Nothing) are written as empty text.
    ''' </summary>
    Private Sub clickOk(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For Each tef As TemplateField In mItems
            Dim txt As String = ""
            Dim dt As Date = Nothing
            If Not tef.Tag Is Nothing Then
                If TypeOf tef.Tag Is CustomControls.CDateTextBox Then
                    dt = CType(tef.Tag, CustomControls.CDateTextBox).Value
                    ' An unset date box returns the default Date, which leaves the text empty.
                    If dt <> CDate(Nothing) Then
                        If tef.DataType = FieldDataType.DateLong Then
                            ' Long dates are written as abbreviated weekday, comma, full month
                            ' name, day and four-digit year. The escaped slashes in the short
                            ' format stay literal whatever the culture's date separator is.
                            txt = dt.ToString("ddd',' MMMM dd yyyy")
                        Else
                            txt = dt.ToString("dd\/MM\/yyyy")
                        End If
                    End If
                ElseIf TypeOf tef.Tag Is ListBox Then
                    Dim cb As ListBox = CType(tef.Tag, ListBox)
                    Dim s As String
                    ' Selected entries are joined with ";" and the blank entry is skipped, so A
                    ' and C selected gives "A;C". No selection gives empty text.
                    For Each s1 As String In cb.SelectedItems
                        s = s1
                        If Not String.IsNullOrEmpty(s) Then
                            txt = txt + s + ";"
                        End If
                    Next
                    txt = txt.TrimEnd(";"c)
                Else
                    txt = CType(tef.Tag, Control).Text
                End If
            End If
            Me.setFieldText(tef, txt)
            ' Clearing the links leaves no field holding a control from the form that Show
            ' disposes.
            tef.Tag = Nothing
            tef.TextField = Nothing
        Next
        mFrm.Close()
    End Sub

    ''' <summary>
    ''' Writes empty text to every field, then clears the same links that clickOk clears.
    ''' </summary>
    Private Sub clickCancel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For Each tef As TemplateField In mItems
            Me.setFieldText(tef, "")
            tef.Tag = Nothing
            tef.TextField = Nothing
        Next
        mFrm.Close()
    End Sub

    ''' <summary>
    ''' Writes the text as rich text into the document's text control at the field's TextField,
    ''' passing the field's HeaderFooter setting. This is why clickOk and clickCancel reset
    ''' TextField only after calling it.
    ''' </summary>
    Private Sub setFieldText(ByVal item As TemplateField, ByVal text As String)
        BaseMerger.setText(mDoc.TextControl, item.TextField, text, TXTextControl.StringStreamType.RichTextFormat, item.HeaderFooter)
    End Sub

End Class
