' Builds one RTF block from a patient's saved pathology requests for template merging. The
' instance GetText loads the requests into mNotes once and keeps them until reset. Unless All is
' set, it shows a selection dialog and removes the unselected requests from that cached
' collection. The shared GetText formats a collection it is handed. Both paths append each
' request's RTF followed by a centred separator rule, then wrap the whole text in
' PathologyTextManager's header and a closing brace.
Imports HWSCommon
Imports GPC.SMShared
Imports FirebirdSql.Data.FirebirdClient
Imports SearchObject
Imports CustomControls
Imports Sql = FirebirdSql.Data.FirebirdClient.FbDataAdapter


Public Class InvestigationResultsMerger
    Implements IComplexFieldMerger

#Region " Variables "
    ''' <summary>
    ''' When True, every loaded request is merged and the selection dialog is skipped.
    ''' </summary>
    Private mAll As Boolean
    ''' <summary>
    ''' Cached requests for the current patient. The dialog filters this collection in place, so
    ''' later calls before reset reuse the reduced set.
    ''' </summary>
    Private mNotes As HL7RequestDBObjectCollection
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

#End Region

#Region " ReSet "
#End Region

    Public Sub reset()
        ' Clearing the cache makes the next GetText reload from the database and, unless All is
        ' set, show the dialog again.
        mNotes = Nothing

    End Sub

#Region " Private "

#End Region

#Region " Functions "

    ''' <summary>
    ''' With header = False the result is only the concatenated request bodies, with no opening
    ''' header and no closing brace, so it can be placed inside another RTF document.
    ''' </summary>
    Public Shared Function GetText(ByVal mNotes As HL7RequestDBObjectCollection, Optional ByVal header As Boolean = True) As String

        Dim strText As String
        Dim req As HL7RequestDBObject
        Dim result As String
        Dim skipAbnormal As Boolean
        strText = ""


        If Not mNotes Is Nothing Then
            For Each req In mNotes
                skipAbnormal = False
                result = PathologyTextManager.getRTFFormat(req, True, False, True, True, skipAbnormal)
                strText = strText & result
                ' Each request is followed by blank paragraphs and a centred underscore rule to
                ' separate it from the next; the rule also follows the last request.
                strText = strText & "\pard\cf1\par\par\qc _____________\par\par\par\pard "
            Next

        End If


        ' An empty or null collection returns "" with no header, so callers can test the result
        ' for emptiness.
        If strText <> "" Then
            If header Then
                strText = PathologyTextManager.getheader(True) & strText
                ' The brace closes the group that the header opens.
                strText = strText & "}"
            End If
        End If


        Return strText
    End Function
    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim strText As String
        Dim req As HL7RequestDBObject
        Dim lookupForm As FrmSelect
        Dim index As Integer

        Dim result As String
        Dim skipAbnormal As Boolean
        strText = ""
        If Not rec Is Nothing Then
            If mNotes Is Nothing Then
                ' The query runs only while the cache is empty, so repeated merges for the same
                ' patient reuse one load.
                mNotes = HL7MessageProcessDBLayer.getSavedRequestsbyPatID(rec.Item("PATIENT_ID"), True, True)
            End If

            If Not All Then
                If Not mNotes Is Nothing AndAlso mNotes.Count > 0 Then
                    Dim stream As IO.Stream

                    ' The dialog's layout is read from PathologyLookup.gxl in the lookups folder,
                    ' opened for reading with shared read access.
                    stream = MdlCommon.GetFilestream(MdlCommon.GetPath(MdlCommon.Paths.Lookups) & "PathologyLookup.gxl", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 2, 500, False, False)
                    lookupForm = New FrmSelect(stream, mNotes, "Please Select a Pathology", "Select Pathology")
                    MdlCommon.Theme.LoadColorSchemeInSingleForm(lookupForm)
                    ' After the modal dialog closes, each request's Selected flag decides whether
                    ' it stays in mNotes.
                    lookupForm.ShowDialog()
                    lookupForm.Dispose()
                    stream.Close()

                    ' The index advances only when an item is kept, because Remove shifts later
                    ' items down. Example with three requests where only the second is selected:
                    ' at index 0 the first is removed; index 0 now holds the kept second, so index
                    ' becomes 1; the third is removed and the loop ends with Count 1.
                    Do While index < mNotes.Count

                        req = mNotes.Item(index)
                        If req.Selected = False Then
                            mNotes.Remove(req)
                        Else
                            index = index + 1
                        End If
                    Loop

                End If
            End If


            If Not mNotes Is Nothing Then
                For Each req In mNotes
                    skipAbnormal = False
                    result = PathologyTextManager.getRTFFormat(req, True, False, True, True, skipAbnormal)
                    strText = strText & result
                    strText = strText & "\pard\cf1\par\par\qc _____________\par\par\par\pard "
                Next

            End If
        End If
        ' Text that is only whitespace counts as empty. isRtf is set only when there is content;
        ' otherwise it keeps the caller's value.
        If Not Trim(strText) = "" Then
            isRtf = True
            strText = PathologyTextManager.getheader(True) & strText
            strText = strText & "}"
        End If
        Return strText
    End Function


#End Region

End Class
