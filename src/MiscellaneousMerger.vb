''' <summary>
''' Fills letter fields whose values come from the current date, time, signed-in staff member and
''' practice rather than from a database row. DataRetrieved and HasData both report True and GetData
''' does nothing, so the base merger always goes straight to ApplyRecord. That method picks the
''' value from the field's display name and writes it as plain text or RTF.
''' </summary>
Public Class MiscellaneousMerger
    Inherits BaseMerger


    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub

#Region " general functions"

#End Region

#Region " Data Centric Functions"

    'sets and returns whether data has been retrieved
    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            'readonly
        End Set
    End Property

    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)

    End Sub

    Protected Overrides Property HasData() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            'ReadOnly
        End Set
    End Property
#End Region

#Region " Apply the Record"
    Protected Overrides Function ApplyRecord(ByVal doc As Document, ByVal rec As DataRow, ByVal tf As TXTextControl.TextField, ByVal tef As TemplateField, ByVal hf As TXTextControl.HeaderFooter) As Boolean

        Dim h As Boolean = False
        Dim HasRtf As Boolean

        tf.Editable = True
        ' Editable is set before this check, so the field is left editable even when no template
        ' field is found and False is returned.
        If tef Is Nothing Then Return h

        HasRtf = False
        Dim s As String = ""
        'special fields handled with specific coding

        'use 1 function here

        Select Case UCase(tef.DisplayName)
            Case "COUNTER" 'need to handle # fields as well as date functions

            Case "CURRENT USER"
                s = mv_staff.Key 'sign In ID

            Case "DATE"
                ' The escaped slash is written literally rather than as the culture's date
                ' separator, so day 5 of month 3 gives 05/03/ followed by the four-digit year.
                s = Today.ToString("dd\/MM\/yyyy") ' application date fmt

            Case "DATE (LONG)"
                s = Today.ToString("ddd',' MMMM dd yyyy") 'not appdate setting

            Case "PRACTICE LETTERHEAD"
                ' RTF control words: \fs48 is a 24-point font (sizes are in half-points), \b and
                ' \i turn on bold and italic, \b0 ends bold, and \plain\fs28 resets to 14-point
                ' plain text for the address.
                s = getrtfheader & _
                                "\fs48\b\i " & mvar_practice.Name & "\b0\par\plain\fs28 " & PracticeMerger.EscapeRtf(mvar_practice.address.addr1)
                If Trim(mvar_practice.address.addr2) <> "" Then
                    s &= "\par " & PracticeMerger.EscapeRtf(mvar_practice.address.addr2)
                End If
                s &= "\par " & PracticeMerger.EscapeRtf(mvar_practice.address.suburb) & " " & PracticeMerger.EscapeRtf(mvar_practice.address.state) & " " & PracticeMerger.EscapeRtf(mvar_practice.address.pCode)
                ' The closing brace ends an RTF group, so the text is only well-formed RTF if
                ' getrtfheader opens one; \qc centres the rule line.
                s &= "\pard\cf1\par\qc" & " _____________\par\pard " & "}"
                HasRtf = True

            Case "TIME"
                s = Now.ToString("HH:mm")

            Case "USER LETTERHEAD"
                ' Trim drops the trailing space when MI is empty, so a first name with no middle
                ' initial yields just the first name.
                s = getrtfheader & _
                                "\fs48\b\i " & mv_staff.Title & " " & Trim(mv_staff.FirstName & " " & mv_staff.MI) & " " & mv_staff.LastName & "\b0\par\plain\fs28 " & PracticeMerger.EscapeRtf(mvar_practice.address.addr1)
                If Trim(mvar_practice.address.addr2) <> "" Then
                    s &= "\par " & PracticeMerger.EscapeRtf(mvar_practice.address.addr2)
                End If
                s &= "\par " & PracticeMerger.EscapeRtf(mvar_practice.address.suburb) & " " & PracticeMerger.EscapeRtf(mvar_practice.address.state) & " " & PracticeMerger.EscapeRtf(mvar_practice.address.pCode)
                s &= "\pard\cf1\par\qc" & " _____________\par\pard " & "}"
                HasRtf = True

        End Select
        ' The result is True whenever a template field was supplied, even for an empty value.
        h = True
        If Not HasRtf Then
            setText(doc.TextControl, tf, s, TXTextControl.StringStreamType.PlainText, hf)
        Else
            setText(doc.TextControl, tf, s, TXTextControl.StringStreamType.RichTextFormat, hf)
        End If
        Return h

    End Function

#End Region

End Class
