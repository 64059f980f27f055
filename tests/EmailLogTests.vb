Imports AllDataObjects
Imports Xunit

' The e-mail (secure message) log: outgoing messages, their acknowledgements, search and delete.
<Collection("Database")>
Public Class EmailLogTests

    ''' <summary>
    ''' Saves a log entry with a fixed patient and a 17-character control ID, made of "M" and 16
    ''' upper-case hex digits. This lets each test find its own message by that ID. The tests read
    ''' EmailLogId after this call, so Save is expected to fill it in.
    ''' </summary>
    Private Shared Function Logged(ByVal direction As EmailDirection, ByVal status As EmailStatus) As EmailLogItem
        Dim item As New EmailLogItem With {.EmailDate = Now, .PatientId = 7, .PateintName = "Test Patient",
            .EmailDirection = direction, .EmailMsgType = EmailMsgType.REF, .EmailStatus = status,
            .EmailMsgControlId = "M" & Guid.NewGuid().ToString("N").Substring(0, 16).ToUpper()}
        EmailLogDB.Save(item)
        Return item
    End Function

    <Fact>
    Public Sub AnOutgoingMessageIsLoggedAcknowledgedFoundAndDeleted()
        Dim item = Logged(EmailDirection.Out, EmailStatus.Sent)
        Dim saved = EmailLogDB.GetByID(item.EmailLogId)
        Assert.Equal(item.EmailMsgControlId, saved.EmailMsgControlId)
        Assert.Equal(EmailStatus.Sent, saved.EmailStatus)
        Assert.True(EmailLogDB.MessageIDExist(item.EmailMsgControlId))

        ' The acknowledgement carries the code "AE" and is matched by message ID. It turns the
        ' entry's status to AckError and stores the error text in upper case.
        EmailLogDB.UpdateByMsgID(item.EmailMsgControlId, "AE", "Rejected", "ACK" & item.EmailLogId)
        saved = EmailLogDB.GetByID(item.EmailLogId)
        Assert.Equal(EmailStatus.AckError, saved.EmailStatus)
        Assert.Equal("REJECTED", saved.EmailErrorMessage)
        ' The outgoing entry shows up in the "Out" search and not in the "In" search.
        Assert.Contains(EmailLogDB.Search("Out", True), Function(x) x.EmailLogId = item.EmailLogId)
        Assert.DoesNotContain(EmailLogDB.Search("In", False), Function(x) x.EmailLogId = item.EmailLogId)

        saved.EmailFilePath = "OUT/1.REF"
        EmailLogDB.Save(saved)
        Assert.Equal("OUT/1.REF", EmailLogDB.GetByID(item.EmailLogId).EmailFilePath)

        ' SetDelete only marks the entry. The check is that GetUndeleted leaves it out.
        EmailLogDB.SetDelete(saved)
        Assert.DoesNotContain(EmailLogDB.GetUndeleted(), Function(x) x.EmailLogId = item.EmailLogId)
    End Sub

    <Fact>
    Public Sub AnAcknowledgementOfAnUnknownMessageIsFlaggedOnTheAcknowledgement()
        Dim ack = Logged(EmailDirection.In, EmailStatus.Received)
        ' The acknowledgement names a message ID that was never logged. So the flag is set on the
        ' entry whose control ID is passed last, which is the acknowledgement itself.
        EmailLogDB.UpdateByMsgID("NO-SUCH-MESSAGE", "AA", "", ack.EmailMsgControlId)
        Dim saved = EmailLogDB.GetByID(ack.EmailLogId)
        Assert.Equal(EmailStatus.AckUnknown, saved.EmailStatus)
        Assert.Equal("UNKNOWN MSG ID", saved.EmailErrorMessage)
    End Sub

End Class
