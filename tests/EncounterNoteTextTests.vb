Imports Xunit

''' <summary>
''' The note stylesheets (AllDataObjects.encplain.xslt and encrtf.xslt, embedded in the library) as
''' EncounterTextManager runs them over a note's examination XML.
''' </summary>
Public Class EncounterNoteTextTests
    ''' <summary>
    ''' The respiratory section holds two findings and an image element, and the cvs section holds a
    ''' symptom with attributes. The tests expect examrs to become "Respiratory Examination", cvs to
    ''' keep its tag name, each attribute to be written as "name: value", and the dbimg element to
    ''' be left out.
    ''' </summary>
    Private Const NoteXml As String = "<encnote><examrs><respiratoryrate>18</respiratoryrate>" & _
        "<wheezesnotes>bilateral {exp}</wheezesnotes><dbimg>RS_F1.jpeg</dbimg></examrs>" & _
        "<cvs><symptom code=""12"" name=""Chest pain"" diagnosis=""Yes"" severity=""Mild""></symptom></cvs></encnote>"
    ''' <summary>
    ''' When the XML is parsed, each &amp;amp;amp; becomes &amp;amp;, so the element's text is
    ''' &amp;amp;quot;a&amp;amp;apos;.
    ''' </summary>
    Private Const EscapedNoteXml As String = "<encnote><examrs><wheezesnotes>&amp;amp;quot;a&amp;amp;apos;</wheezesnotes></examrs></encnote>"

    <Fact>
    Public Sub PlainTextGivesATitleASectionAndALineAFindingWithoutImages()
        Dim note As New EncounterNote
        note.XML = NoteXml
        Dim text As String = New EncounterTextManager().getPlainXSLSystemText(note)
        Assert.Equal("Respiratory Examination" & vbCrLf & _
                     "respiratoryrate: 18" & vbCrLf & _
                     "wheezesnotes: bilateral {exp}" & vbCrLf & _
                     "cvs" & vbCrLf & _
                     "Chest pain: diagnosis: Yes, severity: Mild" & vbCrLf, text)

        ' One level of escaping is undone: "&amp;quot;" gives "&quot;", not a quote mark.
        note.XML = EscapedNoteXml
        Assert.Equal("Respiratory Examination" & vbCrLf & "wheezesnotes: &quot;a&apos;" & vbCrLf, _
                     New EncounterTextManager().getPlainXSLSystemText(note))
    End Sub

    <Fact>
    Public Sub RtfBoldsTheTitlesAndEscapesBraces()
        Dim note As New EncounterNote
        note.XML = NoteXml
        Dim text As String = New EncounterTextManager().getXSLSystemText(note)
        ' In RTF each title sits between \b and \b0, and each line ends with "\par " and a space.
        ' Literal braces become \{ and \}, because a bare brace would open or close an RTF group.
        Assert.Equal("\b Respiratory Examination\b0 \par respiratoryrate: 18 \par " & _
                     "wheezesnotes: bilateral \{exp\} \par \b cvs\b0 \par " & _
                     "Chest pain: diagnosis: Yes, severity: Mild \par ", text)

        note.XML = EscapedNoteXml
        ' The doubly escaped input leaves the same entities in the output as the plain-text form
        ' does.
        Assert.Equal("\b Respiratory Examination\b0 \par wheezesnotes: &quot;a&apos; \par ", _
                     New EncounterTextManager().getXSLSystemText(note))
    End Sub
End Class
