' Merges a patient's encounter notes into one RTF document. Notes are loaded once and cached until
' reset. With Current set, the load uses GetTodaysNotesByPatientID; otherwise it loads all of the
' patient's notes. Unless Current or All is set, a selection dialog prunes the cached notes. Each
' note's top, body and bottom RTF from EncounterTextManager is appended to a hidden RichTextBox,
' and that control's Rtf becomes the result.
Imports GPC.SMShared
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient
Imports SearchObject
Imports CustomControls
Imports Sql = FirebirdSql.Data.FirebirdClient.FbDataAdapter


Public Class ProgressNotesMerger
    Implements IComplexFieldMerger

#Region " Variables "
    ''' <summary>
    ''' When True, and Current is False, every note is merged without the selection dialog.
    ''' </summary>
    Private mAll As Boolean
    Private mNotes As EncounterNotes
    Private encText As New EncounterTextManager
    ''' <summary>
    ''' Selects today's notes and suppresses the dialog; it is read only when the cache is empty, so
    ''' changing it takes effect after reset.
    ''' </summary>
    Private mCurrent As Boolean
#End Region

#Region " Public Property "
    Public Property All() As Boolean
        Get
            Return mAll
        End Get
        Set(ByVal Value As Boolean)
            mAll = Value
        End Set
    End Property

    Public Property Current() As Boolean
        Get
            Return mCurrent
        End Get
        Set(ByVal Value As Boolean)
            mCurrent = Value
        End Set
    End Property
#End Region

#Region " ReSet "
#End Region

    Public Sub reset()
        mNotes = Nothing

    End Sub

#Region " Private "
    ''' <summary>
    ''' The header opens the RTF group and defines a colour table. Callers must append "}" to close
    ''' it.
    ''' </summary>
    Private Function getheader() As String
        Dim sb As New Text.StringBuilder
        sb.Append("{\rtf1")

        sb.Append("{{\colortbl;\red0\green0\blue0;\red255\green255\blue255;\red180\green0\blue0;\red0\green180\blue0;\red0\green0\blue180;\red0\green0\blue0;\red0\green0\blue0;}}")

        sb.Append("\pard ")
        Return sb.ToString
    End Function
#End Region

#Region " Functions "
    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim strText As String
        Dim noteText As String
        Dim note As EncounterNote
        Dim lookupForm As FrmSelect
        Dim index As Integer
        Dim rtb As RichTextBox

        strText = ""
        ' The RichTextBox joins the fragments: each one is inserted as RTF at the end, and the
        ' control's Rtf property returns the combined document.
        rtb = New RichTextBox
        rtb.Font = New Font("Times New Roman", 10, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' The control starts as an empty document built from the header.
        rtb.Rtf = Me.getheader & "}"
        If Not rec Is Nothing Then
            If mNotes Is Nothing Then
                If Not Current Then
                    mNotes = EncounterNoteDBLayer.GetByPatientID(rec.Item("PATIENT_ID"), Nothing, Nothing, Nothing, True, False)
                Else
                    mNotes = EncounterNoteDBLayer.GetTodaysNotesByPatientID(rec.Item("PATIENT_ID"), Nothing, Nothing)
                End If

            End If

            ' The dialog runs only when neither flag is set; Current mode merges its loaded notes
            ' without choosing.
            If Not Current And Not All Then
                If Not mNotes Is Nothing AndAlso mNotes.Count > 0 Then
                    Dim stream As IO.Stream

                    stream = MdlCommon.GetFilestream(MdlCommon.GetPath(MdlCommon.Paths.Lookups) & "ProgressNotesLookup.gxl", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 2, 500, False, False)
                    lookupForm = New FrmSelect(stream, mNotes, "Please Select a Notes", "Select Notes")
                    MdlCommon.Theme.LoadColorSchemeInSingleForm(lookupForm)
                    lookupForm.ShowDialog()
                    lookupForm.Dispose()
                    stream.Close()

                    ' The index advances only on kept notes, because Remove shifts later items
                    ' down into the current position.
                    Do While index < mNotes.Count

                        note = mNotes.Item(index)
                        If note.Selected = False Then
                            mNotes.Remove(note)
                        Else
                            index = index + 1
                        End If
                    Loop

                End If
            End If


            If Not Current Then
                If Not mNotes Is Nothing Then
                    For Each note In mNotes
                        ' strText serves only as a flag that at least one note was appended; it is
                        ' replaced by the control's RTF at the end.
                        strText = "1"

                        noteText = encText.getRTFTopText(note, True, False)

                        ' A zero-length selection at the end moves the caret there, so assigning
                        ' SelectedRtf appends instead of replacing text.
                        rtb.Select(rtb.TextLength, 0)
                        rtb.SelectedRtf = noteText

                        noteText = encText.getRTFNotesText(note, True, False)

                        rtb.Select(rtb.TextLength, 0)
                        rtb.SelectedRtf = noteText
                        ' The bottom section is requested with both flags False, unlike the top
                        ' and body sections.
                        noteText = encText.getRTFBottomText(note, False, False)

                        rtb.Select(rtb.TextLength, 0)
                        rtb.SelectedRtf = noteText
                    Next

                End If
            Else
                If Not mNotes Is Nothing Then
                    For Each note In mNotes
                        ' In Current mode each note's date is also checked, so only notes whose
                        ' NotesDate falls on today's date are merged.
                        If note.NotesDate.Date = Today.Date Then
                            strText = "1"
                            noteText = encText.getRTFTopText(note, True, False)

                            rtb.Select(rtb.TextLength, 0)
                            rtb.SelectedRtf = noteText

                            noteText = encText.getRTFNotesText(note, True, False)

                            rtb.Select(rtb.TextLength, 0)
                            rtb.SelectedRtf = noteText
                            noteText = encText.getRTFBottomText(note, False, False)

                            rtb.Select(rtb.TextLength, 0)
                            rtb.SelectedRtf = noteText
                        End If
                    Next
                End If

            End If
        End If
        ' If no note was appended the result is "" and isRtf is left unchanged.
        If Not strText = "" Then
            isRtf = True
            strText = rtb.Rtf
        End If
        rtb.Dispose()

        Return strText
    End Function
    Private Function getResult(ByVal row As DataRow) As String

        Return Nothing
    End Function



#End Region

End Class
