' Reads, writes and deletes STAFF_ROSTER rows and wraps them as StaffRoster objects in
' StaffRosters lists. Each method takes a handler from the pool factory and hands it back when
' done, either in a Finally or on both the success and catch paths. Readers build each object with
' the key constructor, fill it through setRosterDetails inside a BeginEdit/EndEdit pair, then
' clear the dirty flag, so a freshly loaded row is neither new nor dirty. Week days are stored as
' one-letter codes, M T W R F X S for Monday to Sunday. saveRoster chooses insert or update from
' the object's IsNew and IsDirty flags. StaffRosters hooks each item's events so that item changes
' reach bound controls.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

Public Class StaffRosterDBLayer

    ''' <summary>
    ''' Returns all roster slots of one staff member, possibly none. On failure the message is
    ''' traced and a generic exception is thrown, and the Finally still frees the handler.
    ''' </summary>
    Public Shared Function getRosterByStaffID(ByVal id As Integer) As StaffRosters
        Dim ret As New StaffRosters
        Dim dbHand As IDBHandler
        ' id is an Integer, so CStr yields only an optional minus sign and digits.
        Dim qry As String = "select * from Staff_Roster where STAFF_ID = " & CStr(id)
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dataRead As System.Data.IDataReader = dbHand.executeQry(qry)

            While dataRead.Read
                Dim s As New StaffRoster(CInt(dataRead.Item("STAFF_ROSTER_ID")))
                setRosterDetails(dataRead, s)
                ' setRosterDetails goes through the setters, which mark the object dirty. Clearing
                ' the flag here means only later edits make saveRoster write the row.
                s.clearDirty()
                ret.Add(s)
            End While
        Catch ex As System.Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffRosterDBLayer Method: getRosterByStaffID " & ex.Message)
            Throw New Exception("Could not retrieve Roster settings!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Returns true when a slot of this staff member on dt's week day starts at or before dt and
    ''' ends at or after dt plus length minutes, so the whole appointment fits inside one slot. For
    ''' example, a 09:00 to 12:00 slot accepts 11:30 for 30 minutes (ending 12:00) but not for 45
    ''' minutes (ending 12:15).
    ''' </summary>
    Public Shared Function isAvailable(ByVal dt As Date, ByVal length As Integer, ByVal staffID As Integer) As Boolean

        Dim dayCode As String
        ' Thursday is R and Saturday X, which gives each of the seven days its own letter.
        ' getDoctorRoosterHash uses the same letters as keys.
        Select Case dt.DayOfWeek
            Case DayOfWeek.Monday
                dayCode = "M"
            Case DayOfWeek.Tuesday
                dayCode = "T"
            Case DayOfWeek.Wednesday
                dayCode = "W"
            Case DayOfWeek.Thursday
                dayCode = "R"
            Case DayOfWeek.Friday
                dayCode = "F"
            Case DayOfWeek.Saturday
                dayCode = "X"
            Case DayOfWeek.Sunday
                dayCode = "S"
        End Select

        Dim ret As New StaffRosters
        Dim dbHand As IDBHandler
        Dim qry As String = "select * from Staff_Roster where STAFF_ROSTER_DAY = " & DBFunction.StringToDB(dayCode) _
         & " and STAFF_ID = " & DBFunction.IntToDB(staffID) _
         & " and STAFF_ROSTER_TIME_FROM <= " & DBFunction.TimeToDB(dt) _
         & " and STAFF_ROSTER_TIME_TO >= " & DBFunction.TimeToDB(dt.AddMinutes(length))

        ' Any returned row is enough; the loop only records that at least one row was read.
        Dim rosterFound As Boolean = False
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dataRead As System.Data.IDataReader = dbHand.executeQry(qry)

            While dataRead.Read
                rosterFound = True
            End While
        Catch ex As System.Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffRosterDBLayer Method: isAvailable " & ex.Message)
            ' A database error reports the staff member as unavailable instead of throwing; the
            ' Finally still frees the handler.
            Return False
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
        End Try

        Return rosterFound

    End Function

    ''' <summary>
    ''' Loads the slots for one day code, limited to staff whose STAFF_PROVIDER_NO is set. Callers
    ''' pass a letter such as "M".
    ''' </summary>
    Public Shared Function getDoctorRosters(ByVal day As String) As StaffRosters

        Dim ret As New StaffRosters

        Dim dbHand As IDBHandler
        Dim qry As String = "select * from Staff_Roster where STAFF_ROSTER_DAY = " & DBFunction.StringToDB(day) _
            & " and STAFF_ID in (select staff_id from staff where staff.STAFF_PROVIDER_NO is not null)"

        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dataRead As System.Data.IDataReader = dbHand.executeQry(qry)

            While dataRead.Read
                Dim s As New StaffRoster(CInt(dataRead.Item("STAFF_ROSTER_ID")))
                setRosterDetails(dataRead, s)
                s.clearDirty()
                ret.Add(s)
            End While
        Catch ex As System.Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffRosterDBLayer Method: getDoctorRosters " & ex.Message)
            Throw New Exception("Could not retrieve Roster settings!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' The seven day keys are added up front so that every day maps to a list, even a day on which
    ''' nobody works.
    ''' </summary>
    Public Shared Function getDoctorRoosterHash() As Hashtable
        'Return a hash table with all the week days and rosters for each week day
        Dim ret As New Hashtable(7)

        ret.Add("M", New StaffRosters)
        ret.Add("T", New StaffRosters)
        ret.Add("W", New StaffRosters)
        ret.Add("R", New StaffRosters)
        ret.Add("F", New StaffRosters)
        ret.Add("X", New StaffRosters)
        ret.Add("S", New StaffRosters)

        Dim dbHand As IDBHandler
        Dim qry As String = "select * from Staff_Roster where STAFF_ID in (select staff_id from staff where staff.STAFF_PROVIDER_NO is not null)"

        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dataRead As System.Data.IDataReader = dbHand.executeQry(qry)

            While dataRead.Read
                Dim s As New StaffRoster(CInt(dataRead.Item("STAFF_ROSTER_ID")))
                setRosterDetails(dataRead, s)
                s.clearDirty()

                Dim thisHashItem As StaffRosters
                ' The stored day is trimmed and upper-cased before lookup because Hashtable string
                ' keys are case-sensitive; " m" therefore lands in the "M" list. A code outside
                ' the seven letters gets a new list of its own.
                If ret.Contains(UCase(Trim(dataRead.Item("STAFF_ROSTER_DAY").ToString))) = True Then
                    thisHashItem = ret.Item(UCase(Trim(dataRead.Item("STAFF_ROSTER_DAY").ToString)))
                Else
                    thisHashItem = New StaffRosters()
                    ret.Add(UCase(Trim(dataRead.Item("STAFF_ROSTER_DAY").ToString)), thisHashItem)
                End If

                thisHashItem.Add(s)
            End While
        Catch ex As System.Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffRosterDBLayer Method: getDoctorRosters " & ex.Message)
            Throw New Exception("Could not retrieve Roster settings!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Deletes the row by the object's ID through the Staff_Roster_Delete procedure. The object and
    ''' any list holding it are left as they were.
    ''' </summary>
    Public Shared Sub deleteRoster(ByVal s As StaffRoster)
        'Delete existing roster
        Dim qry As String = "execute procedure Staff_Roster_Delete(" & s.ID & ")"
        Dim dbHand As IDBHandler
        Try
            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            dbHand.executeCmd(qry)
        Catch ex As System.Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffRosterDBLayer Method: deleteRoster " & ex.Message)
            Throw New Exception("Could not delete Roster data!")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one reader row into the object through its setters, inside one edit. Bound lists get
    ''' a single "All" change rather than one per field, and EndEdit ends the object's status as an
    ''' unconfirmed new row.
    ''' </summary>
    Private Shared Sub setRosterDetails(ByVal reader As IDataReader, ByVal s As StaffRoster)
        s.BeginEdit()
        s.StaffID = DBFunction.DBToInt(reader, "STAFF_ID")
        s.StaffCode = DBFunction.DBtoString(reader.Item("STAFF_CODE"))
        s.WeekDay = DBFunction.DBtoString(reader.Item("STAFF_ROSTER_DAY"))

        s.TimeFrom = DBFunction.DBToTime(reader.Item("STAFF_ROSTER_TIME_FROM").ToString)
        s.TimeTo = DBFunction.DBToTime(reader.Item("STAFF_ROSTER_TIME_TO").ToString)
        ' Both times are rebuilt on today's date, keeping hour, minute and second; for example,
        ' 09:30 becomes today at 09:30:00.
        s.TimeFrom = New DateTime(Today.Year, Today.Month, Today.Day, s.TimeFrom.Hour, s.TimeFrom.Minute, s.TimeFrom.Second)
        s.TimeTo = New DateTime(Today.Year, Today.Month, Today.Day, s.TimeTo.Hour, s.TimeTo.Minute, s.TimeTo.Second)
        s.Notes = DBFunction.DBtoString(reader.Item("STAFF_ROSTER_NOTES"))
        s.Book = DBFunction.DBToBool(reader.Item("STAFF_ROSTER_BOOK"))
        ' A null colour falls back to the system preference for roster colours.
        If IsDBNull(reader.Item("STAFF_ROSTER_COLOR")) = False Then
            s.RosterColor = DBFunction.DBtoColor(reader.Item("STAFF_ROSTER_COLOR"))
        Else
            s.RosterColor = UserPreferences.getInstance.SystemPreference(SystemPreferences.StaffRosterColor)
        End If
        s.EndEdit()
    End Sub

    ''' <summary>
    ''' Writes only the Book flag. It is the only method here that sets STAFF_ROSTER_BOOK. It skips
    ''' Nothing and objects without a stored key, such as ID -1 or 0, and leaves IsDirty as it was.
    ''' </summary>
    Public Shared Sub UpdateBook(ByVal s As StaffRoster)
        If s Is Nothing Then
            Return
        ElseIf s.ID <= 0 Then
            Return
        End If
        Dim qry As String = "update STAFF_ROSTER SET STAFF_ROSTER_BOOK = " & DBFunction.BoolToDB(s.Book) & " where STAFF_ROSTER_ID = " & s.ID
        Dim dbHand As IDBHandler
        Try

            dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = dbHand.getCommand
            cmd.CommandText = qry
            cmd.CommandType = CommandType.Text
            dbHand.executeCmd(cmd)
            ' The handler is freed here on success; the catch frees it on failure before
            ' rethrowing.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffRosterDBLayer Method: UpdateBook " & ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new object and updates a changed stored one. It does nothing for Nothing or for a
    ''' stored object that is unchanged.
    ''' </summary>
    Public Shared Sub saveRoster(ByVal s As StaffRoster)
        If s Is Nothing Then
            Return
        End If
        If s.isNew = True Then
            'Insert into Staff_Roster table
            Dim qry As String = "select * from STAFF_ROSTER_INSERT("
            qry &= s.StaffID
            qry &= "," & DBFunction.StringToDB(s.StaffCode)
            qry &= "," & DBFunction.StringToDB(s.WeekDay)
            qry &= "," & DBFunction.TimeToDB(s.TimeFrom)
            qry &= "," & DBFunction.TimeToDB(s.TimeTo)
            qry &= "," & DBFunction.StringToDB(s.Notes)

            ' Nothing as an Integer is 0, so a colour whose ARGB value is 0, such as an empty
            ' Color, is written as null. Any other colour is written as its ARGB number in text;
            ' opaque red, for example, gives "-65536".
            If s.RosterColor.ToArgb <> Nothing Then
                qry &= "," & DBFunction.StringToDB("" & s.RosterColor.ToArgb)
            Else
                qry &= ",null"
            End If

            qry &= ")"

            Dim dbHand As IDBHandler
            Try
                dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler()
                ' The insert procedure is selected from, so its result row carries the new key in
                ' INSERT_ID.
                Dim rs As IDataReader = dbHand.executeQry(qry)

                ' If no row comes back, the object stays new and dirty, and the next save tries
                ' the insert again.
                If rs.Read Then
                    s.setID(rs.Item("INSERT_ID"))
                    s.clearNew()
                    s.clearDirty()
                End If

                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: StaffRosterDbLayer Method: SaveRoster " & ex.Message)
                Throw New Exception(ex.Message)
            End Try

        ElseIf s.isDirty = True Then
            ' Rewrites every column except the Book flag, found by the object's ID.
            Dim qry As String = "execute procedure STAFF_ROSTER_update("
            qry &= s.ID
            qry &= "," & s.StaffID
            qry &= "," & DBFunction.StringToDB(s.StaffCode)
            qry &= "," & DBFunction.StringToDB(s.WeekDay)
            qry &= "," & DBFunction.TimeToDB(s.TimeFrom)
            qry &= "," & DBFunction.TimeToDB(s.TimeTo)
            qry &= "," & DBFunction.StringToDB(s.Notes)

            If s.RosterColor.ToArgb <> Nothing Then
                qry &= "," & DBFunction.StringToDB("" & s.RosterColor.ToArgb)
            Else
                qry &= ",null"
            End If

            qry &= ")"

            Dim dbHand As IDBHandler
            Try
                dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler()
                Dim cmd As FbCommand = dbHand.getCommand
                cmd.CommandText = qry
                cmd.CommandType = CommandType.Text
                dbHand.executeCmd(cmd)
                ' Cleared only after the command has run without error, so a failed update leaves
                ' the object dirty for another attempt.
                s.clearDirty()

                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppointmwntFactory Method: SaveAppointment " & ex.Message)
                Throw ex
            End Try
        End If
    End Sub

End Class
''' <summary>
''' Binding list of roster slots. It subscribes to each item's PropertyChanged and RemoveMe when the
''' item is inserted and unsubscribes when it is removed. An item edit then reaches bound controls
''' as ItemChanged at the item's index, and a cancelled new item takes itself out.
''' </summary>
Public Class StaffRosters
    Inherits BindingListAdapter

    ''' <summary>
    ''' The row is new both for saving and for editing, so if the grid cancels its first edit,
    ''' RemoveMe removes it again.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim s As New StaffRoster
        add(s)
        Return s
    End Function
    Default Public Overloads Property Item(ByVal index As Integer) As Staffroster
        Get
            Return List.Item(index)
        End Get
        Set(ByVal Value As Staffroster)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Items not in the list are ignored, so removing the same item twice does nothing.
    ''' </summary>
    Public Overloads Sub Remove(ByVal item As StaffRoster)
        If List.Contains(item) Then
            List.Remove(item)
        End If
    End Sub

    Public Overloads Sub Add(ByVal item As StaffRoster)
        List.Add(item)
    End Sub


    Private Sub addHandlers(ByVal item As StaffRoster)
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub
    Private Sub removeHandlers(ByVal item As StaffRoster)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(sender)
    End Sub
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Pass the item's index so Win.lists can be smart about updates
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, list.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Hooks the item's events after each insert into the list, before passing the call on to the
    ''' base class.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addHandlers(CType(value, StaffRoster))
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Unhooks the item so that a removed roster no longer raises list changes or removes itself.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, StaffRoster))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
