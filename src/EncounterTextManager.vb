' Builds the display text for one encounter note in two forms: RTF fragments for a rich text view,
' and plain text with CRLF line breaks. Each public entry point joins, in a fixed order, the
' output of private section builders: staff and date, coded problems, note body, measurements,
' prescriptions, pathology, radiology, vaccines, obstetrics, recalls, documents and annotations.
' Structured data stored as XML on the note is rendered through XSLT stylesheets embedded in the
' assembly. The RTF stylesheet is compiled once per instance and cached. SOAP notes place the
' system events inside their Plan section, while other notes append them after the note body.
Option Explicit On 
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Reflection
Imports System.Windows.Forms
Imports CustomControls
Imports HWSCommon
Imports System.Data
Imports System.Data.OleDb
Public Class EncounterTextManager

    ''' <summary>
    ''' Scratch list of prescription keys (drug code plus "M" or "P"). It is shared by both
    ''' prescription builders and cleared at the start of each, so its contents only reflect the
    ''' most recent call.
    ''' </summary>
    Dim adds As ArrayList = New ArrayList
    ''' <summary>
    ''' Collects document names in getDocPlainText; nothing here ever clears it.
    ''' </summary>
    Dim docs As ArrayList = New ArrayList
    ''' <summary>
    ''' Compiled RTF stylesheet, loaded lazily by getXSL on its first call and reused by later calls
    ''' on the same instance.
    ''' </summary>
    Private xslRtf As System.Xml.Xsl.XslTransform
    ''' <summary>
    ''' One RichTextBox shared by every instance. FormatForExam pastes a bitmap into it to obtain
    ''' the RTF \pict group, then clears it.
    ''' </summary>
    Private Shared r As New RichTextBox
    ''' <summary>
    ''' When True, FormatForExam returns its input untouched and no image work is done. Being
    ''' Shared, the flag affects all instances at once.
    ''' </summary>
    Public Shared SkipImage As Boolean = False
    ''' <summary>
    ''' Opens an RTF document group without a color table. Callers must add the matching closing "}"
    ''' themselves.
    ''' </summary>
    Public Shared Function getheader() As String
        getheader = "{\rtf1 \pard "
    End Function
    ''' <summary>
    ''' Opens an RTF group with a color table. Index 0 is the automatic entry, so \cf1 is black,
    ''' \cf3 is (180,0,0), \cf4 is (0,180,0) and \cf5 is (0,0,180). The \cf6 and \cf7 entries are
    ''' black as well. The default font size is set to 8 points (\fs16 counts half-points).
    ''' </summary>
    Private Function getcolorheader() As String
        getcolorheader = "{\rtf1{\colortbl;\red0\green0\blue0;\red255\green255\blue255;\red180\green0\blue0;\red0\green180\blue0;\red0\green0\blue180;\red0\green0\blue0;\red0\green0\blue0;}\fs16 \pard "
    End Function
    ''' <summary>
    ''' Returns a complete RTF document holding only the date, the staff line and the coded
    ''' problems. The hline and incHeadFoot parameters are accepted but not used.
    ''' </summary>
    Public Function getRTFTopText(ByVal enc As AllDataObjects.EncounterNote, Optional ByVal hline As Boolean = True, Optional ByVal incHeadFoot As Boolean = False) As String
        Dim outstr As String = ""
        outstr = getheader()
        outstr += getDetailText(enc)
        outstr += getProblemListText(enc)
        ' Two closing braces are needed: one for the "{\pard" group that getDetailText opens, and
        ' one for the "{\rtf1" group from getheader.
        outstr += "}}"
        getRTFTopText = outstr
    End Function
    ''' <summary>
    ''' Returns a complete RTF document for everything that follows the note body. It uses the
    ''' color-table header so the \cf indices in the section builders resolve to the colors defined
    ''' there. For SOAP notes, measurements and system events are left out, because getNotesText
    ''' already places them in the Plan section.
    ''' </summary>
    Public Function getRTFBottomText(ByVal enc As AllDataObjects.EncounterNote, Optional ByVal hline As Boolean = True, Optional ByVal incHeadFoot As Boolean = False) As String
        Dim outstr As String = ""
        outstr = getcolorheader()
        If Not enc.IsSoap Then
            outstr += CStr(getMeasurementText(enc))
            outstr += getXSLSystemText(enc, False)
            outstr = FormatForPicture(enc, outstr)
        End If
        outstr += getDocSeenText(enc)
        outstr += getAnnotation(enc)
        If hline Then
            outstr += CStr(getHline())
        End If
        outstr += "}"
        getRTFBottomText = outstr
    End Function
    ''' <summary>
    ''' Returns only the note body as RTF. When getNotesText yields plain paragraphs, they are
    ''' wrapped in a header and closing brace to form a full document.
    ''' </summary>
    Public Function getRTFNotesText(ByVal enc As AllDataObjects.EncounterNote, Optional ByVal hline As Boolean = True, Optional ByVal incHeadFoot As Boolean = False) As String
        Dim outstr As String = ""
        outstr += getNotesText(enc)
        ' A stored RTF note that already starts with "{\rtf" is passed through as is, so it is not
        ' nested inside a second document group.
        If Not Trim(outstr).StartsWith("{\rtf") Then
            outstr = getheader() & outstr & "}"
        End If
        getRTFNotesText = outstr
    End Function
    ''' <summary>
    ''' Builds the full note as one RTF string. The section order is: details, problems, body, then
    ''' (for non-SOAP notes only) measurements and system events, then documents, annotations and
    ''' the optional rule.
    ''' </summary>
    Public Function getRTF(ByVal enc As AllDataObjects.EncounterNote, Optional ByVal hline As Boolean = True, Optional ByVal incHeadFoot As Boolean = False) As String
        Dim outstr As String = ""
        ' With incHeadFoot False the result is a fragment meant to be inserted into an existing
        ' RTF document. It still carries the "{\pard" group that getDetailText opens.
        If incHeadFoot Then
            outstr = getheader()
        End If
        outstr += getDetailText(enc)
        outstr += getProblemListText(enc)
        outstr += getNotesText(enc)
        If Not enc.IsSoap Then
            outstr += CStr(getMeasurementText(enc))
            outstr += getXSLSystemText(enc, False)
            outstr = FormatForPicture(enc, outstr)
        End If
        outstr += getDocSeenText(enc)
        outstr += getAnnotation(enc)
        If hline Then
            outstr += CStr(getHline())
        End If
        ' This closes the "{\pard" group opened in getDetailText. The extra brace added when
        ' incHeadFoot is True closes the "{\rtf1" group from getheader.
        outstr += "}"
        If incHeadFoot Then
            outstr += "}"
        End If
        getRTF = outstr

    End Function
    ''' <summary>
    ''' Appends a centered short underscore line in color 1 as a visual separator between notes.
    ''' </summary>
    Private Function getHline()
        getHline = "\pard\cf1\par\qc _____________\par "

    End Function
    ''' <summary>
    ''' Opens a "{\pard" group that it leaves unclosed, so every caller must add the matching "}"
    ''' later.
    ''' </summary>
    Private Function getDetailText(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim outstr As String = ""
        ' The escaped slash in "dd\/MM\/yyyy" forces a literal "/" instead of the current
        ' culture's date separator. For example, 5 March 2021 prints as 05/03/2021.
        outstr += "{\pard\par\b " & enc.NotesDate.ToString("dd\/MM\/yyyy") & "\b0 \par "
        ' The full title and name are shown when a first name exists. Otherwise the line falls
        ' back to the staff code alone.
        If Trim(enc.StaffFirstName) <> "" Then
            outstr += "\b " &
       enc.StaffTitle & " " &
       enc.StaffFirstName & " " &
       enc.StaffLastName & "\b0 \par "
        Else
            outstr += "\b " & enc.StaffCode & "\b0 \par "


        End If
        getDetailText = outstr

    End Function
    ''' <summary>
    ''' Writes one color-7 paragraph per document event, then resets the color to 1. Events whose
    ''' type matches no Case still raise count but add no text.
    ''' </summary>
    Private Function getDocSeenText(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim outstr As String = ""
        Dim count As Integer = 0
        Dim template As String = "\pard\cf7 {0} \par "
        ' An empty collection skips the loop, leaving count at 0 so the method returns "" rather
        ' than a bare color reset.
        If enc.DocumentsSeen.Count > 0 Then
            Dim doc As DocSeen

            For Each doc In enc.DocumentsSeen
                count = count + 1
                Select Case doc.Type
                    Case DocumentEventType.DocAdded
                        outstr += String.Format(template, String.Format("{0} Added: {1} Type: {2} by {3} ", doc.CorrType, doc.Name, doc.DocumentType, doc.SeenByName))
                    Case DocumentEventType.DocAddedSeen
                        outstr += String.Format(template, String.Format("{0} Added and Seen: {1} Type: {2} Date: {3} Time: {4} by {5}", doc.CorrType, doc.Name, doc.DocumentType, doc.SeenDate.ToString("dd\/MM\/yyyy"), doc.SeenTime.ToString("HH:mm:ss"), doc.SeenByName))
                    Case DocumentEventType.DocChanged
                        outstr += String.Format(template, String.Format("{0} Changed: {1} Type: {2} by {3} ", doc.CorrType, doc.Name, doc.DocumentType, doc.SeenByName))
                    Case DocumentEventType.DocDeleted
                        outstr += String.Format(template, String.Format("{0} Deleted: {1} Type: {2} by {3} ", doc.CorrType, doc.Name, doc.DocumentType, doc.SeenByName))
                    Case DocumentEventType.DocSeen
                        outstr += String.Format(template, String.Format("{0} Seen: {1} Type: {2} Date: {3} Time: {4} by {5}", doc.CorrType, doc.Name, doc.DocumentType, doc.SeenDate.ToString("dd\/MM\/yyyy"), doc.SeenTime.ToString("HH:mm:ss"), doc.SeenByName))
                End Select
            Next
            outstr += " \cf1 "
        End If
        If count > 0 Then Return outstr
        Return ""
    End Function
    ''' <summary>
    ''' Each annotation gets a bold header line with doctor, date and time, followed by its notes
    ''' with each carriage return turned into an RTF paragraph break.
    ''' </summary>
    Private Function getAnnotation(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim outstr As String = ""
        Dim count As Integer = 0
        Dim template As String = "\pard\cf1\b Annotation: {0} Date: {1} Time: {2}  \b0\par "
        If enc.AnnotatedNotes.Count > 0 Then
            Dim ann As EncounterAnnotate


            For Each ann In enc.AnnotatedNotes
                count = count + 1
                outstr += String.Format(template, ann.Doctor, ann.EDate, ann.ETime)
                ' The notes are appended without escaping through CleanRTF, so any braces or
                ' backslashes in them are read as RTF.
                outstr += Trim(ann.Notes).Replace(vbCr, "\par ")

            Next
            outstr += " \cf1 "
        End If
        If count > 0 Then Return outstr
        Return ""
    End Function
    ''' <summary>
    ''' Lists only ICPC- or Docle-coded problems under a bold "Problem" heading in color 6.
    ''' </summary>
    Private Function getProblemListText(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim outstr As String = ""
        Dim count As Integer = 0
        If enc.ProblemList.Count > 0 Then
            Dim probitm As ProblemItem
            outstr = "\pard\par\cf6\b Problem\b0 \par "
            For Each probitm In enc.ProblemList
                ' Items of any other type are skipped. If a list of three items holds no coded
                ' ones, count stays 0 and the heading is dropped along with everything else.
                If probitm.Type = ProblemItemType.ICPCCoded OrElse _
                probitm.Type = ProblemItemType.DocleCoded Then
                    count += 1
                    outstr += Trim(probitm.Name) & " \par "
                End If
            Next
            outstr += " \cf1 "
        End If
        If count > 0 Then Return outstr
        Return ""
    End Function
    ''' <summary>
    ''' Chooses one of three layouts for the body: a stored RTF note, a SOAP note, or plain notes.
    ''' The first non-blank case wins, in that order.
    ''' </summary>
    Private Function getNotesText(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim outstr As String = ""
        ' A stored RTF note takes priority even when the SOAP fields are filled. It is prefixed by
        ' the bold subject, if there is one.
        If Trim(enc.RtfNote) <> "" Then
            If Trim(enc.Subject) <> "" Then
                outstr = "\pard\b " & Trim(enc.Subject) & "\b0 \par "
            End If
            outstr += Trim(enc.RtfNote)
        ElseIf enc.IsSoap Then
            ' SOAP layout: Subjective, Objective (free text plus the XSL-rendered structured
            ' data), Assessment (taken from Subject) and Plan (free text plus the system events).
            ' Each heading appears only when its section has content.
            Dim measure As String
            Dim rtfxsl As String
            If Trim(enc.Subjective) <> "" Then
                outstr += "\pard\b Subjective\b0 \par "
                If Trim(enc.Subjective) <> "" Then
                    outstr += Trim(enc.Subjective).Replace(vbCr, " \par ") & " \par "
                End If
            End If
            ' rtfxsl starts as Nothing, and string concatenation treats that as empty. getXSL
            ' returns Nothing when the note has no XML, so the Objective section may then come
            ' from free text alone.
            rtfxsl += getXSL(enc)
            If Trim(enc.Objective) <> "" OrElse Trim(rtfxsl) <> "" Then
                outstr += "\pard\b Objective\b0 \par "
                If Trim(enc.Objective) <> "" Then
                    outstr += Trim(enc.Objective).Replace(vbCr, " \par ") & " \par "
                End If
                If Trim(rtfxsl) <> "" Then
                    outstr += rtfxsl & " \par "
                End If
            End If
            If Trim(enc.Subject) <> "" Then
                outstr += "\pard\b Assessment\b0 \par "
                outstr += Trim(enc.Subject).Replace(vbCr, " \par ") & " \par "
            End If
            ' The system events (prescriptions, pathology, radiology, vaccines, obstetrics,
            ' recalls) go under Plan here. This is why getRTF skips getXSLSystemText for SOAP
            ' notes.
            measure = CStr(getSystemPlan(enc))
            If Trim(enc.Plan) <> "" OrElse Trim(measure) <> "" Then
                outstr += "\pard\b Plan\b0 \par "
                If Trim(enc.Plan) <> "" Then
                    outstr += Trim(enc.Plan).Replace(vbCr, " \par ") & " \par "
                End If
                If Trim(measure) <> "" Then
                    outstr += measure & " \par "
                End If
            End If
            'currently not in use
            outstr = FormatForPicture(enc, outstr)

        Else
            ' Plain-notes layout. Notes already in RTF are appended unchanged; plain notes have
            ' each carriage return turned into a paragraph break.
            If Trim(enc.Subject) <> "" Then
                outstr = "\pard\b " & Trim(enc.Subject) & "\b0 \par "
            End If
            If Trim(enc.Notes) <> "" Then
                If Not Trim(enc.Notes).StartsWith("{\rtf") Then
                    outstr += Trim(enc.Notes).Replace(vbCr, " \par ") & " \par "
                Else
                    outstr += Trim(enc.Notes)
                End If

            End If

        End If
        getNotesText = outstr
    End Function
    ''' <summary>
    ''' Returns the images folder path joined with the value of the first /encnote/{roottag}/dbimg
    ''' node in the note's XML. For example, roottag "exam" selects "/encnote/exam/dbimg".
    ''' </summary>
    Private Function GetImgNm(ByVal enc As AllDataObjects.EncounterNote, ByVal roottag As String) As String
        Dim xmlstg As XmlReader
        Dim xpathdoc As XPathDocument
        Dim xPathNav As XPathNavigator
        Dim xpathnodeiter As XPathNodeIterator
        Dim id As String
        Try


            xmlstg = GetXml(enc.XML)
            xpathdoc = New XPathDocument(xmlstg)
            xPathNav = xpathdoc.CreateNavigator

            ' If no node matches, id stays Nothing and only the folder path is returned.
            xpathnodeiter = xPathNav.Select("/encnote/" & roottag & "/dbimg")
            If xpathnodeiter.MoveNext() Then id = xpathnodeiter.Current.Value

        Catch ex As Exception
            Return Nothing
        End Try
        ' A parse or XPath failure returns Nothing instead of a path.
        Return GetPath(HWSCommon.MdlCommon.Paths.FileRTFImages) & id
    End Function
    ''' <summary>
    ''' Returns its input unchanged, so callers get the same text back whatever the note contains.
    ''' </summary>
    Private Function FormatForPicture(ByVal enc As AllDataObjects.EncounterNote, ByVal str As String) As String

        FormatForPicture = str

    End Function
    ''' <summary>
    ''' Replaces the first tag group in str, from the tag up to the next "}", with an RTF picture
    ''' built from imgfile. If the file is missing, the group is simply removed. Errors are traced
    ''' and str is returned as it stood.
    ''' </summary>
    Private Function FormatForExam(ByVal str As String, ByVal imgfile As String, ByVal tag As String)
        If SkipImage Then
            Return str
        End If
        Dim tmpstrt, tmpstrtag, PicStr, copypastefile, picimagefile As String
        Dim cnt, cntend As Integer

        Dim img As System.Drawing.Bitmap = Nothing
        Dim imgsize As System.Drawing.Size
        ' trimtag is the tag name without its opening brace. It is used to strip the name from the
        ' group's inner text.
        Dim trimtag = tag.Replace("{", "")

        Try
            ' Only the first occurrence of the tag is handled. Later copies stay in the text.
            cnt = str.IndexOf(tag)

            If cnt > -1 Then
                copypastefile = System.IO.Path.GetTempFileName
                ' Worked example with tag "{exam" and text "{exam abc}". cntend is 9, tmpstrtag
                ' becomes "{exam abc}", Substring(1, 8) gives "exam abc", and removing "exam"
                ' leaves " abc", which is passed to ImgStr.
                tmpstrt = str.Substring(cnt)
                cntend = tmpstrt.IndexOf("}")
                tmpstrtag = tmpstrt.Substring(0, cntend + 1)
                tmpstrt = tmpstrt.Substring(1, cntend - 1)
                tmpstrt = tmpstrt.Replace(trimtag, "")
                If System.IO.File.Exists(imgfile) Then
                    ' The burnt image is built from the current login name, the image file and the
                    ' parameters taken from the tag.
                    img = CustomControls.Imaging.GetBurntImage(mv_login.Name, imgfile, ImgStr(tmpstrt), imgsize, True)

                    If img IsNot Nothing Then
                        ' This replaces the user's clipboard contents. Clipboard access requires
                        ' an STA thread, so this method must run on one.
                        Clipboard.SetDataObject(img)
                        Dim f As DataFormats.Format = DataFormats.GetFormat(DataFormats.Bitmap)
                        r.Paste(f)
                        picimagefile = r.Rtf
                        ' Takes the text from "{\pict" up to the first "}" that follows it and
                        ' wraps it in paragraph breaks to form the picture group.
                        PicStr = picimagefile.Substring(picimagefile.IndexOf("{\pict"))
                        cntend = PicStr.IndexOf("}")
                        picimagefile = "\par     " & PicStr.Substring(0, cntend + 1) & "\par\par"
                        r.Clear()
                    End If
                    ' picimagefile stays Nothing when no image was produced.
                    str = str.Replace(tmpstrtag, IIf(picimagefile.Length > 0, picimagefile, ""))
                Else
                    str = str.Replace(tmpstrtag, "")
                End If
            End If

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "FormatForExam Error:" & ex.Message)
        Finally
            ' The image is disposed, and the temporary file from GetTempFileName is deleted even
            ' after an error. A failed delete is ignored.
            If img IsNot Nothing Then img.Dispose()
            Try
                If Trim(copypastefile) <> "" Then
                    File.Delete(copypastefile)
                End If
            Catch
                'no message if fail
            End Try
        End Try
        Return str

    End Function
    ''' <summary>
    ''' Builds one line of vital signs, each shown only when its value is positive, and ends it with
    ''' a paragraph break when the line is not empty.
    ''' </summary>
    Private Function getMeasurementText(ByVal enc As AllDataObjects.EncounterNote)
        Dim MeasureStr As String = ""
        Dim drnbp, frnbp As String
        ' Blood pressure is shown if either side is positive, and a negative side prints as 0. For
        ' example, systolic 120 with diastolic -1 gives "BP 120/0".
        If enc.BPDia > 0 OrElse enc.BPSys > 0 Then
            If enc.BPSys < 0 Then
                frnbp = "0"
            Else
                frnbp = CStr(enc.BPSys)
            End If
            If enc.BPDia < 0 Then
                drnbp = "0"
            Else
                drnbp = CStr(enc.BPDia)
            End If
            MeasureStr += " BP " & frnbp & "/" & drnbp
        End If
        If enc.Weight > 0 Then
            MeasureStr += " Weight " & enc.Weight
        End If
        If enc.Height > 0 Then
            MeasureStr += " Height " & enc.Height
        End If
        ' BMI is shown only when both weight and height are positive, and the value is taken from
        ' enc.BMI rather than computed here.
        If enc.Weight > 0 AndAlso enc.Height > 0 Then
            MeasureStr += " BMI " & enc.BMI
        End If
        If enc.BGL > 0 Then
            MeasureStr += " Chol " & enc.BGL
        End If
        ' Trim removes the leading space from the first item, so a note with no measurements
        ' yields "" with no paragraph break.
        MeasureStr = Trim(MeasureStr)
        If MeasureStr <> "" Then
            MeasureStr += " \par "
        End If
        getMeasurementText = MeasureStr

    End Function
    ''' <summary>
    ''' Escapes text for RTF. Nothing is returned as Nothing.
    ''' </summary>
    Private Function CleanRTF(ByVal str As String) As String
        If str Is Nothing Then
            Return Nothing
        Else
            ' Backslashes must be doubled first. If braces were escaped first, their new
            ' backslashes would be doubled again: "{" would become "\\{" instead of "\{".
            Return str.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
        End If
    End Function
    ''' <summary>
    ''' Groups prescription events into Added, Changed, Deleted, Prescribed and Repeated lists. The
    ''' result is rendered in color 5 under an italic "Prescription:" label, with the color reset to
    ''' 1 afterwards.
    ''' </summary>
    Private Function getRXText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.RXs.Count = 0 Then
            Return ""
        End If
        Dim retStr As String = ""
        Dim added, changed, deleted, repeated, prescribed As String
        ' adds must be cleared here, because the Prescribed filter below depends on it holding
        ' only this note's added or repeated keys.
        adds.Clear()
        Dim rx As EncRx
        added = ""
        prescribed = ""
        deleted = ""
        changed = ""
        repeated = ""
        For Each rx In enc.RXs
            ' The first pass lists each added or repeated drug once per code-and-kind key, so a
            ' code given as a molecule ("123M") and as a product ("123P") counts as two entries.
            ' Drugs with a blank code are skipped in this pass.
            If rx.Type = PrescriptionEventType.DrugAdded OrElse rx.Type = PrescriptionEventType.Repeated Then
                If Trim(rx.Code) <> "" Then
                    Dim rxhigh = ""
                    If rx.MedType = MedType.Molecule Then
                        rxhigh = "M"
                    Else
                        rxhigh = "P"
                    End If
                    ' A second event with the same key is dropped. If a drug is added and then
                    ' repeated, it appears only under Added.
                    If Not adds.Contains(rx.Code & rxhigh) Then
                        adds.Add(rx.Code & rxhigh)
                        If rx.Type = PrescriptionEventType.DrugAdded Then
                            added += rx.Name & ","
                        ElseIf rx.Type = PrescriptionEventType.Repeated Then
                            repeated += rx.Name & ","
                        End If
                    End If
                End If
            End If
        Next
        ' The second pass lists every change and deletion, duplicates included. Printed drugs are
        ' listed only when they were not added or repeated in this note. For example, a drug added
        ' and then printed shows under Added but not under Prescribed.
        For Each rx In enc.RXs
            Select Case rx.Type
                Case PrescriptionEventType.DrugChanged
                    changed += rx.Name & ","
                Case PrescriptionEventType.DrugDeleted
                    deleted += rx.Name & ","
                Case PrescriptionEventType.PrescriptionPrinted
                    Dim rxhigh = ""
                    If rx.MedType = MedType.Molecule Then
                        rxhigh = "M"
                    Else
                        rxhigh = "P"
                    End If
                    If Not adds.Contains(rx.Code & rxhigh) Then
                        prescribed += rx.Name & ","
                    End If
            End Select
        Next
        ' Each name was appended with a trailing comma. TrimEnd removes that final separator, and
        ' any trailing spaces, from each list.
        added = added.TrimEnd(New Char() {" "c, ","c})
        changed = changed.TrimEnd(New Char() {" "c, ","c})
        deleted = deleted.TrimEnd(New Char() {" "c, ","c})
        prescribed = prescribed.TrimEnd(New Char() {" "c, ","c})
        repeated = repeated.TrimEnd(New Char() {" "c, ","c})
        ' The lists are escaped as whole strings, so a drug name holding a brace or backslash
        ' cannot break the RTF.
        If added <> "" Then
            retStr += " \cf5\par Added:" & CleanRTF(added)
        End If
        If changed <> "" Then
            retStr += " \cf5\par Changed:" & CleanRTF(changed)
        End If
        If deleted <> "" Then
            retStr += " \cf5\par Deleted:" & CleanRTF(deleted)
        End If
        If prescribed <> "" Then
            retStr += " \cf5\par Prescribed:" & CleanRTF(prescribed)
        End If
        If repeated <> "" Then
            retStr += " \cf5\par Repeated:" & CleanRTF(repeated)
        End If
        If retStr <> "" Then
            ' The prefix and suffix are only added when at least one list has content, so a note
            ' whose events fall outside all cases contributes "".
            retStr = " \pard \cf5\i Prescription: \i0 " & retStr & " \par\cf1 "
        End If
        Return retStr

    End Function
    ''' <summary>
    ''' Joins all pathology item names with commas and shows them in color 3 under an italic
    ''' "Pathology:" label.
    ''' </summary>
    Private Function getPathText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.Paths.Count = 0 Then
            Return ""
        End If
        Dim Path As EncPath
        Dim retStr As String = ""
        Dim added As String = ""

        For Each Path In enc.Paths
            added += Path.Name & ","
        Next

        added = added.TrimEnd(New Char() {" "c, ","c})

        If added <> "" Then
            retStr = " \pard \cf3\i Pathology: \i0 " & CleanRTF(added) & " \par\cf1 "
        End If

        Return retStr
    End Function
    ''' <summary>
    ''' Same as getPathText but for radiology items, shown in color 4. The items are iterated as
    ''' EncPath.
    ''' </summary>
    Private Function getRdText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.RDItems.Count = 0 Then
            Return ""
        End If
        Dim Path As EncPath
        Dim retStr As String = ""
        Dim added As String = ""

        For Each Path In enc.RDItems
            added += Path.Name & ","
        Next

        added = added.TrimEnd(New Char() {" "c, ","c})

        If added <> "" Then
            retStr = " \pard \cf4\i Radiology: \i0 " & CleanRTF(added) & " \par\cf1 "
        End If

        Return retStr

    End Function
    ''' <summary>
    ''' ObsChanged takes precedence, so when both flags are set only the "updated" line appears.
    ''' </summary>
    Private Function getObsText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.ObsChanged Then
            Return "Obstetric notes updated \par "
        ElseIf enc.ObsAdded Then
            Return "Obstetric notes added \par "
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Produces up to two lines: recall names, then recall actions. Each line lists items after its
    ''' label separated by spaces and commas, with the trailing separator trimmed.
    ''' </summary>
    Private Function getRecallText(ByVal enc As AllDataObjects.EncounterNote)
        Dim str As String
        Dim retstr As String = ""
        If enc.RecallAdded Then
            retstr = "Recall Added"
            For Each str In enc.RecallNames
                retstr += " " & str & ","
            Next
            retstr = retstr.TrimEnd(New Char() {" "c, ","c})
            ' CleanRTF is applied to the whole of retstr built so far, not just the newly added
            ' names.
            retstr = CleanRTF(retstr)
            retstr += " \par "
        End If
        If enc.RecallActionAdded Then
            retstr += "Recall Action Added"
            For Each str In enc.RecallActions
                retstr += " " & str & ","
            Next
            retstr = retstr.TrimEnd(New Char() {" "c, ","c})
            retstr = CleanRTF(retstr)
            retstr += " \par "
        End If
        Return retstr
    End Function
    ''' <summary>
    ''' Groups vaccine events into Added Plan, Added, Completed and Deleted lists under an italic
    ''' "Vaccine:" label. No color is set, so the text inherits the current one.
    ''' </summary>
    Private Function getImmuText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.Immus.Count = 0 Then
            Return ""
        End If
        Dim retStr As String
        Dim added, completed, deleted, planadd As String
        Dim Immu As EncImmu
        planadd = ""
        added = ""
        completed = ""
        deleted = ""
        For Each Immu In enc.Immus
            Select Case Immu.Type
                Case VaccinationEventType.PlanAdded
                    planadd += Immu.Name & ","
                Case VaccinationEventType.VaccineAdded
                    added += Immu.Name & ","
                Case VaccinationEventType.VaccineDeleted
                    deleted += Immu.Name & ","
                Case VaccinationEventType.VaccineCompleted
                    completed += Immu.Name & ","
            End Select
        Next
        added = added.TrimEnd(New Char() {" "c, ","c})
        completed = completed.TrimEnd(New Char() {" "c, ","c})
        deleted = deleted.TrimEnd(New Char() {" "c, ","c})
        planadd = planadd.TrimEnd(New Char() {" "c, ","c})


        ' retStr starts as Nothing. Concatenation treats it as empty, and the comparison with ""
        ' at the end treats Nothing as equal to "".
        If planadd <> "" Then
            retStr += " \par Added Plan:" & CleanRTF(planadd)
        End If
        If added <> "" Then
            retStr += " \par Added:" & CleanRTF(added)
        End If
        If completed <> "" Then
            retStr += " \par Completed:" & CleanRTF(completed)
        End If
        If deleted <> "" Then
            retStr += " \par Deleted:" & CleanRTF(deleted)
        End If

        If retStr <> "" Then
            retStr = " \pard \i Vaccine: \i0 " & retStr & " \par "
        End If

        Return retStr

    End Function
    ''' <summary>
    ''' Returns the RTF system events without recalls or XSL output. When every builder is blank, ""
    ''' is returned even if a header was requested.
    ''' </summary>
    Public Function getSystemText(ByVal enc As AllDataObjects.EncounterNote, Optional ByVal incHeadFoot As Boolean = False) As String
        Dim outstr As String = "", retstr As String = ""
        If incHeadFoot Then
            outstr = getheader()
        End If
        retstr &= getRXText(enc)
        retstr &= getPathText(enc)
        retstr &= getRdText(enc)
        retstr &= getImmuText(enc)
        retstr &= getObsText(enc)
        ' Whitespace-only output counts as empty, so no lone header is ever returned.
        If Trim(retstr) <> "" Then
            outstr += retstr
            If incHeadFoot Then
                outstr += "}"
            End If
            Return outstr
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Joins every RTF system-event section, including recalls, in a fixed order. This is the
    ''' content placed under Plan in SOAP notes.
    ''' </summary>
    Private Function getSystemPlan(ByVal enc As AllDataObjects.EncounterNote)
        Dim retstr As String
        retstr &= getRXText(enc)
        retstr &= getPathText(enc)
        retstr &= getRdText(enc)
        retstr &= getImmuText(enc)
        retstr &= getObsText(enc)
        retstr &= getRecallText(enc)
        Return retstr

    End Function
    ''' <summary>
    ''' Joins the system events with the XSL-rendered structured data. The whole result is dropped
    ''' when it is blank after trimming.
    ''' </summary>
    Public Function getXSLSystemText(ByVal enc As AllDataObjects.EncounterNote, Optional ByVal incHeadFoot As Boolean = False) As String
        Dim outstr As String = "", retstr As String = ""
        If incHeadFoot Then
            outstr = getheader()
        End If
        retstr += CStr(getSystemPlan(enc))
        retstr += getXSL(enc)
        If Trim(retstr) <> "" Then
            outstr += retstr
            If incHeadFoot Then
                outstr += "}"
            End If
            Return outstr
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Renders the note's XML through the embedded "AllDataObjects.encrtf.xslt" resource and
    ''' returns the text output. It returns Nothing when the XML is blank or when any step throws;
    ''' the error is only written to the trace.
    ''' </summary>
    Private Function getXSL(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim retstr As String
        Dim sw As System.IO.StringWriter
        Try
            If Trim(enc.XML) <> "" Then
                Dim xpathdoc As XPathDocument = New XPathDocument(GetXml(enc.XML))
                Dim xmlStr As Stream
                ' The stylesheet is loaded and compiled only once per instance. After the first
                ' success, xslRtf is reused for every note.
                If xslRtf Is Nothing Then
                    Dim xslt As New System.Xml.Xsl.XslTransform
                    Dim prj As String = "AllDataObjects"
                    xmlStr = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(prj + ".encrtf.xslt")
                    Dim xmlread As XmlReader = New XmlTextReader(xmlStr)
                    xslt.Load(xmlread, Nothing, Nothing)
                    xslRtf = xslt
                End If
                sw = New System.IO.StringWriter
                xslRtf.Transform(xpathdoc, Nothing, sw, Nothing)
                retstr = CStr(sw.ToString)
                If retstr IsNot Nothing Then
                    ' "&amp;" is decoded last, so "&amp;lt;" becomes "&lt;" and not "<". Only one
                    ' level of escaping is undone.
                    retstr = retstr.Replace("&lt;", "<")
                    retstr = retstr.Replace("&gt;", ">")
                    retstr = retstr.Replace("&apos;", "'")
                    retstr = retstr.Replace("&quot;", """")
                    retstr = retstr.Replace("&amp;", "&")
                End If
            End If
            ' When the XML is blank, retstr is never assigned, so Nothing is returned.
            Return retstr
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "getXSL Error:" & ex.Message)

        End Try
    End Function
    ''' <summary>
    ''' Plain-text counterpart of getSystemPlan. It also includes the document events, which the RTF
    ''' plan leaves out.
    ''' </summary>
    Private Function getSystemPlanPlainText(ByVal enc As AllDataObjects.EncounterNote)
        Dim retstr As String
        retstr &= getRXPlainText(enc)
        retstr &= getPathPlainText(enc)
        retstr &= getRdPlainText(enc)
        retstr &= getImmuPlainText(enc)
        retstr &= getObsPlainText(enc)
        retstr &= getRecallPlainText(enc)
        retstr &= getDocPlainText(enc)
        Return retstr

    End Function
    ''' <summary>
    ''' Plain-text counterpart of getXSLSystemText. The system events come first, then the XSL
    ''' output, and blank results become "".
    ''' </summary>
    Public Function getPlainXSLSystemText(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim outstr As String = "", retstr As String = ""

        retstr += CStr(getSystemPlanPlainText(enc))
        retstr &= getXSLPlain(enc)
        If Trim(retstr) <> "" Then
            outstr += retstr

            Return outstr
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Same flow as getXSL but with the "encplain.xslt" resource. The stylesheet is loaded and
    ''' compiled again on every call rather than cached.
    ''' </summary>
    Private Function getXSLPlain(ByVal enc As AllDataObjects.EncounterNote) As Object
        Dim strxsl As String
        Dim sw As System.IO.StringWriter
        Try
            If Trim(enc.XML) <> "" Then
                Dim xpathdoc As XPathDocument = New XPathDocument(GetXml(enc.XML))
                Dim xmlStr As Stream
                Dim xslt As New System.Xml.Xsl.XslTransform
                Dim prj As String = "AllDataObjects"
                xmlStr = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(prj + ".encplain.xslt")
                Dim xmlread As XmlReader = New XmlTextReader(xmlStr)
                xslt.Load(xmlread, Nothing, Nothing)
                sw = New System.IO.StringWriter
                xslt.Transform(xpathdoc, Nothing, sw, Nothing)
                strxsl = CStr(sw.ToString)
                If strxsl IsNot Nothing Then
                    strxsl = strxsl.Replace("&lt;", "<")
                    strxsl = strxsl.Replace("&gt;", ">")
                    strxsl = strxsl.Replace("&apos;", "'")
                    strxsl = strxsl.Replace("&quot;", """")
                    strxsl = strxsl.Replace("&amp;", "&")
                End If
            End If
            Return strxsl
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "getXSLPlain Error:" & ex.Message)

        End Try
    End Function
    ''' <summary>
    ''' Plain-text version of the whole note. For non-SOAP notes, measurements and system events
    ''' follow the body; for SOAP notes they sit inside the Plan section.
    ''' </summary>
    Public Function getPlainText(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim plain As String = ""
        plain &= getNotesPlainText(enc)
        ' Annotations, the staff line, the date and problems are not part of the plain text.
        If Not enc.IsSoap Then
            plain += CStr(getMeasurementPlainText(enc))
            plain += getPlainXSLSystemText(enc)
        End If
        Return plain
    End Function
    ''' <summary>
    ''' Mirrors getNotesText with CRLF line breaks instead of RTF paragraphs. There is no stored-RTF
    ''' branch, so RtfNote is never consulted here.
    ''' </summary>
    Private Function getNotesPlainText(ByVal enc As AllDataObjects.EncounterNote)
        Dim plain As String = ""
        If enc.IsSoap Then
            Dim measure As String
            Dim rtfxsl As String
            If Trim(enc.Subjective) <> "" Then
                plain += "Subjective" & vbCrLf
                If Trim(enc.Subjective) <> "" Then
                    plain += Trim(enc.Subjective) & vbCrLf
                End If
            End If
            ' getXSLPlain returns Object. &= converts the result to a string, and a Nothing result
            ' is treated as empty.
            rtfxsl &= getXSLPlain(enc)
            If Trim(enc.Objective) <> "" OrElse Trim(rtfxsl) <> "" Then
                plain += "Objective" & vbCrLf
                If Trim(enc.Objective) <> "" Then
                    plain += Trim(enc.Objective) & vbCrLf
                End If
                If Trim(rtfxsl) <> "" Then
                    plain += rtfxsl & vbCrLf
                End If
            End If
            If Trim(enc.Subject) <> "" Then
                plain += "Assessment" & vbCrLf
                plain += Trim(enc.Subject) & vbCrLf
            End If
            measure = CStr(getSystemPlanPlainText(enc))
            If Trim(enc.Plan) <> "" OrElse Trim(measure) <> "" Then
                plain += "Plan" & vbCrLf
                If Trim(enc.Plan) <> "" Then
                    plain += Trim(enc.Plan) & vbCrLf
                End If
                If Trim(measure) <> "" Then
                    plain += measure & vbCrLf
                End If
            End If
        Else
            ' Non-SOAP plain notes: an optional subject line followed by the trimmed notes. Notes
            ' stored as RTF are copied with their markup.
            plain = ""
            If Trim(enc.Subject) <> "" Then
                plain = Trim(enc.Subject) & vbCrLf
            End If
            plain += Trim(enc.Notes)
        End If
        Return plain
    End Function
    ''' <summary>
    ''' Same rules and labels as getMeasurementText, but the line ends with CRLF instead of an RTF
    ''' paragraph break.
    ''' </summary>
    Private Function getMeasurementPlainText(ByVal enc As AllDataObjects.EncounterNote)
        Dim MeasureStr As String = ""
        Dim drnbp, frnbp As String
        If enc.BPDia > 0 OrElse enc.BPSys > 0 Then
            If enc.BPSys < 0 Then
                frnbp = "0"
            Else
                frnbp = CStr(enc.BPSys)
            End If
            If enc.BPDia < 0 Then
                drnbp = "0"
            Else
                drnbp = CStr(enc.BPDia)
            End If
            MeasureStr += " BP " & frnbp & "/" & drnbp
        End If
        If enc.Weight > 0 Then
            MeasureStr += " Weight " & enc.Weight
        End If
        If enc.Height > 0 Then
            MeasureStr += " Height " & enc.Height
        End If
        If enc.Weight > 0 AndAlso enc.Height > 0 Then
            MeasureStr += " BMI " & enc.BMI
        End If
        If enc.BGL > 0 Then
            MeasureStr += " Chol " & enc.BGL
        End If
        MeasureStr = Trim(MeasureStr)
        If MeasureStr <> "" Then
            MeasureStr += vbCrLf
        End If
        getMeasurementPlainText = MeasureStr
    End Function
    ''' <summary>
    ''' Same grouping and de-duplication rules as getRXText. It also clears and refills the shared
    ''' adds list, but the names are not escaped and lines are separated by CRLF.
    ''' </summary>
    Private Function getRXPlainText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.RXs.Count = 0 Then
            Return ""
        End If
        Dim retStr As String = ""
        Dim added, changed, deleted, repeated, prescribed As String
        ' Clearing here keeps a previous getRXText call from hiding printed drugs in this result.
        adds.Clear()
        Dim rx As EncRx
        added = ""
        prescribed = ""
        deleted = ""
        changed = ""
        repeated = ""
        For Each rx In enc.RXs
            If rx.Type = PrescriptionEventType.DrugAdded OrElse rx.Type = PrescriptionEventType.Repeated Then
                If Trim(rx.Code) <> "" Then
                    Dim rxhigh = ""
                    If rx.MedType = MedType.Molecule Then
                        rxhigh = "M"
                    Else
                        rxhigh = "P"
                    End If
                    If Not adds.Contains(rx.Code & rxhigh) Then
                        adds.Add(rx.Code & rxhigh)
                        If rx.Type = PrescriptionEventType.DrugAdded Then
                            added += rx.Name & ","
                        ElseIf rx.Type = PrescriptionEventType.Repeated Then
                            repeated += rx.Name & ","
                        End If
                    End If
                End If
            End If
        Next
        For Each rx In enc.RXs
            Select Case rx.Type
                Case PrescriptionEventType.DrugChanged
                    changed += rx.Name & ","
                Case PrescriptionEventType.DrugDeleted
                    deleted += rx.Name & ","
                Case PrescriptionEventType.PrescriptionPrinted
                    Dim rxhigh = ""
                    If rx.MedType = MedType.Molecule Then
                        rxhigh = "M"
                    Else
                        rxhigh = "P"
                    End If
                    If Not adds.Contains(rx.Code & rxhigh) Then
                        prescribed += rx.Name & ","
                    End If
            End Select
        Next
        added = added.TrimEnd(New Char() {" "c, ","c})
        changed = changed.TrimEnd(New Char() {" "c, ","c})
        deleted = deleted.TrimEnd(New Char() {" "c, ","c})
        prescribed = prescribed.TrimEnd(New Char() {" "c, ","c})
        repeated = repeated.TrimEnd(New Char() {" "c, ","c})
        If added <> "" Then
            retStr += vbCrLf & " Added:" & added
        End If
        If changed <> "" Then
            retStr += vbCrLf & " Changed:" & changed
        End If
        If deleted <> "" Then
            retStr += vbCrLf & " Deleted:" & deleted
        End If
        If prescribed <> "" Then
            retStr += vbCrLf & " Prescribed:" & prescribed
        End If
        If repeated <> "" Then
            retStr += vbCrLf & " Repeated:" & repeated
        End If
        If retStr <> "" Then
            retStr = " Prescription: " & retStr & vbCrLf
        End If
        Return retStr

    End Function
    ''' <summary>
    ''' Groups document events into Added, Changed, Deleted, Added &amp; Seen and Seen lists under a
    ''' "Correspondence:" label. It is the only plain builder with no RTF counterpart of the same
    ''' layout.
    ''' </summary>
    Private Function getDocPlainText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.DocumentsSeen.Count = 0 Then
            Return ""
        End If
        Dim retStr As String = ""
        Dim added, seen, changed, deleted As String
        adds.Clear()
        Dim doc As DocSeen
        added = ""
        seen = ""
        deleted = ""
        changed = ""
        Dim addseen As String = ""
        ' The first pass takes the two "added" event types. It keeps duplicate names in the lists,
        ' unlike the prescription builders.
        For Each doc In enc.DocumentsSeen
            If doc.Type = DocumentEventType.DocAdded OrElse doc.Type = DocumentEventType.DocAddedSeen Then
                If Not docs.Contains(doc.Name) Then
                    docs.Add(doc.Name)
                End If
                If doc.Type = DocumentEventType.DocAdded Then
                    added += doc.Name & ","
                ElseIf doc.Type = DocumentEventType.DocAddedSeen Then
                    addseen += doc.Name & ","
                End If
            End If
        Next
        ' The second pass takes changes, deletions and plain Seen events. An event type outside
        ' all five cases is ignored.
        For Each doc In enc.DocumentsSeen
            Select Case doc.Type
                Case DocumentEventType.DocChanged
                    changed += doc.Name & ","
                Case DocumentEventType.DocDeleted
                    deleted += doc.Name & ","
                Case DocumentEventType.DocSeen
                    seen += doc.Name & ","
            End Select
        Next
        added = added.TrimEnd(New Char() {" "c, ","c})
        changed = changed.TrimEnd(New Char() {" "c, ","c})
        deleted = deleted.TrimEnd(New Char() {" "c, ","c})
        addseen = addseen.TrimEnd(New Char() {" "c, ","c})
        seen = seen.TrimEnd(New Char() {" "c, ","c})
        If added <> "" Then
            retStr += vbCrLf & " Added:" & added
        End If
        If changed <> "" Then
            retStr += vbCrLf & " Changed:" & changed
        End If
        If deleted <> "" Then
            retStr += vbCrLf & " Deleted:" & deleted
        End If
        If addseen <> "" Then
            retStr += vbCrLf & " Added & Seen:" & addseen
        End If
        If seen <> "" Then
            retStr += vbCrLf & " Seen:" & seen
        End If
        ' Each list starts on its own CRLF line, so the label is followed by a line break before
        ' the first list.
        If retStr <> "" Then
            retStr = " Correspondence: " & retStr & vbCrLf
        End If
        Return retStr

    End Function
    ''' <summary>
    ''' Plain pathology line: names joined by commas, ending with CRLF.
    ''' </summary>
    Private Function getPathPlainText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.Paths.Count = 0 Then
            Return ""
        End If
        Dim Path As EncPath
        Dim retStr As String = ""
        Dim added As String = ""

        For Each Path In enc.Paths
            added += Path.Name & ","
        Next

        added = added.TrimEnd(New Char() {" "c, ","c})

        If added <> "" Then
            retStr = " Pathology: " & added & vbCrLf
        End If

        Return retStr
    End Function
    ''' <summary>
    ''' Plain radiology line, built from RDItems the same way as pathology.
    ''' </summary>
    Private Function getRdPlainText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.RDItems.Count = 0 Then
            Return ""
        End If
        Dim Path As EncPath
        Dim retStr As String = ""
        Dim added As String = ""

        For Each Path In enc.RDItems
            added += Path.Name & ","
        Next

        added = added.TrimEnd(New Char() {" "c, ","c})

        If added <> "" Then
            retStr = " Radiology: " & added & vbCrLf
        End If

        Return retStr
    End Function
    ''' <summary>
    ''' ObsChanged wins over ObsAdded, as in getObsText, but the wording here is "changed" rather
    ''' than "updated".
    ''' </summary>
    Private Function getObsPlainText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.ObsChanged Then
            Return "Obstetric notes changed " & vbCrLf
        ElseIf enc.ObsAdded Then
            Return "Obstetric notes added " & vbCrLf
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Same structure as getRecallText without RTF escaping. Each present block ends with CRLF.
    ''' </summary>
    Private Function getRecallPlainText(ByVal enc As AllDataObjects.EncounterNote)
        Dim str As String
        Dim retstr As String = ""
        If enc.RecallAdded Then
            retstr = "Recall Added"
            For Each str In enc.RecallNames
                retstr += " " & str & ","
            Next
            retstr = retstr.TrimEnd(New Char() {" "c, ","c})
            retstr += vbCrLf
        End If
        If enc.RecallActionAdded Then
            retstr += "Recall Action Added"
            For Each str In enc.RecallActions
                retstr += " " & str & ","
            Next
            retstr = retstr.TrimEnd(New Char() {" "c, ","c})
            retstr += vbCrLf
        End If
        Return retstr
    End Function
    ''' <summary>
    ''' Same grouping and order as getImmuText, with lines separated by CRLF.
    ''' </summary>
    Private Function getImmuPlainText(ByVal enc As AllDataObjects.EncounterNote)
        If enc.Immus.Count = 0 Then
            Return ""
        End If
        Dim retStr As String
        Dim added, completed, deleted, planadd As String
        Dim Immu As EncImmu
        planadd = ""
        added = ""
        completed = ""
        deleted = ""
        For Each Immu In enc.Immus
            Select Case Immu.Type
                Case VaccinationEventType.PlanAdded
                    planadd += Immu.Name & ","
                Case VaccinationEventType.VaccineAdded
                    added += Immu.Name & ","
                Case VaccinationEventType.VaccineDeleted
                    deleted += Immu.Name & ","
                Case VaccinationEventType.VaccineCompleted
                    completed += Immu.Name & ","
            End Select
        Next
        added = added.TrimEnd(New Char() {" "c, ","c})
        completed = completed.TrimEnd(New Char() {" "c, ","c})
        deleted = deleted.TrimEnd(New Char() {" "c, ","c})
        planadd = planadd.TrimEnd(New Char() {" "c, ","c})


        ' retStr starts as Nothing, which concatenation and the final comparison with "" treat as
        ' empty.
        If planadd <> "" Then
            retStr += vbCrLf & " Added Plan:" & planadd
        End If
        If added <> "" Then
            retStr += vbCrLf & " Added:" & added
        End If
        If completed <> "" Then
            retStr += vbCrLf & " Completed:" & completed
        End If
        If deleted <> "" Then
            retStr += vbCrLf & " Deleted:" & deleted
        End If

        If retStr <> "" Then
            retStr = " Vaccine: " & retStr & vbCrLf
        End If

        Return retStr

    End Function
    ''' <summary>
    ''' Plain system events without recalls or XSL output, trimmed so a note with no events returns
    ''' "".
    ''' </summary>
    Public Function getSystemPlainText1(ByVal enc As AllDataObjects.EncounterNote) As String
        Dim plain As String = ""
        plain &= getRXPlainText(enc)
        plain &= getPathPlainText(enc)
        plain &= getRdPlainText(enc)
        plain &= getImmuPlainText(enc)
        plain &= getObsPlainText(enc)
        plain &= getDocPlainText(enc)
        Return Trim(plain)
    End Function
End Class
