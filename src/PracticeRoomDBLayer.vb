' Loads and saves PracticeRoom objects against the PRACTICE_ROOM table and its insert and update
' routines, building each statement as text. Loading fills a PracticeRooms list through the rooms'
' own setters and then clears their new and dirty flags. Saving reads those flags to choose an
' insert, an update or nothing. Every path takes a handler from the shared DB pool and hands it
' back, on failure too, before the exception is traced and rethrown.
Imports HWSCommon
Imports HWSCommon.DBFunction
Imports HWSCommon.ErrorHandler

Public Class PracticeRoomDBLayer

    Private Shared PRACTICE_ROOM_TABLE As String = "PRACTICE_ROOM"
    Private Shared PRACTICE_ROOM_INSERT As String = "PRACTICE_ROOM_INSERT"
    Private Shared PRACTICE_ROOM_UPDATE As String = "PRACTICE_ROOM_UPDATE"

    Public Shared Sub loadAllRooms(ByVal list As PracticeRooms)

        Dim Room As PracticeRoom
        Dim qryStr As String
        Dim p As HWSCommon.IDBHandler
        Dim PopulateFromDB As Boolean = False

        ' Emptying the list first means a reload replaces its contents rather than appending to
        ' them.
        list.Clear()

        qryStr = "select * from " & PRACTICE_ROOM_TABLE & ""

        Try
            p = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As System.Data.IDataReader = p.executeQry(qryStr)

            While reader.Read()

                Room = New PracticeRoom()
                Room.setID(CInt(reader("PRACTICE_ROOM_ID")))
                ' These setters mark the room dirty and raise change events, but the room is not
                ' yet in the list, so no list handler sees them.
                setPracticeRoomDetails(reader, Room)
                ' Without these two calls every loaded room would look new, and the next save
                ' would insert it again.
                Room.clearDirty()
                Room.clearNew()
                list.Add(Room)
                PopulateFromDB = True
            End While

            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(p, False)

        Catch sqlExcp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(p, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeRoomDBLayer Method: loadAllRooms " & sqlExcp.Message)
            Throw sqlExcp
        End Try
    End Sub

    Public Shared Sub saveAll(ByVal list As PracticeRooms)

        Dim Room As PracticeRoom

        ' Stops at the first room whose save throws; rooms before it stay saved.
        For Each Room In list
            save(Room)
        Next Room

    End Sub

    Public Shared Sub save(ByVal room As PracticeRoom)

        Dim qryStr As String
        Dim p As IDBHandler

        Try
            p = DBPoolHandlerFactory.GetInstance().getNewHandler()

            ' New rooms are inserted through a select on the insert routine, and its first
            ' returned column is read as the new ID; setID marks the room dirty, which the
            ' clearDirty below undoes.
            If room.IsNew Then

                qryStr = "select * from " & PRACTICE_ROOM_INSERT & "("
                qryStr = qryStr & HWSCommon.DBFunction.StringToDB(room.Code, False, True, True) & ","
                qryStr = qryStr & HWSCommon.DBFunction.StringToDB(room.Name, False, True, True) & ","
                qryStr = qryStr & HWSCommon.DBFunction.BoolToDB(room.IsDeleted())
                qryStr = qryStr & ")"
                Dim reader As System.Data.IDataReader = p.executeQry(qryStr)
                If reader.Read() Then
                    room.setID(CInt(reader(0)))
                End If
            ElseIf room.IsDirty Then
                ' The update sends the ID, name and deleted flag; the code is sent only on insert.
                qryStr = "execute procedure " & PRACTICE_ROOM_UPDATE & "("
                qryStr = qryStr & HWSCommon.DBFunction.IntToDB(room.ID) & ","
                qryStr = qryStr & HWSCommon.DBFunction.StringToDB(room.Name, False, True, True) & ","
                qryStr = qryStr & HWSCommon.DBFunction.BoolToDB(room.IsDeleted())
                qryStr = qryStr & ")"
                p.executeCmd(qryStr)
            End If

            ' Reached only when the statement succeeded; after an exception the flags stay set, so
            ' a later save tries again.
            room.clearDirty()
            room.clearNew()

            DBPoolHandlerFactory.GetInstance().freeDBHandler(p, False)

        Catch sqlExcp As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(p, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: PracticeRoomDBLayer Method: save " & sqlExcp.Message)
            Throw sqlExcp
        End Try
    End Sub

    Private Shared Sub setPracticeRoomDetails(ByVal reader As System.Data.IDataReader, ByVal room As PracticeRoom)
        room.Name = DBtoString(reader("PRACTICE_ROOM_NAME").ToString())
        room.Code = DBtoString(reader("PRACTICE_ROOM_CODE").ToString())
        room.IsDeleted = DBToBool(reader("PRACTICE_ROOM_DELETED").ToString())
    End Sub

End Class
