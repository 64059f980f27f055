Imports System.Windows.Forms
Imports TXTextControl
Imports Xunit

''' <summary>
''' A letter with user-defined fields: merging it opens the values dialog (frmUserDefinedVal through
''' UserDefinedValManager), which the test fills in and confirms as a user would; the typed values
''' take the fields' places in the text.
''' </summary>
<Collection("Database")>
Public Class UserDefinedValTests

    <Fact>
    Public Sub MergeAsksForTheUserDefinedValuesAndWritesTheTypedOnes()
        ' The letter holds two user-defined fields. The first offers the default "Review", and the
        ' second offers the choices Red and Blue.
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        tmp.setContent("{\rtf1\ansi{\fonttbl{\f0 Arial;}}Reason: " & _
            "{\field{\*\fldinst HYPERLINK ""CUSTOM#|C|30||6|Review""}{\fldrslt <Reason>}}, colour " & _
            "{\field{\*\fldinst HYPERLINK ""CUSTOM#|L|||0|Red|Blue|""}{\fldrslt <Colour>}}.\par}")
        Dim tx As New TextControl
        Dim doc As LetterDocument = LetterDocument.LoadLetterFromTemplate(tx, tmp, Nothing, False)

        Dim seen As New List(Of String)
        ' Merge does not return until the values dialog is closed, so the dialog is driven from a
        ' timer. The timer's ticks run on the message loop while the dialog is open.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim frm As Form = Application.OpenForms.OfType(Of frmUserDefinedVal)().FirstOrDefault()
                                   ' Ticks that fire before the dialog opens do nothing and wait
                                   ' for the next one.
                                   If frm Is Nothing Then Return
                                   ' The timer is stopped before filling in the form so a later
                                   ' tick cannot fill it again.
                                   timer.Stop()
                                   For Each c As Control In AllControls(frm)
                                       ' Only text boxes tagged with a TemplateField are value
                                       ' inputs. Their starting text, the field's default, is
                                       ' recorded before it is overwritten.
                                       If TypeOf c Is TextBox AndAlso TypeOf c.Tag Is TemplateField Then
                                           seen.Add(c.Text)
                                           c.Text = "Chest pain"
                                       ElseIf TypeOf c Is ComboBox Then
                                           CType(c, ComboBox).SelectedItem = "Blue"
                                       End If
                                   Next
                                   ' Find searches nested controls too. The form is then closed if
                                   ' OK left it open, so that Merge can return.
                                   CType(frm.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                   If Not frm.IsDisposed Then frm.Close()
                               End Sub
        timer.Start()
        doc.Merge()
        timer.Dispose()

        ' Only the text field shows a default, so exactly one value is seen.
        Assert.Equal({"Review"}, seen)
        ' Both fields are replaced by the typed values, and the trailing CRLF comes from the RTF
        ' paragraph mark.
        Assert.Equal("Reason: Chest pain, colour Blue." & vbCrLf, tx.Text)
    End Sub

    <Fact>
    Public Sub AUserDefinedFieldWithNoDefaultGoesIntoTheLetterAndReadsBack()
        Dim fld As New TemplateField
        fld.LetterFieldType = LetterFieldType.UserDefined
        fld.DataType = FieldDataType.Character
        fld.FieldText = "<Reason>"
        fld.MaxLength = 30
        ' The field is turned into a hypertext link. It is then parsed back from the link's text
        ' and target, so the round trip must keep the type and length.
        Dim link As HypertextLink = CType(fld.GetField(), HypertextLink)
        Dim back As TemplateField = TemplateField.getCustomByFieldText(link.Text, link.Target)
        Assert.Equal(FieldDataType.Character, back.DataType)
        Assert.Equal(30, back.MaxLength)
        Assert.Equal("", back.DefaultValue)
    End Sub

    ''' <summary>
    ''' Walks the control tree depth first, adding each parent before its children, so inputs inside
    ''' panels are reached too.
    ''' </summary>
    Private Shared Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function

End Class
