' Reads and writes the system-wide settings held in the SYSTEM_PREFERENCES row whose
' SYSTEM_PREF_ID is 1, plus two fields of SYSTEM_SETTINGS. Every method borrows a handler from
' DBPoolHandlerFactory, runs SQL built by string concatenation with DBFunction converters, and
' returns the handler in Finally. Failures are traced and rethrown as a plain Exception with a
' fixed message. The single-column getters query the table directly, while loadPreferences copies
' the whole row into the UserPreferences singleton cache. updateAppPreferences writes most of its
' values from that cache, so the cache must be loaded and edited before it is called.
Imports System.Drawing
Imports System.Windows.Forms
Imports HWSCommon


''' <summary>
''' Has only Shared members and no fields, so it keeps no state of its own; the shared state it
''' relies on is the UserPreferences cache and MdlCommon.ProductType.
''' </summary>
Public Class PreferencesDBLayer

    ''' <summary>
    ''' Calls update_system_preferences with 39 positional arguments. Only the six parameters come
    ''' from the caller; the other 33 values are read from the UserPreferences cache. The order here
    ''' must match the procedure's parameter list exactly, because one value placed wrongly shifts
    ''' every later value into the wrong column. The function declares no return type and has no
    ''' Return, so success is signalled only by the absence of an exception.
    ''' </summary>
    Public Shared Function updateAppPreferences(ByVal allowApp As Boolean, ByVal allowTempApp As Boolean, ByVal min As String, _
                                                ByVal sec As Integer, ByVal ask As Boolean, ByVal askAppt As Boolean)
        ' The call is built as one string: each converter returns an SQL literal, and a comma
        ' follows every value except the last.
        Dim strSQL As String = "execute procedure update_system_preferences("

        strSQL = strSQL & DBFunction.BoolToDB(allowApp) & ","
        strSQL = strSQL & DBFunction.BoolToDB(allowTempApp) & ", '"
        ' min is quoted by hand instead of through StringToDB. Single quotes are doubled, and the
        ' quotes around it come from the neighbouring fragments, so "10" becomes '10', and "5'"
        ' becomes '5'''.
        strSQL = strSQL & Replace(min, "'", "''") & "',"
        strSQL = strSQL & DBFunction.IntToDB(sec) & ","
        strSQL = strSQL & DBFunction.BoolToDB(ask) & ","

        ' The bill and payment messages are not parameters. Whatever the cache holds is written
        ' back, so a caller that changes only the parameters rewrites these unchanged.
        strSQL = strSQL & DBFunction.StringToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.BILL_MSG)) & ","
        strSQL = strSQL & DBFunction.StringToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.PYMT_MSG)) & ","

        strSQL = strSQL & DBFunction.BoolToDB(askAppt) & ","
        ' These cached entries are the ones filled by loadPreferences. Calling this method before
        ' loadPreferences has run writes whatever the cache holds for these keys in place of the
        ' stored settings.
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.RESTDOCAPPTMOVE)) & ","
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.WAITINGROOMSHOW)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.WAITINGROOMTIMEOUT)) & ","
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.PREGNANTALERT)) & ","
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.APPOINTMENTCOPY)) & ","
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.PATIENT_RECEIPT_NAME)) & ","
        ' The auto-task time goes through TimeToDB, matching the DBToTime conversion
        ' loadPreferences applies when it reads SYSTEM_AUTOTASK_TIME.
        strSQL = strSQL & DBFunction.TimeToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.AUTOTASK_TIME)) & ","
        strSQL = strSQL & DBFunction.StringToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.MAILSERVER)) & ","

        strSQL = strSQL & DBFunction.StringToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.MAILFROM)) & ","
        ' The SMTP user and password are forced to String with CStr before conversion. They also
        ' pass extra optional arguments to StringToDB that the other string fields do not pass.
        strSQL = strSQL & DBFunction.StringToDB(CStr(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMTPUSER)), , False, True) & ","
        strSQL = strSQL & DBFunction.StringToDB(CStr(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMTPPWD)), , False, True) & ","
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.PRINT_SET_PRINTER)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.EDITABLEHOUR)) & ","

        ' Appointment reminders come in two parallel groups of four values: flag, days, template
        ' id and confirm flag. The procedure expects the first group before the second.
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.ISSMSAPPREMINDER1)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPDAYS1)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPTEMPLID1)) & ","
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.ISAPPEXMBLCONFIRM1)) & ","

        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.ISSMSAPPREMINDER2)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPDAYS2)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPTEMPLID2)) & ","
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.ISAPPEXMBLCONFIRM2)) & ","

        ' Only one recall reminder group exists. It supplies a flag, a day count and then its
        ' template id.
        strSQL = strSQL & DBFunction.BoolToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.ISSMSRECALLREMINDER1)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECALLDAYS1)) & ","

        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECALLTEMPLID1)) & ","

        ' The SMS appointment time is sent after the recall template id, although loadPreferences
        ' reads it before the reminder flags; the order here follows the procedure, not the load.
        strSQL = strSQL & DBFunction.TimeToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPTIME)) & ","

        ' The EXDY and SHUTDY values follow in pairs: appointment group 1, then group 2, then
        ' recall group 1. loadPreferences reads all six with an extra True argument to DBToInt.
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPEXDY1)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPSHUTDY1)) & ","

        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPEXDY2)) & ","
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPSHUTDY2)) & ","

        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECEXDY1)) & ","
        ' The last value has no trailing comma because the closing parenthesis is appended next.
        strSQL = strSQL & DBFunction.IntToDB(UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECSHUTDY1))


        strSQL = strSQL & ")"

        ' Declared outside Try so that both Catch and Finally can pass it back to the pool.
        Dim idbHandler As IDBHandler

        ' Any failure, whether getting a handler or running the procedure, is traced with its
        ' message and replaced by a generic exception, so callers see only the fixed text.
        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            ' executeCmd runs the statement as a command and reads no result set.
            idbHandler.executeCmd(strSQL)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: updateAppPreferences " & ex.Message)
            Throw New Exception("Could not update Preferences.")
        Finally
            ' Finally returns the handler to the pool whether or not the command succeeded.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

    End Function

    ''' <summary>
    ''' Reads the allow-delete flag and returns it as an Integer: 1 for True, 0 for False.
    ''' </summary>
    Public Shared Function getDelAppt() As Integer
        Dim del As Boolean
        ' Like every getter here, the query targets the row whose SYSTEM_PREF_ID is 1 and takes no
        ' parameters.
        Dim strSQL As String = "select SYSTEM_PREF_ALLOW_APPT_DELETE from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"

        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            ' The loop keeps the value from the last row read. With no matching row, del stays
            ' False and the method returns 0.
            While dataReader.Read()

                del = DBFunction.DBToBool(dataReader("SYSTEM_PREF_ALLOW_APPT_DELETE"))

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getDelAppt " & ex.Message)
            Throw New Exception("Could not retrieve appt delete setting! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        ' Example: when the stored flag converts to True, del is True and the result is 1. Any
        ' value DBToBool maps to False gives 0.
        If del = True Then
            Return 1
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Follows the same pattern as getDelAppt for the temporary-appointment delete flag. It returns
    ''' 1 when the stored flag converts to True and 0 otherwise, including when no row matches.
    ''' </summary>
    Public Shared Function getDelTempAppt() As Integer
        Dim del As Boolean
        Dim strSQL As String = "select SYSTEM_PREF_ALLOW_TEMP_APPT_DEL from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"

        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                del = DBFunction.DBToBool(dataReader("SYSTEM_PREF_ALLOW_TEMP_APPT_DEL"))

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getDelAppt " & ex.Message)
            Throw New Exception("Could not retrieve temp appt delete setting! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        If del = True Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Refreshes only the male, female and obs icon entries of the UserPreferences cache and leaves
    ''' every other entry as loadPreferences set it.
    ''' </summary>
    Public Shared Sub LoadSysIcons()
        Dim strSQL As String = "select SYSTEM_PREF_MALE_ICON,SYSTEM_PREF_FEMALE_ICON,SYSTEM_PREF_OBS_ICON from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"

        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            ' If reads only the first row. When no row matches, the three cache entries keep their
            ' previous values and no error is raised.
            If dataReader.Read() Then
                UserPreferences.getInstance.SystemPreference(SystemPreferences.MALEICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_MALE_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.FEMALEICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_FEMALE_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.OBSICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_OBS_ICON")
            End If

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: loadSysIcons " & ex.Message)
            Throw New Exception("Could not retrieve icon settings! ")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

    End Sub


    ''' <summary>
    ''' Returns the room icon id straight from the database, bypassing the cache. With no matching
    ''' row, the Integer default 0 is returned.
    ''' </summary>
    Public Shared Function getSysRoomIcon() As Integer
        Dim iconID As Integer
        Dim strSQL As String = "select SYSTEM_PREF_ROOM_ICON from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"

        Dim idbHandler As IDBHandler


        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                iconID = DBFunction.DBToInt(dataReader, "SYSTEM_PREF_ROOM_ICON")

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getSysRoomIcon " & ex.Message)
            Throw New Exception("Could not retrieve room icon! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        Return iconID
    End Function

    ''' <summary>
    ''' Reads the due icon the same way and returns 0 when no row matches.
    ''' </summary>
    Public Shared Function getSysDueIcon() As Integer
        Dim iconId As Integer
        Dim strSQL As String = "select SYSTEM_PREF_DUE_ICON from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                iconId = DBFunction.DBToInt(dataReader, "SYSTEM_PREF_DUE_ICON")

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getSysDueIcon " & ex.Message)
            Throw New Exception("Could not retrieve due icon! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        Return iconId
    End Function

    ''' <summary>
    ''' Reads the inventory icon id column directly and returns 0 when no row matches.
    ''' </summary>
    Public Shared Function getAppInvIcon() As Integer

        Dim iconId As Integer
        Dim strSQL As String = "select SYSTEM_PREF_INV_ICON from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                iconId = DBFunction.DBToInt(dataReader, "SYSTEM_PREF_INV_ICON")

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getAppInvIcon " & ex.Message)
            Throw New Exception("Could not retrieve inventory icon! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        Return iconId
    End Function

    ''' <summary>
    ''' Returns the practice start time. The column value is turned into text before DBToTime
    ''' converts it, and with no matching row the default Date value is returned.
    ''' </summary>
    Public Shared Function getPracTimeFrom() As Date
        Dim timeFrom As Date
        Dim strSQL As String = "select SYSTEM_PREF_PRAC_TIME_FROM from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                timeFrom = DBFunction.DBToTime(dataReader("SYSTEM_PREF_PRAC_TIME_FROM").ToString)

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getPracTimeFrom " & ex.Message)
            Throw New Exception("Could not retrieve practice times! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        Return timeFrom

    End Function


    ''' <summary>
    ''' Mirrors getPracTimeFrom for the practice end time, with the same text conversion and the
    ''' same default when no row matches.
    ''' </summary>
    Public Shared Function getPracTimeTo() As Date
        Dim timeTo As Date
        Dim strSQL As String = "select SYSTEM_PREF_PRAC_TIME_TO from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"

        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                timeTo = DBFunction.DBToTime(dataReader("SYSTEM_PREF_PRAC_TIME_TO").ToString)

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getPracTimeTo " & ex.Message)
            Throw New Exception("Could not retrieve practice times! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        Return timeTo

    End Function

    ''' <summary>
    ''' Returns the appointment interval as a Janus schedule Interval.
    ''' AppointmentStatus.GetIntervalEnm maps the stored integer, the same mapping loadPreferences
    ''' applies when it fills the cache.
    ''' </summary>
    Public Shared Function getInterval() As Janus.Windows.Schedule.Interval
        Dim strSQL As String = "select SYSTEM_PREF_APPINTERVAL from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim idbHandler As IDBHandler
        Dim interval As Janus.Windows.Schedule.Interval

        Dim intervalI As Integer

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                ' The column is read by ordinal 0, which is correct only because the query selects
                ' a single column. Adding a column in front of it would change what is read.
                intervalI = DBFunction.DBToInt(dataReader(0))
                interval = AppointmentStatus.GetIntervalEnm(intervalI)

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getInterval " & ex.Message)
            Throw New Exception("Could not retrieve Appointment Time Interval (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        ' With no matching row, interval is never assigned and the enum's zero value is returned.
        Return interval
    End Function


    ''' <summary>
    ''' Reads the refresh time straight from the table and returns 0 when no row matches.
    ''' </summary>
    Public Shared Function getRefreshTime() As Integer
        Dim refreshTime As Integer
        Dim strSQL As String = "select SYSTEM_PREF_APP_REFRESH_TIME from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            While dataReader.Read()

                refreshTime = DBFunction.DBToInt(dataReader, "SYSTEM_PREF_APP_REFRESH_TIME")

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getRefreshTime " & ex.Message)
            Throw New Exception("Could not retrieve refresh time! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

        Return refreshTime
    End Function

    ''' <summary>
    ''' Copies the whole preferences row into the UserPreferences cache, then reads two system
    ''' settings and sets MdlCommon.ProductType. The other cache readers and updateAppPreferences
    ''' depend on the values loaded here.
    ''' </summary>
    Public Shared Sub loadPreferences()
        ' select * is read below column by column by name. Renaming or dropping any of these
        ' columns makes the load throw partway, leaving the cache filled only up to that column.
        Dim strSQL As String = "select * from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim idbHandler As IDBHandler

        Try

            idbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = idbHandler.executeQry(strSQL)

            ' Only the first row is used. When none matches, the SYSTEM_PREFERENCES keys are left
            ' unchanged, but the SYSTEM_SETTINGS query below still runs.
            If dataReader.Read() Then
                UserPreferences.getInstance.SystemPreference(SystemPreferences.MALEICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_MALE_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.FEMALEICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_FEMALE_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.OBSICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_OBS_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.DUEICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_DUE_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ROOMICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_ROOM_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.RECALLICON) = DBFunction.DBToInt(dataReader, _
                                                    "SYSTEM_PREF_RECALL_ICON")

                ' Colour columns go through DBtoColor, while saveSystemPref writes colours as the
                ' text of their ARGB integer.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.TEMPBKCOLOR) = DBFunction.DBtoColor(dataReader( _
                                                    "SYSTEM_PREF_TEMP_APP_BKCOLOR"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.TEMPFRCOLOR) = DBFunction.DBtoColor(dataReader( _
                                                    "SYSTEM_PREF_TEMP_APP_FRCOLOR"))

                ' The refresh time, inventory icon and practice times cached here are the same
                ' columns the single-value getters read directly. If the table changes after
                ' loading, the cache and those getters can disagree.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.REFRESHTIME) = _
                          DBFunction.DBToInt(dataReader, "SYSTEM_PREF_APP_REFRESH_TIME")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.INVICON) = _
                                         DBFunction.DBToInt(dataReader, "SYSTEM_PREF_INV_ICON")

                UserPreferences.getInstance.SystemPreference(SystemPreferences.PRACTIMEF) = DBFunction.DBToTime( _
                                                                         dataReader("SYSTEM_PREF_PRAC_TIME_FROM").ToString)

                ' The interval is read as text, converted to an integer and mapped to the Janus
                ' Interval enum, so the cache holds the enum value rather than the stored number.
                Dim intervalstr As String = dataReader("SYSTEM_PREF_APPINTERVAL").ToString
                Dim intervalInt As Integer = DBFunction.DBToInt(intervalstr)

                UserPreferences.getInstance.SystemPreference(SystemPreferences.APPTINTERVAL) = AppointmentStatus.GetIntervalEnm(intervalInt)

                UserPreferences.getInstance.SystemPreference(SystemPreferences.PRACTIMET) = DBFunction.DBToTime(dataReader("SYSTEM_PREF_PRAC_TIME_TO").ToString)

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ROSTERCOLOR) = DBFunction.DBtoColor( _
                                                   dataReader("SYSTEM_PREF_ROSTER_COLOR"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.WAITINGROOMCOLOR) = DBFunction.DBtoColor( _
                                                   dataReader("SYSTEM_PREF_WAITING_ROOM_COLOR"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ASKFORSTAFFKEY) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_ASK_STAFF_KEY"))

                ' The messages cached here are written back unchanged by updateAppPreferences
                ' unless they are edited in the cache first.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.BILL_MSG) = DBFunction.DBtoString( _
                                                         dataReader("SYSTEM_PREF_BILL_MSG"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.PYMT_MSG) = DBFunction.DBtoString( _
                                                         dataReader("SYSTEM_PREF_PYMT_MSG"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ASKFORSTAFFKEY_APPT) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_ASK_STAFF_KEY_APPT"))


                UserPreferences.getInstance.SystemPreference(SystemPreferences.RESTDOCAPPTMOVE) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_REST_DOC_APP_MOVE"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.WAITINGROOMSHOW) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_WAITING_ROOM_SHOW"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.WAITINGROOMTIMEOUT) = DBFunction.DBToInt(dataReader, _
                                                "SYSTEM_PREF_W_ROOM_TIMEOUT")

                ' PATH_DB is loaded into the cache but is not among the values
                ' updateAppPreferences writes back.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.PATH_DB) = DBFunction.DBtoString( _
                                                         dataReader("SYSTEM_PREF_PATH_DB"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.PREGNANTALERT) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_PREG_ALERT"))
                UserPreferences.getInstance.SystemPreference(SystemPreferences.APPOINTMENTCOPY) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_SEND_DOC_TO_INTRAY"))

                ' ALLOW_CHG_PATIENT is also only read by this class and never written back by
                ' updateAppPreferences.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.ALLOW_CHG_PATIENT) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_ALLOW_CHG_PATIENT"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.PATIENT_RECEIPT_NAME) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_RECEIPT_NAME"))

                ' Unlike the practice times, the auto-task time is passed to DBToTime as the raw
                ' column object rather than as text, so a different DBToTime overload handles it.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.AUTOTASK_TIME) = DBFunction.DBToTime(dataReader( _
                                                                                                 "SYSTEM_AUTOTASK_TIME"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.MAILSERVER) = DBFunction.DBtoString( _
                                                         dataReader("SYSTEM_PREF_MAILSERVER"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.MAILFROM) = DBFunction.DBtoString( _
                                                         dataReader("SYSTEM_PREF_MAILFROM"))

                ' The SMTP column names lack the SYSTEM_PREF_ prefix. Both values are cached as
                ' strings and later written back through CStr in updateAppPreferences.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMTPUSER) = DBFunction.DBtoString( _
                                                         dataReader("SMTP_USER"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMTPPWD) = DBFunction.DBtoString( _
                                                         dataReader("SMTP_PWD"))


                UserPreferences.getInstance.SystemPreference(SystemPreferences.PRINT_SET_PRINTER) = DBFunction.DBToBool( _
                                                         dataReader("SYSTEM_PREF_PRINTER_IN_PROFILE"))
                ' EDITABLEHOUR and the SMS day and template values use the DBToInt overload that
                ' takes a column value, not the reader-and-name overload used for the icons.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.EDITABLEHOUR) = DBFunction.DBToInt(dataReader("SYSTEM_PREF_EDITABLEHOUR"))


                ' The SMS appointment time is loaded first here, but updateAppPreferences sends it
                ' after the recall template id, so the positions in the two methods do not line up
                ' one to one.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPTIME) = DBFunction.DBToTime(dataReader( _
                                                                                                  "SYSPREF_SMSAPPTIME"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ISSMSAPPREMINDER1) = DBFunction.DBToBool(dataReader( _
                                                                                                "SYSPREF_ISSMSAPPREMINDER1"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPDAYS1) = DBFunction.DBToInt(dataReader("SYSPREF_SMSAPPDAYS1"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPTEMPLID1) = DBFunction.DBToInt(dataReader("SYSPREF_SMSAPPTEMPLID1"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ISAPPEXMBLCONFIRM1) = DBFunction.DBToBool( _
                                                                                                dataReader("SYSPREF_ISAPPEXMBLCONFIRM1"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ISSMSAPPREMINDER2) = DBFunction.DBToBool( _
                          dataReader("SYSPREF_ISSMSAPPREMINDER2"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPDAYS2) = DBFunction.DBToInt(dataReader _
                    ("SYSPREF_SMSAPPDAYS2"))


                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPTEMPLID2) = DBFunction.DBToInt(dataReader("SYSPREF_SMSAPPTEMPLID2"))


                UserPreferences.getInstance.SystemPreference(SystemPreferences.ISAPPEXMBLCONFIRM2) = DBFunction.DBToBool( _
                    dataReader("SYSPREF_ISAPPEXMBLCONFIRM2"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.ISSMSRECALLREMINDER1) = DBFunction.DBToBool( _
                    dataReader("SYSPREF_ISSMSRECALLREMINDER1"))

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECALLDAYS1) = DBFunction.DBToInt(dataReader( _
                    "SYSPREF_SMSRECALLDAYS1"))


                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECALLTEMPLID1) = DBFunction.DBToInt(dataReader( _
                      "SYSPREF_SMSRECALLTEMPLID1"))


                ' These six pair values pass True as a second argument to DBToInt, which none of
                ' the other integer columns do.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPEXDY1) = DBFunction.DBToInt(dataReader("SYSPREF_SMSAPPEXDY1"), True)

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPSHUTDY1) = DBFunction.DBToInt(dataReader("SYSPREF_SMSAPPSHUTDY1"), True)

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPEXDY2) = DBFunction.DBToInt(dataReader("SYSPREF_SMSAPPEXDY2"), True)

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSAPPSHUTDY2) = DBFunction.DBToInt(dataReader("SYSPREF_SMSAPPSHUTDY2"), True)


                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECEXDY1) = DBFunction.DBToInt(dataReader("SYSPREF_SMSRECEXDY1"), True)

                UserPreferences.getInstance.SystemPreference(SystemPreferences.SMSRECSHUTDY1) = DBFunction.DBToInt(dataReader("SYSPREF_SMSRECSHUTDY1"), True)

            End If

            ' The same pooled handler is reused for a second query, against the SYSTEM_SETTINGS
            ' row whose SS_ID is 1.
            strSQL = "select SS_TEMP_CLIENT_VAL,SS_PRODUCTNAME from SYSTEM_SETTINGS where SS_ID = 1"
            dataReader = idbHandler.executeQry(strSQL)
            ' If this row is missing, both the temp client colour entry and ProductType keep their
            ' previous values.
            If dataReader.Read Then

                ' This colour is cached as a string, unlike the preference colours above, which
                ' are converted with DBtoColor.
                UserPreferences.getInstance.SystemPreference(SystemPreferences.TEMP_CLIENT_APP_COLOR) = DBFunction.DBtoString(dataReader( _
                          "SS_TEMP_CLIENT_VAL"))

                Dim strProduct As String = DBFunction.DBtoString(dataReader("SS_PRODUCTNAME"))

                ' The product name is trimmed and upper-cased before comparison, so case and
                ' surrounding spaces in the stored value do not matter. A value matching neither
                ' string selects the third product type.
                If Trim(UCase(strProduct)) = "SPCOMPLETE" Then
                    MdlCommon.ProductType = MdlCommon.Product.SPComplete
                ElseIf Trim(UCase(strProduct)) = "AHCOMPLETE" Then
                    MdlCommon.ProductType = MdlCommon.Product.AHComplete
                Else
                    MdlCommon.ProductType = MdlCommon.Product.Medesk
                End If

            End If

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: loadSysIcons " & ex.Message)
            Throw New Exception("Could not retrieve settings! ")
        Finally
            ' Finally also covers the second query, so the single handler is returned once both
            ' reads are done or either fails.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(idbHandler)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the background colour for temporary appointments directly. With no matching row, the
    ''' default Color, Color.Empty, is returned.
    ''' </summary>
    Public Shared Function getSysTempBKColor() As System.Drawing.Color
        Dim dbHandler As IDBHandler
        Dim strSQL As String = "select SYSTEM_PREF_TEMP_APP_BKCOLOR from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim bkColor As System.Drawing.Color

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = dbHandler.executeQry(strSQL)

            While dataReader.Read()
                bkColor = DBFunction.DBtoColor(dataReader("SYSTEM_PREF_TEMP_APP_BKCOLOR"))
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getSysTempBKColor " & ex.Message)
            Throw New Exception("Could not retrieve temp appt back color! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try

        Return bkColor
    End Function

    ''' <summary>
    ''' Reads the roster colour directly from the table, with the same pattern and default as
    ''' getSysTempBKColor.
    ''' </summary>
    Public Shared Function getStaffRosterColor() As System.Drawing.Color
        Dim dbHandler As IDBHandler
        Dim strSQL As String = "select SYSTEM_PREF_ROSTER_COLOR from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim rosterColor As System.Drawing.Color

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = dbHandler.executeQry(strSQL)

            While dataReader.Read()
                rosterColor = DBFunction.DBtoColor(dataReader("SYSTEM_PREF_ROSTER_COLOR"))
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getStaffRosterColor " & ex.Message)
            Throw New Exception("Could not retrieve staff roster color")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try

        Return rosterColor
    End Function

    ''' <summary>
    ''' Reads the ask-for-staff-key flag directly and returns False when no row matches.
    ''' loadPreferences caches the same column under ASKFORSTAFFKEY.
    ''' </summary>
    Public Shared Function getAskForStaffKey() As Boolean
        Dim dbHandler As IDBHandler
        Dim strSQL As String = "select SYSTEM_PREF_ASK_STAFF_KEY from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim key As Boolean

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = dbHandler.executeQry(strSQL)

            While dataReader.Read()
                key = DBFunction.DBToBool(dataReader("SYSTEM_PREF_ASK_STAFF_KEY"))
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getStaffRosterColor " & ex.Message)
            Throw New Exception("Could not retrieve staff key settings")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try

        Return key
    End Function

    ''' <summary>
    ''' Reads the foreground colour for temporary appointments, mirroring getSysTempBKColor, and
    ''' returns Color.Empty when no row matches.
    ''' </summary>
    Public Shared Function getSysTempFRColor() As System.Drawing.Color
        Dim dbHandler As IDBHandler
        Dim strSQL As String = "select SYSTEM_PREF_TEMP_APP_FRCOLOR from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim frColor As System.Drawing.Color

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = dbHandler.executeQry(strSQL)

            While dataReader.Read()
                frColor = DBFunction.DBtoColor(dataReader("SYSTEM_PREF_TEMP_APP_FRCOLOR"))
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getSysTempFRColor " & ex.Message)
            Throw New Exception("Could not retrieve temp appt fore color! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try

        Return frColor
    End Function

    ''' <summary>
    ''' Returns the appointment delete time column as an integer, 0 when no row matches.
    ''' loadPreferences does not cache this column.
    ''' </summary>
    Public Shared Function getDelApptMinutes() As Integer
        Dim minutes As Integer
        Dim strSQL As String = "select SYSTEM_PREF_APP_DEL_TIME from SYSTEM_PREFERENCES where SYSTEM_PREF_ID = 1"
        Dim dbHandler As IDBHandler

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim dataReader As IDataReader = dbHandler.executeQry(strSQL)

            While dataReader.Read()
                minutes = DBFunction.DBToInt(dataReader, "SYSTEM_PREF_APP_DEL_TIME")

            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: getDelApptMinutes " & ex.Message)
            Throw New Exception("Could not retrieve appt delete minutes setting! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try

        Return minutes
    End Function

    ''' <summary>
    ''' Saves icons and colours through UPDATE_SYSTEM_ICONS. The procedure's argument order differs
    ''' from this method's parameters: background and foreground colours come first, then the male,
    ''' female, room, due and inventory icons, roster colour, obs icon and waiting room colour, with
    ''' recallIcon last. Like updateAppPreferences, it returns nothing and signals failure by
    ''' throwing.
    ''' </summary>
    Public Shared Function saveSystemPref(ByVal mIcon As Integer, ByVal fIcon As Integer, ByVal rIcon As Integer, ByVal recallIcon As Integer, _
                                                    ByVal dIcon As Integer, ByVal iIcon As Integer, ByVal bColor As System.Drawing.Color, _
                                                    ByVal fColor As System.Drawing.Color, ByVal rosterColor As System.Drawing.Color, _
                                                    ByVal obsIcon As Integer, ByVal WaitingRoomColor As System.Drawing.Color)
        Dim dbHandler As IDBHandler
        ' Each colour is stored as the text of its signed ARGB integer. Opaque pure red, for
        ' example, is FFFF0000, which ToArgb returns as -65536, and "" & turns that into the
        ' string StringToDB receives. Most icon ids are appended as raw integers; only obsIcon
        ' goes through IntToDB.
        Dim strSQL As String = "execute procedure UPDATE_SYSTEM_ICONS(" & DBFunction.StringToDB("" & bColor.ToArgb, , , True) & "," & _
                                       DBFunction.StringToDB("" & fColor.ToArgb, , , True) & "," & mIcon & "," & fIcon & "," & rIcon & "," & _
                                       dIcon & "," & iIcon & "," & DBFunction.StringToDB("" & rosterColor.ToArgb, , , True) & "," _
                                       & DBFunction.IntToDB(obsIcon) & "," & DBFunction.StringToDB("" & WaitingRoomColor.ToArgb, , , True) & "," & recallIcon & ")"


        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            dbHandler.executeCmd(strSQL)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: saveSystemPref " & ex.Message)
            Throw New Exception("Could not save settings! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try

    End Function

    ''' <summary>
    ''' Saves the practice start and end times, plus i, through UPDATE_SYSTEM_PRAC_TIME. tf and tt
    ''' must be four-digit HHmm text.
    ''' </summary>
    Public Shared Function savePracTimes(ByVal tf As String, ByVal tt As String, ByVal i As Integer)

        Dim timeFrom As Date = Nothing
        Dim timeTo As Date = Nothing

        ' The first two characters give the hour and the next two the minute, placed on today's
        ' date: "0830" gives 08:30 and "1745" gives 17:45. Text shorter than four characters,
        ' non-numeric text or out-of-range values such as "2500" throw here, before the Try block,
        ' so those errors reach the caller unwrapped.
        timeFrom = New Date(Today.Year, Today.Month, Today.Day, CInt(tf.Substring(0, 2)), CInt(tf.Substring(2, 2)), 0)
        timeTo = New Date(Today.Year, Today.Month, Today.Day, CInt(tt.Substring(0, 2)), CInt(tt.Substring(2, 2)), 0)

        ' Only the time part matters because the date is always today. Both times go through
        ' TimeToDB, and i is passed as the third argument.
        Dim strSQL As String = "execute procedure UPDATE_SYSTEM_PRAC_TIME(" & DBFunction.TimeToDB(timeFrom) & "," & DBFunction.TimeToDB(timeTo) & "," & DBFunction.IntToDB(i) & ")"

        Dim dbHandler As IDBHandler

        Try
            dbHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            dbHandler.executeCmd(strSQL)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PreferencesDBLayer Method: savePracTimes " & ex.Message)
            Throw New Exception("Could not save practice times! (PreferencesDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHandler)
        End Try

    End Function

  
End Class
