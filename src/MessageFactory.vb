' Stores and reads internal staff messages through a pooled database handler. MessageFactory
' builds SQL text that inserts a message with INTERNAL_MESSAGE_INSERT, reads back its id, and then
' inserts one MESSAGE_STAFF_INSERT row per recipient on the same handler. saveMessages can also
' record a Correspondence entry for a patient on that handler. The read methods return either one
' message's subject, content and patient name, or a table of sent messages with one row per
' recipient. MessageStaff holds one recipient row; saveMessages sets its message id and new flag
' before inserting it.
Imports HWSCommon

Public Class MessageFactory
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Only a message still flagged new is inserted: a Nothing message or one already saved returns
    ''' Nothing before any database work. coll is read late-bound as MessageStaff-like items and,
    ''' being a VB Collection, is indexed from 1.
    ''' </summary>
    Public Shared Function saveMessages(ByVal mes As Message, ByVal coll As Collection, Optional ByVal mpatient As Patient = Nothing)
        Dim dbhandler As IDBHandler
        Dim reader As IDataReader
        Dim mid As Integer
        If mes Is Nothing Then
            Return Nothing
        End If
        If (Not mes.IsNew) Then
            Return Nothing
        End If

        Dim qry As String

        ' The procedure returns the new message id in the first column, and the arguments must
        ' follow its parameter order. ReplyOf is appended as a raw number with no DBFunction
        ' conversion.
        qry = "SELECT * FROM INTERNAL_MESSAGE_INSERT("
        qry = qry & DBFunction.StringToDB(mes.Importance) & ","
        qry = qry & DBFunction.StringToDB(mes.Subject, True, False) & ","
        qry = qry & DBFunction.StringToDB(mes.Content, True, False) & ","
        qry = qry & mes.ReplyOf & ","
        qry = qry & DBFunction.StringToDB(mes.MessageFrom) & ","
        qry = qry & DBFunction.BoolToDB(mes.Reply) & ","
        qry = qry & DBFunction.IntToDB(mes.PatientID)
        qry = qry & ")"
        Try
            dbhandler = DBPoolHandlerFactory.GetInstance().getNewHandler()

            reader = dbhandler.executeQry(qry)

            ' If no row comes back, mid keeps its default 0, mes stays flagged new, and the
            ' recipient rows below are written with message id 0.
            If reader.Read Then
                mes.setId(reader.GetInt32(0))
                mid = reader.Item(0)
                mes.clearNew()
                mes.clearDirty()
            End If

            Dim i As Integer
            Dim sfrom As String
            Dim sto As String
            sfrom = mes.MessageFrom
            sto = ""
            'Now save MessageStaff
            For i = 1 To coll.Count
                ' Each recipient is stamped with the new id and forced new, so the IsNew test
                ' below passes for every item. Setting MessageID to a different value also marks
                ' the item dirty.
                coll(i).messageid = mid
                coll(i).makenew()

                If coll(i).IsNew Then
                    Dim qryms As String

                    qryms = "execute procedure MESSAGE_STAFF_INSERT("
                    qryms = qryms & coll(i).MessageID & ","
                    qryms = qryms & coll(i).StaffID & ","
                    qryms = qryms & DBFunction.StringToDB(coll(i).MsgTimeStamp, True, True) & ","
                    qryms = qryms & coll(i).ReplyID & ","
                    qryms = qryms & DBFunction.BoolToDB(coll(i).Archived) & ","
                    qryms = qryms & DBFunction.BoolToDB(coll(i).Deleted)
                    qryms = qryms & ")"

                    dbhandler.executeCmd(qryms)

                    ' Codes collect with a trailing comma, for example "AB,CD,", which the check
                    ' after the loop trims to "AB,CD". With no recipients sto stays empty.
                    sto = sto & coll(i).StaffCode & ","
                End If
            Next
            If sto.EndsWith(",") Then
                sto = sto.Substring(0, sto.Length - 1)
            End If
            ' The correspondence is written only when a patient is passed. Its text is the message
            ' content, a new line, then for example "From: XY To: AB,CD". It is dated today and
            ' saved on the same handler as the inserts above.
            If Not mpatient Is Nothing Then
                Dim corr As New Correspondence
                corr.BeginEdit()
                corr.Active = True
                corr.CorrDate = Today
                corr.CorrespondenceType = "MESSAGE"
                corr.Subject = mes.Subject
                corr.Data = (mes.Content & vbNewLine & "From: " & sfrom & " To: " & sto)
                corr.PatientID = mpatient.ID
                corr.PatientLastName = mpatient.LastName
                corr.PatientMName = mpatient.MiddleInitial
                corr.PatientNumber = mpatient.PatientNumber
                corr.PatientTitle = mpatient.Title
                corr.IsSent = True
                corr.EndEdit()
                CorrespondenceDBLayer.save(corr, False, dbhandler)
            End If
            ' The handler goes back to the pool only after every insert has run. On any failure
            ' the Catch frees it with True instead and replaces the original error with a generic
            ' one after tracing the message.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbhandler)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbhandler, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageFactory Method: save " + ex.Message)
            Throw New Exception("Could not save messages to send! (MessageFactory)")
        End Try
    End Function
    ''' <summary>
    ''' Sends a fixed system message from "SYSTEM" when stock falls below its reorder level. coll
    ''' holds the recipient staff ids, which are concatenated into the SQL as they stand. Nothing is
    ''' written when coll is empty.
    ''' </summary>
    Public Shared Function sendInventoryTrigger(ByVal name As String, ByVal ROL As Integer, ByVal QTY As Integer, ByVal coll As Collection)

        Dim dbhandler As IDBHandler
        Dim reader As IDataReader
        Dim imid As Integer
        Dim i As Integer


        If coll.Count > 0 Then
            Dim qny As String
            Dim qryms As String

            qny = "SELECT * FROM INTERNAL_MESSAGE_INSERT("
            qny = qny & DBFunction.StringToDB("U") & ","
            qny = qny & DBFunction.StringToDB("Inventory Control") & ","
            ' For example, name "Gloves", QTY 3 and ROL 10 give "Inventory: [Gloves] below
            ' ReOrderLevel, Current QTY = 3, ROL = 10".
            qny = qny & DBFunction.StringToDB("Inventory: [" & name & "] below ReOrderLevel, Current QTY = " & QTY & ", ROL = " & ROL, True, False) & ","
            qny = qny & "0,"
            qny = qny & DBFunction.StringToDB("SYSTEM") & ","
            qny = qny & "'0'"
            qny = qny & ")"


            Try
                dbhandler = DBPoolHandlerFactory.GetInstance().getNewHandler()

                reader = dbhandler.executeQry(qny)

                If reader.Read Then
                    ' The id read here is stamped on every recipient row. If no row is returned,
                    ' imid stays 0.
                    imid = reader.Item(0)
                End If

                'Now save MessageStaff

                For i = 1 To coll.Count
                    qryms = "execute procedure MESSAGE_STAFF_INSERT("
                    qryms = qryms & imid & ","
                    qryms = qryms & coll(i) & ","
                    ' Each recipient row gets no timestamp, no reply, and is neither archived nor
                    ' deleted.
                    qryms = qryms & "null,"
                    qryms = qryms & "0," 'does not need a reply
                    qryms = qryms & "'0'," 'not archived
                    qryms = qryms & "'0'" 'not deleted
                    qryms = qryms & ")"
                    dbhandler.executeCmd(qryms)
                Next
                DBPoolHandlerFactory.GetInstance().freeDBHandler(dbhandler)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(dbhandler, True)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageFactory Method: sendInventoryTrigger " + ex.Message)
                Throw New Exception("Could not send inventory message! (MessageFactory)")
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns a Collection of exactly three strings in the order subject, content, patient name,
    ''' or an empty Collection when no message has that id. The left join keeps messages that have
    ''' no patient.
    ''' </summary>
    Public Shared Function getSubjMessagebyID(ByVal id As Integer) As Collection
        Dim dbhandler As IDBHandler
        Dim falsesend As String
        Dim returnVal As New Collection

        Dim qry As String
        Dim reader As IDataReader

        qry = "SELECT MESSAGE_SUBJECT, MESSAGE_CONTENT, PATIENT_TITLE, PATIENT_FNAME, PATIENT_LNAME, PATIENT_MI FROM INTERNAL_MESSAGE left join patient on INTERNAL_MESSAGE.PATIENT_ID = PATIENT.PATIENT_ID WHERE MESSAGE_ID = " & id

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            reader = dbhandler.executeQry(qry)
            If reader.Read Then
                returnVal.Add(reader("MESSAGE_SUBJECT").ToString)
                returnVal.Add(reader("MESSAGE_CONTENT").ToString)
                ' Trim around the middle initial and last name drops the extra space when the
                ' initial is empty. For example, title "Dr", first "A", MI "" and last "B" give
                ' "Dr A " & "B" = "Dr A B". The outer Trim removes edge spaces.
                falsesend = DBFunction.DBtoString(reader.Item("PATIENT_TITLE")) & " " & DBFunction.DBtoString(reader.Item("PATIENT_FNAME")) & " " & _
                 Trim(DBFunction.DBtoString(reader.Item("PATIENT_MI")) & " " & DBFunction.DBtoString(reader.Item("PATIENT_LNAME")))
                returnVal.Add(Trim(falsesend))

            End If
            Return returnVal
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageFactory Method: getSubjMessagebyID " + ex.Message)
            Throw New Exception("Could not get original message! (MessageFactory)")
        Finally
            ' Finally returns the handler to the pool both after a normal return and after the
            ' rethrow.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbhandler)
        End Try
    End Function

    ''' <summary>
    ''' The inner join to message_staff yields one row per recipient, so a message with no recipient
    ''' rows does not appear. Ordering by message id keeps a message's recipients adjacent. Rows
    ''' whose message_deleted is '1' are left out, and the patient columns are null when no patient
    ''' is linked.
    ''' </summary>
    Public Shared Function getSentMessagesbyCode(ByVal code As String) As DataTable

        Dim dbhandler As IDBHandler
        Dim qry As String
        Dim daTable As New DataTable
        qry = "select "
        qry = qry & "im1.message_subject, "
        qry = qry & "im1.message_content, "
        qry = qry & "im1.message_importance, "
        qry = qry & "im1.message_id, "
        qry = qry & "im1.message_date, "
        qry = qry & "im1.message_time, "
        qry = qry & "im1.message_from, "
        qry = qry & "ms1.staff_id, "
        qry = qry & "Staff.STAFF_CODE, "
        qry = qry & "patient.patient_id, "
        qry = qry & "patient.patient_title, "
        qry = qry & "patient.patient_fname, "
        qry = qry & "patient.patient_lname, "
        qry = qry & "patient.patient_mi "
        qry = qry & "from internal_message im1 join message_staff ms1 on im1.message_id = ms1.message_id "
        qry = qry & "join Staff on Staff.STAFF_ID = ms1.staff_id "
        qry = qry & "left join patient on im1.PATIENT_ID = patient.PATIENT_ID "
        qry = qry & " where "
        qry = qry & "im1.message_from = " & DBFunction.StringToDB(code) & " and "
        qry = qry & "im1.message_deleted <> '1' "
        qry = qry & " order by im1.message_id"

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            daTable = dbhandler.getDataTable(qry)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageFactory Method: getsentMessageByCode " + ex.Message)
            Throw New Exception("Could not get sent messages! (MessageFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbhandler)
        End Try
        Return daTable

    End Function
    ''' <summary>
    ''' All deletion logic lives in the INTERNAL_MES_DELETE procedure; this method only passes the
    ''' id and frees the handler in Finally.
    ''' </summary>
    Public Shared Function deleteMessage(ByVal m_id As Integer)
        Dim qry As String
        Dim dbhandler As IDBHandler

        qry = "execute procedure INTERNAL_MES_DELETE("
        qry = qry & m_id & ")"

        Try
            dbhandler = DBPoolHandlerFactory.GetInstance().getNewHandler()

            dbhandler.executeCmd(qry)

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageFactory Method: deletemessage " + ex.Message)
            Throw New Exception("Could not delete message!")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbhandler)
        End Try
    End Function
End Class

''' <summary>
''' Holds one message-to-staff recipient link plus its per-recipient timestamp, reply, archived and
''' deleted values. New and dirty are tracked only by the flags kept here.
''' </summary>
Public Class MessageStaff
    Private mvarMessageID As Integer
    Private mvarStaffID As Integer
    Private mvarDateTime As String 'local copy
    Private mvarDeleted As Boolean 'local copy
    Private mvarArchived As Boolean 'local copy
    Private mvarReplyID As Integer
    Private mvarIsNew As Boolean
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Backs StaffCode, whose setter, unlike the others, never marks the row dirty. saveMessages
    ''' uses it only to build the recipient list text.
    ''' </summary>
    Private mvarSatffCode As String

    ''' <summary>
    ''' Starts as a new, clean, unarchived, undeleted row.
    ''' </summary>
    Public Sub New()
        mvarIsNew = True
        mvarIsDirty = False
        mvarIsNew = True
        mvarDeleted = False
        mvarArchived = False
    End Sub

    ''' <summary>
    ''' mvarIsNew is assigned twice and the later False wins, so a row built with both ids is not
    ''' new and not dirty.
    ''' </summary>
    Public Sub New(ByVal m_id As Integer, ByVal s_id As Integer)
        mvarIsNew = True
        mvarIsDirty = False
        mvarIsNew = False
        mvarMessageID = m_id
        mvarStaffID = s_id
        mvarDeleted = False
        mvarArchived = False
    End Sub

    Public Property StaffCode() As String
        Get
            Return mvarSatffCode
        End Get
        Set(ByVal Value As String)
            mvarSatffCode = Value
        End Set
    End Property

    Public Property MessageID() As Integer
        Get
            MessageID = mvarMessageID
        End Get
        Set(ByVal Value As Integer)
            ' Each setter returns early on an unchanged value, so isDirty turns True only on an
            ' actual change.
            If Value = Me.MessageID Then Exit Property
            mvarMessageID = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property StaffID() As Integer
        Get
            StaffID = mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            If Value = Me.StaffID Then Exit Property
            mvarStaffID = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property MsgTimeStamp() As String
        Get
            MsgTimeStamp = mvarDateTime
        End Get
        Set(ByVal Value As String)
            ' The comparison ignores case, so a change of letter case alone neither stores the
            ' value nor marks the row dirty.
            If StrComp(Value, Me.MsgTimeStamp, vbTextCompare) = 0 Then Exit Property
            mvarDateTime = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property ReplyID() As Integer
        Get
            ReplyID = mvarReplyID
        End Get
        Set(ByVal Value As Integer)
            If Value = Me.ReplyID Then Exit Property
            mvarReplyID = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property Deleted() As Boolean
        Get
            Deleted = mvarDeleted
        End Get
        Set(ByVal Value As Boolean)
            If Value = Me.Deleted Then Exit Property
            mvarDeleted = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property Archived() As Boolean
        Get
            Archived = mvarArchived
        End Get
        Set(ByVal Value As Boolean)
            If Value = Me.Archived Then Exit Property
            mvarArchived = Value
            mvarIsDirty = True
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property isDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Replaces both ids without touching the dirty flag. Friend limits callers to this assembly.
    ''' </summary>
    Friend Sub setId(ByVal m_id As Integer, ByVal s_id As Integer)
        mvarMessageID = m_id
        mvarStaffID = s_id
    End Sub

    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub

    ''' <summary>
    ''' saveMessages calls this on every recipient so that each one is inserted, even if it was
    ''' loaded as an existing row.
    ''' </summary>
    Public Sub makeNew()
        mvarIsNew = True
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub
End Class
