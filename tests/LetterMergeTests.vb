Imports TXTextControl
Imports Xunit

''' <summary>
''' A letter template loaded into the text control (the stand-in in stubs/) and merged through
''' LetterDocument and the field providers: the fields in the text and in a header are replaced by
''' their values, and a field no provider knows is removed.
''' </summary>
<Collection("Database")>
Public Class LetterMergeTests

    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    <Fact>
    Public Sub MergeReplacesTheTemplatesFieldsInTheTextAndTheHeader()
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        tmp.setContent("{\rtf1\ansi{\fonttbl{\f0 Arial;}}" & _
            "{\header Printed {\field{\*\fldinst MERGEFIELD DateLong}{\fldrslt <Miscellaneous:Date (long)>}}\par}" & _
            "Seen on {\field{\*\fldinst MERGEFIELD Date}{\fldrslt <Miscellaneous:Date>}}" & _
            "{\field{\*\fldinst MERGEFIELD Thing}{\fldrslt <Nobody:Thing>}}.\par Regards\par}")
        Dim tx As New TextControl

        Dim doc As LetterDocument = LetterDocument.LoadLetterFromTemplate(tx, tmp, Nothing, True)
        doc.Merge()

        Assert.Equal("Seen on " & Today.ToString("dd\/MM\/yyyy") & "." & vbCrLf & "Regards" & vbCrLf, tx.Text)
        Dim header As String = ""
        For Each s As Section In tx.Sections
            For Each h As HeaderFooter In s.HeadersAndFooters
                header &= h.Text
            Next
        Next
        Assert.Equal("Printed " & Today.ToString("ddd',' MMMM dd yyyy") & vbCrLf, header)
    End Sub

    <Fact>
    Public Sub MergeFillsThePatientsFieldsFromTheDatabase()
        Dim p As PatientDetails = PatientTests.Register("anna")
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        tmp.setContent("{\rtf1\ansi Dear {\field{\*\fldinst MERGEFIELD F}{\fldrslt <Patient Demographics:First Name>}} " & _
            "{\field{\*\fldinst MERGEFIELD S}{\fldrslt <Patient Demographics:Surname>}}, " & _
            "born {\field{\*\fldinst MERGEFIELD D}{\fldrslt <Patient Demographics:DOB>}}\par}")
        Dim ids As New ArrayList
        ids.Add(New RecordID(RecordIdType.PatientId, p.ID))
        Dim tx As New TXTextControl.TextControl

        LetterDocument.LoadLetterFromTemplate(tx, tmp, ids, True).Merge()

        Dim surname As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(p.name.lastName.ToLower())
        Assert.Equal("Dear Anna " & surname & ", born 17/05/1980" & vbCrLf, tx.Text)
    End Sub

    <Fact>
    Public Sub MergeDrawsEachProvidersFieldsFromItsOwnRecord()
        Dim p As PatientDetails = PatientTests.Register("Fay")
        Dim doctor As Integer = AppointmentTests.NewStaff("LMD" & p.ID)
        Dim appt As Appointment = AppointmentTests.Book(doctor, New Date(2031, 3, 4), p.ID)
        appt.Procedure = "Skin check"
        AppointmentFactory.saveAppointment(appt)
        Dim recall As AppRecall = RecallTests.NewRecall(p.ID, doctor, "Pap smear", New Date(2031, 6, 1))
        Dim addressee As New AddBook
        addressee.Suburb = "Devonport"
        modDeclare.mvar_practice = New Practice
        modDeclare.mvar_practice.Name = "Riverside Clinic"

        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        Dim fields As String() = {"Head of Family:Name", "Appointment:For Date", "Appointment:Procedure",
            "Addressee:City", "MailMerge:Recall Reason", "Practice:Name"}
        tmp.setContent("{\rtf1\ansi " & String.Join("|", fields.Select(Function(f, i) "{\field{\*\fldinst MERGEFIELD F" & i & "}{\fldrslt <" & f & ">}}")) & "\par}")
        Dim ids As New ArrayList
        ids.Add(New RecordID(RecordIdType.PatientId, p.ID))
        ids.Add(New RecordID(RecordIdType.AppointmentId, appt.ID))
        ids.Add(New RecordID(RecordIdType.RecallId, recall.ID))
        ids.Add(New RecordID(RecordIdType.AddressId, 0) With {.Object = addressee})
        Dim tx As New TXTextControl.TextControl

        LetterDocument.LoadLetterFromTemplate(tx, tmp, ids, True).Merge()

        Assert.Equal(String.Join("|", {"FAY " & p.name.lastName.ToUpper(),
            "04/03/2031", "Skin Check", "Devonport", "Pap Smear", "Riverside Clinic"}) & vbCrLf, tx.Text)
    End Sub

End Class
