' Builds an outgoing HL7 correspondence message for one recipient and writes it to a new ".ref"
' file in a given folder, then records the send. GenerateEmailLetter loads the practice, patient,
' sending staff member and address-book entries, and turns the comma-separated copy-to ids into an
' AddBooks collection. It then picks an HL7 generator by message type and lets it write through an
' open file stream. Only when the addressee is also the primary recipient does it call UpdateDB to
' mark the PATIENT_CORRESPONDENCE row "SENT" and save an EmailLogItem. Failures reach the caller
' as exceptions.
Imports System.IO
Imports HWSCommon.Enums
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' This Class creates an HL7 message which is an Email for the recipient
''' </summary>
''' <remarks></remarks>
Public Class EmailLetter

    Public Shared SwVerionNo As String


    ''' <summary>
    ''' Gemerate the Text Of the email from HL7 and Creates Body of the Email
    ''' </summary>
    ''' <param name="corrId"></param>
    ''' <param name="pracProfileId"></param>
    ''' <param name="patientId"></param>
    ''' <param name="staffId"></param>
    ''' <param name="addressId"></param>
    ''' <param name="msgType">MessageType </param>
    ''' <returns></returns>
    ''' <remarks>Creates audit log entries for correspondence</remarks>
    Public Shared Function GenerateEmailLetter(ByVal fileStorePath As String, ByVal StorePath As String, ByVal corrId As Integer, ByVal pracProfileId As Integer, ByVal patientId As Integer, ByVal staffId As Integer, ByVal addressId As Integer, msgFormat As String, ByVal msgType As HWSCommon.Enums.AddBookMessageType, ByVal data As MemoryStream, ByVal primaryRecipient As Integer, ByVal copyToRecipients As String, ByVal accountID As String) As String

        Dim prac As Practice = PracticeFactory.getPracticeById(pracProfileId)
        Dim pat As Patient = PatientDBLayer.getPatientDetailsByID(patientId)
        Dim send_to As StaffDetails = StaffFactory.getStaffDetailsById(staffId)
        Dim addrbook As AddBook = AddBookDbLayer.getAddressBookById(addressId)
        Dim addrbookToRecipient As AddBook = AddBookDbLayer.getAddressBookById(primaryRecipient)

        Dim addrbookCopyToRecipients As AddBook
        Dim addrbookcCopyToRecipients As AddBooks
        ' Collects the copy-to entries; empty, blank or Nothing input gives an empty collection,
        ' because Trim(Nothing) yields "" and a lone "" fails IsNumeric.
        addrbookcCopyToRecipients = New AddBooks
        'Add the Copy to Addresss to the Collection
        Dim mystring As String
        Dim myarray1 As String()
        mystring = Trim(copyToRecipients)
        'Splitting the copyToRecipients ids using a delimeter ","
        myarray1 = mystring.Split(CChar(","))
        ' Non-numeric pieces are skipped, and a failed lookup for one id is swallowed so the other
        ' copies still go out; for example "12, 15,x" yields entries 12 and 15, since
        ' Integer.Parse accepts the leading space.
        For Each mystring In myarray1
            If IsNumeric(mystring) Then
                Try
                    addrbookCopyToRecipients = AddBookDbLayer.getAddressBookById(Integer.Parse(mystring))
                    addrbookcCopyToRecipients.Add(addrbookCopyToRecipients) 'Adds Address to collection of Addresses
                Catch ex As Exception

                End Try
            End If
        Next

        Dim hl7Result As HL7Data

        ' The one message control id serves as the output file name and as the value stored in
        ' EMAIL_MESSGAE_CTRL_ID, which ties the file to the correspondence row.
        Dim messageControlID As String = ReferralToHL7.GetMessageID()
        ' A blank folder throws before any file is created; a missing trailing backslash is
        ' appended so that "C:\out" becomes "C:\out\" before it is joined to the file name.
        If Trim(StorePath) = "" Then
            Throw New System.Exception("File path not specified")
        Else
            If Not Trim(StorePath).EndsWith("\") Then
                StorePath = Trim(StorePath) + "\"
            End If
        End If

        ' FileMode.CreateNew throws if a file with this id already exists, so an earlier message
        ' is never overwritten; because this runs before the Try, a failure here needs no Close.
        Dim objfs As FileStream = New FileStream(StorePath + messageControlID + ".ref", FileMode.CreateNew, FileAccess.Write)
        Try
            Dim refToHL7 As ReferralToHL7
            ' MO and Argus get their own generator types; every other message type uses the base
            ' ReferralToHL7.
            If msgType = AddBookMessageType.MO Then
                refToHL7 = New ReferralToHL7MO

            ElseIf msgType = AddBookMessageType.Argus Then
                refToHL7 = New ReferralToHL7Argus

            Else
                refToHL7 = New ReferralToHL7
            End If
            ' Recipients are set on the generator before GenerateHL7 runs; GenerateHL7 also
            ' receives the open output stream.
            refToHL7.CopyTo = addrbookcCopyToRecipients
            refToHL7.PrimaryRecipient = addrbookToRecipient
            hl7Result = refToHL7.GenerateHL7(messageControlID, msgFormat, prac, pat, send_to, addrbook, accountID, data, objfs)
        Catch ex As System.Exception
            ' The Finally block still closes the stream before the exception propagates; nothing
            ' here deletes the .ref file that was created.
            Throw
        Finally
            'Flush n Close the input/output stream
            objfs.Close()
        End Try

        ' Errors from the status update or the log entry are passed on to the caller. Otherwise,
        ' once the file is written, the method returns SUCCESS.
        Try
            ' Only the call for the primary recipient touches the database and log, so the
            ' correspondence row is updated once even when the same letter is also written for
            ' copy-to recipients.
            If addressId = primaryRecipient Then
                UpdateDB(corrId, messageControlID, addrbook.FirstName + " " + addrbook.LastName, "SENT")
                ' With no HL7 result the row is still marked SENT, but no log entry is saved.
                If hl7Result IsNot Nothing Then
                    Dim logItem As New EmailLogItem

                    logItem.CorrId = corrId
                    logItem.EmailDate = DateTime.Now
                    logItem.EmailDirection = EmailDirection.Out
                    logItem.EmailPlacerOrderNo = hl7Result.PlacerOrderNumber
                    logItem.PateintName = pat.PatientFullName
                    logItem.PatientId = pat.ID
                    logItem.StaffId = send_to.ID
                    logItem.StaffName = send_to.NameString
                    logItem.EmailFromToName = addrbook.DisplayName
                    logItem.EmailStatus = EmailStatus.Sent
                    logItem.EmailMsgType = EmailMsgType.REF

                    EmailLogDB.Save(logItem, Nothing)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try

        ' Always the literal "SUCCESS"; every failure arrives as an exception instead of a
        ' different return value.
        Return "SUCCESS"

    End Function

    ''' <summary>
    ''' Sets the message id, recipient name and status on one PATIENT_CORRESPONDENCE row through
    ''' named parameters. The pooled handler is released with False after success and with True when
    ''' an exception occurs, and the exception is then traced and rethrown.
    ''' </summary>
    Public Shared Sub UpdateDB(ByVal corrID As Integer, ByVal msgID As String, ByVal sentTo As String, ByVal status As String)
        Dim selCMD As FbCommand
        Dim updateCMD As String = "update PATIENT_CORRESPONDENCE " + _
                                                "set EMAIL_MESSGAE_CTRL_ID = @EMAIL_MESSGAE_CTRL_ID," + _
                                                "EMAIL_SENT_TO = @EMAIL_SENT_TO," + _
                                                "EMAIL_STATUS=@EMAIL_STATUS " + _
                                                "where PATIENT_CORRESPONDENCE_ID = @PATIENT_CORRESPONDENCE_ID"


        Dim pool As HWSCommon.IDBHandler
        Try
            pool = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            selCMD = pool.getCommand

            selCMD.CommandText = updateCMD

            selCMD.Parameters.Add("@EMAIL_MESSGAE_CTRL_ID", msgID)
            selCMD.Parameters.Add("@EMAIL_SENT_TO", sentTo)
            selCMD.Parameters.Add("@EMAIL_STATUS", status)
            selCMD.Parameters.Add("@PATIENT_CORRESPONDENCE_ID", corrID)

            pool.executeCmd(selCMD)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(pool, False)

        Catch e As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(pool, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: EmailLetter Method: UpdateDB " + e.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads an entire file as ASCII text, closes the stream on both the success and the failure
    ''' path, and rethrows any read error.
    ''' </summary>
    Private Shared Function GetFile(ByVal path As String) As String
        Dim msg As String = Nothing
        Dim insFile As FileStream
        insFile = New FileStream(path, FileMode.Open, FileAccess.Read)
        Try
            Dim sr As New StreamReader(insFile, System.Text.Encoding.ASCII)

            msg = sr.ReadToEnd()

            insFile.Close()
        Catch ex As Exception
            Try
                insFile.Close()
            Catch ex2 As Exception
                'Nothing to be done
            End Try
            Throw ex
        End Try
        Return msg
    End Function

End Class
