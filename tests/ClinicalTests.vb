Imports Xunit
Imports FirebirdSql.Data.FirebirdClient
Imports AllDataObjects

''' <summary>
''' The clinical record's jobs against the test database: progress notes with their measurements,
''' coded terms and examinations, allergies, habits, histories, immunisations.
''' </summary>
<Collection("Database")>
Public Class ClinicalTests
    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    ''' <summary>A patient ID no other test uses (no PATIENT row is needed by these jobs).</summary>
    Private Function NewPatientID() As Integer
        Return CInt(Scalar("select gen_id(GEN_PATIENT_ID, 1) from rdb$database"))
    End Function

    Private Function Scalar(ByVal sql As String) As Object
        Using conn As New FbConnection(db.ConnectionString)
            conn.Open()
            Using cmd As New FbCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function NewNote(ByVal patientId As Integer, ByVal text As String) As EncounterNote
        Dim note As New EncounterNote
        note.PatientID = patientId
        note.NotesDate = Today
        note.Notes = text
        Return note
    End Function

    <Fact>
    Public Sub ProgressNoteWithExtractedVitalsIsSavedLoadedAndRendered()
        Dim pid As Integer = NewPatientID()
        Dim note As EncounterNote = NewNote(pid, "Review. bp 130/85, weight 80 height 160")
        ExtractMeasurements.Extract(note, note.Notes, Nothing)
        EncounterNoteDBLayer.Save(note)

        Dim loaded As EncounterNote = EncounterNoteDBLayer.GetByPatientID(pid, Nothing, Nothing, Nothing, True, True)(0)
        Assert.Equal(note.ID, loaded.ID)
        Assert.Equal(4, loaded.Measurements.Count)
        Assert.Equal("Review. bp 130/85, weight 80 height 160" & "BP 130/85 Weight 80 Height 160 BMI 31.25" & vbCrLf, _
                     New EncounterTextManager().getPlainText(loaded))
    End Sub
End Class
