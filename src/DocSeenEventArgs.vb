''' <summary>
''' Carries a document event and the DocSeen record it concerns to event handlers. The first
''' constructor wraps an existing record and stamps the event type onto it. The second builds a new
''' record from a correspondence and a staff member, and fills in the correspondence's seen date and
''' time the first time it is seen.
''' </summary>
Public Class DocSeenEventArgs
    Inherits EventArgs
    Public EventType As DocumentEventType
    Public doc As DocSeen

    Public Sub New(ByVal type As DocumentEventType, ByVal dc As DocSeen)
        EventType = type
        doc = dc
        ' The caller's record is changed in place, so its Type always matches EventType.
        doc.Type = type
    End Sub

    Public Sub New(ByVal type As DocumentEventType, ByVal corr As Correspondence, ByVal st As Staff)
        EventType = type
        Dim ndoc As New DocSeen
        ' With no staff member, doc is left as an empty DocSeen whose Type is never set.
        If Not st Is Nothing Then
            ndoc.Name = corr.Subject
            ndoc.DocumentType = corr.CorrDocType
            ndoc.CorrType = corr.CorrType
            ndoc.SeenByCode = st.Key
            ndoc.SeenByName = st.StaffName
            ' This literal equals the default Date value, so an unset seen date is filled only
            ' once, and the new time is written back to corr itself.
            If corr.SeenDate = #12:00:00 AM# Then
                If type = DocumentEventType.DocAddedSeen OrElse type = DocumentEventType.DocSeen Then
                    corr.SeenDate = Now
                    corr.SeenTime = Now
                End If
            End If
            ndoc.SeenDate = corr.SeenDate
            ndoc.SeenTime = corr.SeenTime
            ndoc.Type = type
        End If
        doc = ndoc
    End Sub

    Private Sub CreateEncounter(ByVal corr As Correspondence, ByVal st As Staff)

    End Sub
End Class
