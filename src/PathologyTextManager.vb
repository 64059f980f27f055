' Builds RTF text from HL7 pathology requests for display and printing, and pulls base64 PDF or
' ZIP attachments out of result values into memory streams. getRTFFormat picks between the
' request's Pitt text block, formatted by formatPittData, and its individual results, each
' rendered by getResultText. getResultText lines up names, values and units with PadR and the
' column widths below, which only stay aligned under the monospaced font that getheader declares.
' Formatting tags set between "~" or "\R\" delimiters become RTF control words through
' formatPittDataRtfReplace and getReplace. getheader opens an RTF group that callers must close
' with "}". TableFirstCol is shared state that getRTFFormat changes while rendering each result
' and then restores.
Imports HWSCommon.MdlCommon
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text.RegularExpressions.RegexOptions


Imports System.Text.RegularExpressions.Match
Imports System.Text.RegularExpressions.Group
Imports System.Text.RegularExpressions.Capture
Imports GPC.Common


Public Class PathologyTextManager

#Region "Members"
    Private Const TableBorder As Boolean = False
    ''' <summary>
    ''' Used by getResultText to pad a non-text result's value; because Spc adds one extra space, a
    ''' value shorter than this ends up 11 characters wide.
    ''' </summary>
    Private Const ValCol As Int32 = 10 ' THE WIDTH OF THE VALUE FIELD
    Private Const UnitCol As Int32 = 10 ' THE WIDTH OF THE UNITS FIELD
    ''' <summary>
    ''' Default width of the test-name column; getRTFFormat raises it to 37 while it renders each
    ''' result.
    ''' </summary>
    Private Shared TableFirstCol As Int32 = 25  ' THE WIDTH OF THE TEST NAME COLUMN
    Public Shared SHOW_ONLY_PITT_IF_AVAILABLE As Boolean = True
    Public Shared DO_NOT_SHOW_GRID As Boolean = True
#End Region


    ''' <summary>
    ''' Scans every result in the request for a value with at least five "^" components, where the
    ''' fourth is BASE64 and the third (or the observation identifier) is PDF. It hands the fifth
    ''' component and the shared stream to FromBase64, so several matches all go into the same
    ''' stream. A result that throws is skipped, and if nothing matches the returned stream is
    ''' empty.
    ''' </summary>
    Public Shared Function getPDF(ByVal path As HL7RequestDBObject) As MemoryStream
        Dim ms As New MemoryStream
        Dim theRes As HL7ResultDBObject

        Dim tempRes As String()
        Dim data_Type As String ' OB OH
        Dim sub_Type As String ' TXT RTF 
        Dim tx_Type As String ' TXT RTF 
        Dim enc_Type As String ' BASE64
        For Each theRes In path.Results

            Try

                ' Example: "^app^PDF^Base64^<data>" splits into five parts: "", "app", "PDF",
                ' "Base64", "<data>".
                tempRes = theRes.ResOBXObsValue.Split("^")

                If tempRes.Length > 4 Then

                    data_Type = tempRes(0)
                    sub_Type = tempRes(1)
                    tx_Type = tempRes(2)
                    enc_Type = tempRes(3)

                    ' UCase makes the encoding and type checks ignore case, but the identifier
                    ' must be exactly "PDF".
                    If UCase(enc_Type) = "BASE64" AndAlso (UCase(tx_Type) = "PDF" OrElse theRes.ResOBXObsIdentifier = "PDF") Then
                        ' gotcha
                        FromBase64(tempRes(4), ms)
                    End If

                End If

            Catch
            End Try
        Next

        ' Rewinds the stream so the caller reads from the first decoded byte, not from the end of
        ' the writes.
        ms.Seek(0, SeekOrigin.Begin)
        Return ms
    End Function
    ''' <summary>
    ''' Same scan as getPDF, except it picks attachments whose type component or identifier is ZIP.
    ''' </summary>
    Public Shared Function getZIP(ByVal path As HL7RequestDBObject) As MemoryStream
        Dim ms As New MemoryStream
        Dim theRes As HL7ResultDBObject

        Dim tempRes As String()
        Dim data_Type As String ' OB OH
        Dim sub_Type As String ' TXT RTF 
        Dim tx_Type As String ' TXT RTF 
        Dim enc_Type As String ' BASE64
        For Each theRes In path.Results

            Try

                tempRes = theRes.ResOBXObsValue.Split("^")

                If tempRes.Length > 4 Then

                    data_Type = tempRes(0)
                    sub_Type = tempRes(1)
                    tx_Type = tempRes(2)
                    enc_Type = tempRes(3)

                    If UCase(enc_Type) = "BASE64" AndAlso (UCase(tx_Type) = "ZIP" OrElse theRes.ResOBXObsIdentifier = "ZIP") Then
                        ' gotcha
                        FromBase64(tempRes(4), ms)
                    End If

                End If

            Catch
            End Try
        Next

        ms.Seek(0, SeekOrigin.Begin)
        Return ms
    End Function
    ''' <summary>
    ''' Renders a request as RTF from either the Pitt text or the sorted results. isED is only ever
    ''' set to True here, so the caller must set it to False first. With incHeadFoot the output
    ''' starts with getheader and ends with the matching brace, except when an RTF attachment is
    ''' returned on its own.
    ''' </summary>
    Public Shared Function getRTFFormat(ByVal path As HL7RequestDBObject, ByVal prefPitt As Boolean, ByVal incHeadFoot As Boolean, ByVal fontInHeader As Boolean, ByVal pathHeaderDetail As Boolean, ByRef isED As Boolean) As String

        Dim retVal As String = ""
        Dim result As HL7ResultDBObject
        Dim hasResults As Boolean = False

        If incHeadFoot Then
            retVal = getheader(fontInHeader)

        End If
        ' Requests flagged BeforeVer60 ignore the Pitt preference and use the results whenever any
        ' exist.
        If path.BeforeVer60 Then
            prefPitt = False

        End If


        Dim pitt As String = path.RequestPittData
        If prefPitt AndAlso Trim(pitt) <> "" Then
            retVal += formatPittData(pitt, pathHeaderDetail)
        Else
            If path.Results.Count <= 0 AndAlso Trim(pitt) <> "" Then
                retVal += formatPittData(pitt, pathHeaderDetail)
            Else
                ' Sorting first makes the RTF list results in their set order rather than their
                ' load order.
                path.Results.SortByOrder()
                If pathHeaderDetail Then
                    retVal += "\f0\fs17 " & getPathDetailRTF(path)

                End If
                For Each result In path.Results

                    ' An ED result may carry an embedded document in its value; this block can end
                    ' the whole rendering early.
                    If result.ResOBXValueType = "ED" Then
                        isED = True

                        Dim temp As String()
                        Dim data_Type As String ' OB OH
                        Dim sub_Type As String ' TXT RTF 
                        Dim tx_Type As String ' TXT RTF 
                        Dim enc_Type As String ' BASE64
                        Dim output As String

                        Try

                            temp = result.ResOBXObsValue.Split("^")

                            If temp.Length > 4 Then

                                data_Type = temp(0)
                                sub_Type = temp(1)
                                ' An empty type component falls back to the observation
                                ' identifier, which is used without UCase.
                                tx_Type = UCase(temp(2))
                                If String.IsNullOrEmpty(tx_Type) Then
                                    tx_Type = result.ResOBXObsIdentifier
                                End If

                                enc_Type = temp(3)

                                If UCase(enc_Type) = "BASE64" Then
                                    ' gotcha
                                    If tx_Type = "RTF" Then
                                        ' A decoded RTF attachment is already a complete document,
                                        ' so it is returned as it is, dropping the header and any
                                        ' results built so far.
                                        output = System.Text.ASCIIEncoding.ASCII.GetString( _
                                            System.Convert.FromBase64String(temp(4)))
                                        Return output
                                    ElseIf tx_Type = "TXT" Then

                                        ' Plain text is decoded with the system default encoding
                                        ' and escaped for RTF; Exit For then skips this result's
                                        ' table line and all results after it.
                                        output = System.Text.Encoding.Default.GetString( _
                                            System.Convert.FromBase64String(temp(4)))
                                        retVal &= formatTxtToRTF(output)
                                        Exit For

                                    ElseIf tx_Type = "PDF" OrElse result.ResOBXObsIdentifier = "PDF" Then
                                        ' PDF and ZIP content cannot be shown inline, so only a
                                        ' placeholder label is written and rendering stops.
                                        retVal += "PDF Document"
                                        Exit For
                                    ElseIf tx_Type = "ZIP" OrElse result.ResOBXObsIdentifier = "ZIP" Then
                                        retVal += "ZIP Document"
                                        Exit For
                                    End If

                                End If

                            End If

                        Catch ex As Exception

                        End Try


                    End If
                    ' Results are padded to a 37-character name column here; the shared width is
                    ' put back right after, so other callers of getResultText still see their own
                    ' width. An ED value that is not base64, has an unknown type, or fails to
                    ' decode falls through to this line and is shown as plain text.
                    Dim hold As Integer = TableFirstCol
                    TableFirstCol = 37
                    retVal += "\f0\fs17 " & getResultText(result) & "\par\pard "
                    TableFirstCol = hold
                    hasResults = True
                Next result
            End If
        End If
        ' Closes the group that getheader opened.
        If incHeadFoot Then
            retVal &= "}"
        End If

        Return retVal
    End Function
    ''' <summary>
    ''' Opens an RTF group whose colour table gives \cf1 black, \cf2 white and \cf3 red, the indexes
    ''' used by getResultText and getReplace. The font variant makes Courier New font f0 at 10 point
    ''' (fs20 counts half-points), which keeps the space padding lined up; the other variant sets
    ''' only 8 point.
    ''' </summary>
    Public Shared Function getheader(ByVal font As Boolean) As String

        If font = False Then
            Return "{\rtf1{\colortbl;\red0\green0\blue0;\red255\green255\blue255;\red255\green0\blue0;}\fs16 \pard "
        Else
            Return "{\rtf1{\fonttbl {\f0\fmodern\fcharset0\fprq1 Courier New;}}" & _
                    "{\colortbl;\red0\green0\blue0;\red255\green255\blue255;\red255\green0\blue0;}" & _
                    "\f0\fs20 \pard "

        End If

    End Function

#Region "Private Data Formatters"

    ''' <summary>
    ''' Single pass with a small state machine: in mode 0 characters are copied, a backslash starts
    ''' collecting an escape (mode 1), and the next backslash ends it (mode 2) so the whole sequence
    ''' is translated. Example: "{\E\rtf1" becomes "{\rtf1". Layout escapes such as \.sp\ or \.in..\
    ''' and unknown ones are dropped, and so is an escape left open at the end. Whitespace-only
    ''' input is returned unchanged.
    ''' </summary>
    Private Shared Function DeEscapeHL7FieldRtf(ByVal str As String)
        Dim c As Char
        Dim retVal As String = ""
        Dim idx As Int32 = 0
        Dim accum As String
        Dim mode As Int32
        If Trim(str) = "" Then
            Return str
        End If

        mode = 0
        accum = ""
        While idx < str.Length
            c = str.Chars(idx)
            If mode = 0 AndAlso c = "\" Then
                mode = 1
                accum = "\"
            ElseIf mode = 1 And c = "\" Then
                accum = accum & "\"
                mode = 2
            ElseIf mode = 0 Then
                retVal = retVal & c
            ElseIf mode = 1 Then
                accum = accum & c
            End If
            If mode = 2 Then
                mode = 0
                If accum = "\H\" Then
                    retVal = retVal & "\b "
                ElseIf accum = "\N\" Then
                    retVal = retVal & "\b0 "
                ElseIf accum = "\F\" Then
                    retVal = retVal & "|"
                ElseIf accum = "\R\" Then
                    retVal = retVal & "~"
                ElseIf accum = "\S\" Then
                    retVal = retVal & "^"
                ElseIf accum = "\T\" Then
                    retVal = retVal & "&"
                ElseIf accum = "\E\" Then
                    retVal = retVal & "\"
                ElseIf accum = "\.br\" Then
                    retVal = retVal & vbCrLf
                ElseIf accum = "\.sp\" Then
                ElseIf accum = "\.fi\" Then
                ElseIf accum = "\.nf\" Then
                ElseIf accum = "\.ce\" Then
                ElseIf accum.StartsWith("\.in") Then
                ElseIf accum.StartsWith("\.ti") Then
                ElseIf accum.StartsWith("\.sk") Then
                End If
            End If
            idx = idx + 1
        End While


        Return retVal

    End Function
    ''' <summary>
    ''' Builds one result line. FT, TX and ST values are formatted as text; any other type becomes a
    ''' value padded to ValCol, units padded to UnitCol, and the reference range in parentheses.
    ''' Example: value 5.2, units mmol/L, range 3.0-5.5 gives "5.2" plus 8 spaces, "mmol/L" plus 5
    ''' spaces, then "(3.0-5.5)".
    ''' </summary>
    Private Shared Function getResultText(ByVal res As HL7ResultDBObject)
        Dim retVal As String = ""
        Dim resText As String = Trim(res.ResOBXObsValue)
        If res.ResOBXValueType = "FT" OrElse res.ResOBXValueType = "TX" OrElse res.ResOBXValueType = "ST" Then

            ' Plain HL7 text goes through formatHL7Data, a PIT identifier through formatPittData
            ' with header detail on, and RTF content is de-escaped only when it starts with an
            ' escaped "{\rtf1".
            If Not res.IsRTF() AndAlso res.ResOBXObsIdentifier <> "PIT" Then
                resText = formatHL7Data(resText)
            ElseIf res.ResOBXObsIdentifier = "PIT" Then
                resText = formatPittData(resText)
            Else
                If Trim(resText).StartsWith("{\E\rtf1") Then
                    resText = DeEscapeHL7FieldRtf(resText)
                Else
                    resText = resText
                End If
            End If
        Else

            resText = PadR(Trim(res.ResOBXObsValue), ValCol) & PadR(Trim(res.ResOBXUnitsIdentifier), UnitCol)
            If Trim(res.ResOBXReferencesRange) <> "" Then
                resText = resText & "(" & Trim(res.ResOBXReferencesRange) & ")"
            End If
        End If
        Dim txt As String = res.ResOBXObsIdentifierText
        Dim plainTxt As String = txt
        ' A flag that is neither blank nor "N" is put before the name in bold red. plainTxt holds
        ' the same text without control words, so PadR measures only the visible characters.
        ' Example: flag H, name Sodium gives plainTxt "H Sodium" (8 characters), which is padded
        ' with Spc(29) for a 37-wide column.
        If Trim(res.ResOBXAbnormalFlag) <> "" AndAlso Trim(res.ResOBXAbnormalFlag) <> "N" Then
            txt = res.ResOBXAbnormalFlag & " " & txt
            plainTxt = txt
            txt = "\cf3\b " & txt & "\b0 "
        Else
            plainTxt = txt
            txt = "\cf1 " & txt
        End If
        If Trim(txt) <> "" Then
            ' FT and TX put the name on its own paragraph and indent the body by 600 twips, so
            ' they are never padded into columns.
            If res.ResOBXValueType = "FT" OrElse res.ResOBXValueType = "TX" Then
                txt = txt & "\par\li600 "
            End If
        End If
        If res.ResOBXValueType = "FT" OrElse res.ResOBXValueType = "TX" Then
            retVal = txt & HL7Common.UnEsc(resText)
        Else
            retVal = PadR(txt, TableFirstCol, plainTxt) & resText
        End If

        Return retVal

    End Function
    ''' <summary>
    ''' The order matters: "~" and "\.br\" become CRLF first, so they and any existing line breaks
    ''' all turn into \par. Other HL7 escapes are left as they are.
    ''' </summary>
    Public Shared Function formatHL7Data(ByVal val As String) As String
        val = val.Replace("~", vbCrLf)
        val = val.Replace("\.br\", vbCrLf)
        val = val.Replace(vbCrLf, "\par ")
        val = val.Replace("\H\", "\b ")
        val = val.Replace("\N\", "\b0 ")
        val = val.Replace("\T\", "&")

        Return val

    End Function

    ''' <summary>
    ''' Backslashes are escaped before braces so the backslashes added for braces are not doubled.
    ''' CRLF is reduced to LF before the \par replacement so each break yields one paragraph, while
    ''' a lone CR is left in place.
    ''' </summary>
    Private Shared Function formatTxtToRTF(ByVal txt As String)
        txt = txt.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
        txt = txt.Replace(vbCrLf, vbLf).Replace(vbLf, "\par ")
        txt = "\fi0\li10\fs17 " + txt
        Return txt
    End Function

    ''' <summary>
    ''' Each line whose trimmed first three characters read as a number through Val is treated as a
    ''' numbered line. With header detail, numbered lines lose their prefix. Without it, lines
    ''' numbered 1 to 129 are dropped and higher ones lose their prefix. Example: "005Name" becomes
    ''' "Name" or is dropped, and "130Result" becomes "Result" either way. Lines shorter than three
    ''' characters or without a number are kept as they are.
    ''' </summary>
    Private Shared Function formatPittData(ByVal val As String, Optional ByVal pathHeaderDetail As Boolean = True) As String
        Dim num As Int32
        Dim rd As StringReader
        Dim ln As String
        Dim retVal As String
        If pathHeaderDetail Then
            retVal = ""
            rd = New StringReader(val)
            ln = rd.ReadLine
            While ln IsNot Nothing
                If Trim(ln).Length >= 3 Then
                    num = Microsoft.VisualBasic.Val(Trim(ln).Substring(0, 3))
                    If num > 0 Then
                        ' A line that is only the number becomes an empty line.
                        If Trim(ln).Length = 3 Then
                            retVal &= vbCrLf
                        Else
                            retVal &= Trim(ln).Substring(3, Trim(ln).Length - 3) & vbCrLf
                        End If
                    Else
                        retVal &= ln & vbCrLf
                    End If
                Else
                    retVal &= ln & vbCrLf
                End If
                ln = rd.ReadLine

            End While
        Else
            retVal = ""
            rd = New StringReader(val)
            ln = rd.ReadLine
            While ln IsNot Nothing
                If Trim(ln).Length >= 3 Then
                    num = Microsoft.VisualBasic.Val(Trim(ln).Substring(0, 3))
                    If num <= 0 OrElse num > 129 Then
                        If Trim(ln).Length = 3 AndAlso num > 0 Then
                            retVal &= vbCrLf
                        ElseIf num > 129 Then
                            retVal &= Trim(ln).Substring(3, Trim(ln).Length - 3) & vbCrLf
                        Else
                            retVal &= ln & vbCrLf
                        End If
                    End If
                Else
                    retVal &= ln & vbCrLf
                End If
                ln = rd.ReadLine

            End While
        End If


        ' "\\R\\" is a regex pattern, so it matches the literal delimiter "\R\"; "~" needs no
        ' escaping.
        retVal = retVal.Replace(vbCrLf, "\par ")
        retVal = formatPittDataRtfReplace(retVal, "~")
        retVal = formatPittDataRtfReplace(retVal, "\\R\\")
        retVal = retVal.Replace("\T\", "&")
        retVal = "\fi0\li10\fs17 " & retVal
        Return retVal

    End Function
    ''' <summary>
    ''' Replaces each run of tags between two delimiters with their RTF control words plus one
    ''' space, which ends the last control word. Matches are found on the original text, and diff
    ''' tracks the total change in length so later match indexes still point into the edited
    ''' builder. Example: "~SBLDFG02~" (10 characters) becomes "\b\cf3\b " (9), so diff becomes -1.
    ''' An empty pair becomes a single space.
    ''' </summary>
    Private Shared Function formatPittDataRtfReplace(ByVal val As String, ByVal token As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim diff As Int32
        diff = 0
        sb.Append(val)
        Dim matches As MatchCollection
        Dim pattern, rep As String
        pattern = token & "(?<token>(FG\d\d)|(BG\d\d)|(SBLD)|(EBLD)|(SUND)|(EUND)|(SBLK)|(EBLK)|(DFLT))*" & token
        Dim r As New Regex(pattern)
        matches = Regex.Matches(sb.ToString, pattern)
        For Each m As System.Text.RegularExpressions.Match In matches
            rep = ""
            Dim g As Group
            g = m.Groups("token")
            For Each c As Capture In g.Captures
                ' A tag that getReplace does not list, such as FG17, returns Nothing and so adds
                ' nothing here.
                rep = rep & getReplace(c.Value)
            Next
            rep = rep & " "
            sb.Remove(m.Index + diff, m.Length)
            sb.Insert(m.Index + diff, rep)
            diff += (rep.Length - m.Length)
        Next
        Return sb.ToString
    End Function
    ''' <summary>
    ''' FG01 is black bold, FG02 to FG16 are red bold, and FG99 is black not bold. Background codes
    ''' are dropped, blink tags are shown as bold, and DFLT resets paragraph formatting.
    ''' </summary>
    Private Shared Function getReplace(ByVal val As String) As String
        Select Case val
            Case "FG01"
                Return "\cf1\b"
            Case "FG02", "FG03", "FG04", "FG05", "FG06", "FG07", "FG08", "FG09", "FG10", "FG11", "FG12", "FG13", "FG14", "FG15", "FG16"
                Return "\cf3\b"
            Case "FG99"
                Return "\cf1\b0"
            Case "BG01", "BG02", "BG03", "BG04", "BG05", "BG06", "BG07", "BG08", "BG09", "BG10", "BG11", "BG12", "BG13", "BG14", "BG15", "BG16"
                Return ""
            Case "BG99"
                Return ""
            Case "SBLD"
                Return "\b"
            Case "EBLD"
                Return "\b0"
            Case "SUND"
                Return "\ul"
            Case "EUND"
                Return "\ul0"
            Case "SBLK"
                Return "\b"
            Case "EBLK"
                Return "\b0"
            Case "DFLT"
                Return "\pard"
        End Select
    End Function
    ''' <summary>
    ''' The loop includes n, so the result is n+1 spaces; Spc(0) is one space.
    ''' </summary>
    Private Shared Function Spc(ByVal n As Int32) As String
        Dim retVal As String = ""
        For i As Int32 = 0 To n
            retVal = retVal & " "
        Next
        Return retVal
    End Function
    ''' <summary>
    ''' Pads str using the length of plainText when given, so RTF codes in str do not count toward
    ''' the width. It never cuts text, and because Spc adds one extra space, a short value ends up
    ''' n+1 characters wide.
    ''' </summary>
    Private Shared Function PadR(ByVal str As String, ByVal n As Int32, Optional ByVal plainText As String = Nothing) As String
        Dim matchVal As String
        If plainText IsNot Nothing Then
            matchVal = plainText
        Else
            matchVal = str
        End If
        If matchVal IsNot Nothing AndAlso matchVal.Length < n Then
            str = str & Spc(n - matchVal.Length)
        End If
        Return str

    End Function

    ''' <summary>
    ''' Writes a fixed block of labelled request and patient lines. The lines then go through the
    ''' same \par and tag changes as the Pitt text, so tags inside stored fields also turn into
    ''' formatting.
    ''' </summary>
    Private Shared Function getPathDetailRTF(ByVal path As HL7RequestDBObject) As String
        Dim ret As String = "\pard "
        ret = ret & ("Start Patient   :     " & path.RefPatientName) & vbCrLf
        ret = ret & (path.PatientAddress & vbCrLf)
        ' In a .NET custom date format "\/" is a literal slash, so the date keeps slashes whatever
        ' the culture's date separator.
        ret = ret & ("Birthdate:  " & path.RefPatient.DOB.ToString("dd\/MM\/yyyy") & "        Age: Y" & AgeFieldMerger.GetAge(path.RefPatient.DOB, #1/1/1700#) & "      Sex: " & path.RefPatient.sex & vbCrLf)
        ret = ret & ("Lab Reference :       " & path.FillerOrderNo & vbCrLf)
        ret = ret & ("Doctor :              " & path.DoctorName & vbCrLf)
        ret = ret & ("Performed :           " & path.ObsDate.ToString("dd\/MM\/yyyy") & vbCrLf)
        ret = ret & ("Test name:    " & Trim(path.UniversalSrvIDText).Replace("_", " ") & vbCrLf)
        ret = ret & (vbCrLf)

        ret = ret.Replace(vbCrLf, "\par ")
        ret = formatPittDataRtfReplace(ret, "~")
        ret = formatPittDataRtfReplace(ret, "\\R\\")
        ret = ret.Replace("\T\", "&")
        ret = "\fi0\li10\fs17 " & ret
        Return ret
    End Function

    ''' <summary>
    ''' Builds a complete printable document: a monospaced header, then a patient details table if
    ''' the user preference says Show, then the merged investigation results, then the closing
    ''' brace.
    ''' </summary>
    Public Shared Function getPrintRtf(ByVal pat As Patient, ByVal paths As HL7RequestDBObjectCollection) As String
        Dim ret As String
        ret = getheader(True)
        If CType(UserPreferences.getInstance.Item(Preferences.Path_Print_Demographic), UserPref).Value = UserPref.PreferenceValue.Show Then

            Dim pd As PatientDetails
            ' Full details are loaded by ID only when the passed patient is not already a
            ' PatientDetails; if the lookup returns Nothing, the table is left out.
            If TypeOf pat Is PatientDetails Then
                pd = pat
            Else

                pd = PatientDBLayer.getPatientDetailsByID(pat.ID)
            End If
            If pd IsNot Nothing Then

                Dim t As New RTFTableMaker
                t.BoldHeader = True
                Dim c As RTFColumnDef
                c = New RTFColumnDef
                ' The column names Col1 and Col2 match the GeneralRowObj properties set for each
                ' row below.
                c.Name = "Col1"
                c.Size = "2000"
                t.Columns.Add(c)
                c = New RTFColumnDef
                c.Name = "Col2"
                c.Size = "5000"
                t.Columns.Add(c)

                Dim al As New System.Collections.ArrayList

                Dim row As GeneralRowObj

                'name
                row = New GeneralRowObj
                row.Col1 = "Patient Name"
                row.Col2 = pd.FullName
                al.Add(row)

                'address
                row = New GeneralRowObj
                row.Col1 = "Address"
                Dim agg As New AggregareFieldMerger
                Dim text As String
                agg.FieldList.Add("1^addr1")
                agg.NewLines.Add(1)
                agg.FieldList.Add("1^addr2")
                agg.NewLines.Add(1)
                agg.FieldList.Add("1^suburb")
                agg.FieldList.Add("state")
                agg.FieldList.Add("pCode")
                text = agg.GetText(pd.rAddr)
                ' Address lines are joined with CRLF, which the table maker turns into RTF
                ' paragraph breaks.
                text = Trim(text)
                row.Col2 = text
                al.Add(row)

                'Medicare
                row = New GeneralRowObj
                row.Col1 = "Medicare No"
                agg = New AggregareFieldMerger
                agg.FieldList.Add("medicare")
                agg.FieldList.Add("/||medicareExt")
                row.Col2 = agg.GetText(pd)
                al.Add(row)

                'DVA
                row = New GeneralRowObj
                row.Col1 = "DVA No"
                row.Col2 = pd.DVANo
                al.Add(row)

                'Phones
                row = New GeneralRowObj
                row.Col1 = "Phone"
                Dim phones As String
                If Trim(pd.ctcDet.hPhone) <> "" Then
                    ' phones starts as Nothing, and & treats it as empty. If all three numbers are
                    ' blank it stays Nothing.
                    phones &= "(H): " & pd.ctcDet.hPhone & "    "
                End If
                If Trim(pd.ctcDet.wPhone) <> "" Then
                    phones &= "(W): " & pd.ctcDet.wPhone & "    "
                End If
                If Trim(pd.ctcDet.mobile) <> "" Then
                    phones &= "(M): " & pd.ctcDet.mobile
                End If
                row.Col2 = phones
                al.Add(row)

                t.DataSource = al
                t.HeaderAsCol = False
                t.Headers.Add("Patient Details")
                t.Headers.Add("")
                t.ShowHeader = True
                t.TableBorder = False
                ret &= t.getRTF

            End If

        End If

        ' Resets paragraph formatting after the table so the results do not inherit its layout.
        ret &= " \pard "
        ret &= InvestigationResultsMerger.GetText(paths)
        ret &= "}"
        Return ret
    End Function

#End Region

End Class
