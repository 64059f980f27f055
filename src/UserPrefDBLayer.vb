' Loads and saves preferences between a Firebird database and the shared UserPreferences
' singleton, and keeps printer and per-machine settings in local XML files. The load methods turn
' query rows into UserPref or SystemPref objects, mark them clean and store them in the singleton
' keyed by their type. The save methods walk an enum's names, look up each entry, and call a
' stored procedure only for entries that are dirty. Each database method takes a pooled handler
' from DBPoolHandlerFactory and hands it back on success and on failure. The printer file holds
' rows for many staff: saving replaces only the current staff's rows, while the computer file is
' rebuilt from scratch on each save.
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient
Imports System.Xml
Imports System.IO

Public Class UserPrefDBLayer

    ''' <summary>
    ''' Rebuilds the user-preference table in the singleton from the PREFERENCES rows for one login,
    ''' keyed by PrefType. If two rows share a type, the later row overwrites the earlier one.
    ''' Nothing is assigned to the function's return value, so callers get Nothing and read the
    ''' results from UserPreferences.
    ''' </summary>
    Public Shared Function GetPrefsByUser(ByVal LoginID As Integer)
        Dim QryStr As String
        Dim MyDBHandler As IDBHandler
        Dim prefHash As UserPreferences = UserPreferences.getInstance
        ' The table is cleared before the query runs, so a failed read leaves it empty instead of
        ' still holding the previous login's values.
        prefHash.PropertiesHash.Clear()

        ' LoginID is an Integer, so it joins as a plain number. For example, 42 gives "select *
        ' from PREFERENCES where LOGIN_ID = 42".
        QryStr = "select * from PREFERENCES where LOGIN_ID = " & LoginID

        Try
            MyDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim myReader As IDataReader

            myReader = MyDBHandler.executeQry(QryStr)

            While myReader.Read
                Dim myPref As New UserPref
                ' Values are copied in inside an edit. The new and dirty flags are then cleared,
                ' so a freshly loaded preference counts as already saved. Without this, SavePrefs
                ' would write every loaded row straight back.
                myPref.BeginEdit()
                setUserPref(myReader, myPref)
                myPref.clearNew()
                myPref.clearDirty()
                myPref.EndEdit()
                prefHash.Item(myPref.PrefType) = myPref
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
            ' The original message goes only to the trace switch. Callers receive a generic
            ' exception that carries no inner exception.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserPrefDBLayer Method: GetPrefsByUser " & ex.Message)
            Throw New Exception("Could not retrieve User Preferences")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
        End Try

    End Function

    ''' <summary>
    ''' Reads every sys_pref row into the singleton's SystemPrefNew store, keyed by SysPrefType.
    ''' Unlike GetPrefsByUser, nothing is cleared first, so each row only overwrites the entry for
    ''' its own type.
    ''' </summary>
    Public Shared Function GetSysPrefsNew()
        Dim QryStr As String
        Dim MyDBHandler As IDBHandler
        Dim prefHash As UserPreferences = UserPreferences.getInstance

        QryStr = "select * from sys_pref"

        Try
            MyDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim myReader As IDataReader

            myReader = MyDBHandler.executeQry(QryStr)

            While myReader.Read
                Dim myPref As New SystemPref
                myPref.BeginEdit()
                ' setSysPref fills the type, the integer value, the string and, when present, the
                ' blob, before the flags are reset just as for user preferences.
                setSysPref(myReader, myPref)
                myPref.clearNew()
                myPref.clearDirty()
                myPref.EndEdit()
                prefHash.SystemPrefNew(myPref.SysPrefType) = myPref
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserPrefDBLayer Method: GetSysPrefsNew " & ex.Message)
            Throw New Exception("Could not retrieve User Preferences")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
        End Try

    End Function

    ''' <summary>
    ''' Persists changed user preferences. It visits every name in the Preferences enum and looks up
    ''' the matching entry in PropertiesHash. Only entries that are UserPref objects with IsDirty
    ''' set are written, through PREFERENCES_SAVE with the current login ID, the type and the value.
    ''' </summary>
    Public Shared Sub SavePrefs()
        Dim MyDBHandler As IDBHandler
        Try
            Dim prefs As [String]() = [Enum].GetNames(GetType(Preferences))
            Dim i As Integer
            MyDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim value As Object
            For i = 0 To prefs.Length - 1
                Dim CmdStr As String = ""
                ' Each name is parsed back to its enum member before the lookup. For example, the
                ' name "DefaultLetterPrinter" becomes Preferences.DefaultLetterPrinter.
                value = UserPreferences.getInstance.PropertiesHash.Item(CType([Enum].Parse(GetType(Preferences), prefs.GetValue(i)), Preferences))
                ' TypeOf is False for Nothing, so missing keys are skipped here. Entries holding
                ' anything other than a UserPref are skipped too.
                If TypeOf value Is UserPref Then
                    Dim thisPref As UserPref = value
                    If Not thisPref Is Nothing Then
                        If thisPref.IsDirty Then
                            CmdStr = "execute procedure PREFERENCES_SAVE("
                            ' The arguments are joined in the order the procedure takes them:
                            ' login, preference type (an enum, which joins as its numeric value)
                            ' and value.
                            CmdStr += mv_login.ID & ","
                            CmdStr += thisPref.PrefType & ","
                            CmdStr += IntToDB(thisPref.Value) & ")"
                            MyDBHandler.executeCmd(CmdStr)
                        End If
                    End If
                End If
            Next
            ' One handler serves the whole loop and is only returned after every dirty preference
            ' has been sent.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserPrefDBLayer Method: SavePrefs " & ex.Message)
            Throw New Exception("Could not save User Preferences")
        End Try

    End Sub

    ''' <summary>
    ''' Writes one system preference straight through UPDATE_SYS_PREF, without going through a
    ''' SystemPref object. The pref argument joins into the text as its numeric value. The value and
    ''' string go in as parameters, and the blob argument is passed as null.
    ''' </summary>
    Public Shared Sub UpdateSysPref(ByVal pref As SysPrefNew, ByVal i? As Integer, ByVal str As String)
        Dim MyDBHandler As IDBHandler
        Try
            MyDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim myCmd As FbCommand = MyDBHandler.getCommand
            myCmd.CommandText = "execute procedure UPDATE_SYS_PREF(" & pref & ",@PREF_VALUE,@PREF_STR,null)"
            ' GetValueOrDefault sends 0 when i has no value, so passing Nothing stores 0 rather
            ' than a database null.
            myCmd.Parameters.Add("@PREF_VALUE", i.GetValueOrDefault)
            myCmd.Parameters.Add("@PREF_STR", FBDBFunction.StringToDBParam(str, True))
            myCmd.ExecuteNonQuery()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
        Catch ex As Exception
            ' Unlike the other methods, this one passes True when returning the handler after a
            ' failure. It then rethrows the original exception instead of wrapping it.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, True)
            Throw
        End Try

    End Sub

    Public Shared Sub SaveSysPrefsNew()
        Dim MyDBHandler As IDBHandler
        Try
            Dim prefs As [String]() = [Enum].GetNames(GetType(SysPrefNew))
            Dim i As Integer
            MyDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim value As Object

            Dim myCmd As FbCommand = MyDBHandler.getCommand

            For i = 0 To prefs.Length - 1
                Dim CmdStr As String = ""
                ' Enum.Parse returns an Object holding the member for this name, which then serves
                ' as the key into the SystemPrefNew store.
                value = UserPreferences.getInstance.SystemPrefNew([Enum].Parse(GetType(SysPrefNew), prefs.GetValue(i)))
                If TypeOf value Is SystemPref Then
                    Dim thisPref As SystemPref = value
                    If Not thisPref Is Nothing Then
                        If thisPref.IsDirty Then
                            CmdStr = "execute procedure UPDATE_SYS_PREF("
                            CmdStr &= thisPref.SysPrefType & ","
                            CmdStr &= IntToDB(thisPref.Value) & ","
                            ' StrValue is embedded in the command text through StringToDB. Only
                            ' the blob travels as a parameter.
                            CmdStr &= StringToDB(thisPref.StrValue, False, True, True) & ", @PREF_BLOB)"
                            myCmd.CommandText = CmdStr
                            ' The parameter list must be cleared on each pass because the command
                            ' is reused. Without it, the second dirty preference would add a
                            ' second @PREF_BLOB.
                            myCmd.Parameters.Clear()

                            ' A null blob and a zero-length blob follow the same path: the
                            ' parameter is added with only the Array type and no value. Only a
                            ' non-empty byte array is sent as data.
                            If Not thisPref.Blob Is Nothing Then
                                If thisPref.Blob.Length = 0 Then
                                    myCmd.Parameters.Add("@PREF_BLOB", FbDbType.Array)
                                Else
                                    myCmd.Parameters.Add("@PREF_BLOB", thisPref.Blob)
                                End If
                            Else
                                myCmd.Parameters.Add("@PREF_BLOB", FbDbType.Array)
                            End If

                            MyDBHandler.executeCmd(myCmd)
                        End If
                    End If
                End If
            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserPrefDBLayer Method: SaveSysPrefsNew " & ex.Message)
            Throw New Exception("Could not save User Preferences")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a single user preference immediately, with the same procedure and argument order as
    ''' SavePrefs. A handler is taken even when the preference is clean, in which case nothing is
    ''' executed.
    ''' </summary>
    Public Shared Sub SaveSinglePref(ByVal UP As UserPref)
        Dim MyDBHandler As IDBHandler
        Try
            MyDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim CmdStr As String
            If UP.IsDirty Then
                CmdStr = "execute procedure PREFERENCES_SAVE("
                CmdStr += mv_login.ID & ","
                CmdStr += UP.PrefType & ","
                CmdStr += IntToDB(UP.Value) & ")"
                MyDBHandler.executeCmd(CmdStr)
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserPrefDBLayer Method: SaveSinglePref " & ex.Message)
            Throw New Exception("Could not save preference")
        End Try

    End Sub

    Public Shared Sub SaveSinglePref(ByVal UP As SystemPref)
        Dim MyDBHandler As IDBHandler
        Try
            MyDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler

            Dim myCmd As FbCommand = MyDBHandler.getCommand

            If UP.IsDirty Then
                Dim CmdStr As String = "execute procedure UPDATE_SYS_PREF("
                CmdStr &= UP.SysPrefType & ","
                CmdStr &= IntToDB(UP.Value) & ","
                CmdStr &= StringToDB(UP.StrValue, False, True, True) & ", @PREF_BLOB)"
                myCmd.CommandText = CmdStr


                If Not UP.Blob Is Nothing Then
                    If UP.Blob.Length = 0 Then
                        myCmd.Parameters.Add("@PREF_BLOB", FbDbType.Array)
                    Else
                        myCmd.Parameters.Add("@PREF_BLOB", UP.Blob)
                    End If
                Else
                    myCmd.Parameters.Add("@PREF_BLOB", FbDbType.Array)
                End If


                MyDBHandler.executeCmd(myCmd)
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(MyDBHandler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: UserPrefDBLayer Method: SaveSinglePref " & ex.Message)
            Throw New Exception("Could not save preference")
        End Try

    End Sub

    ''' <summary>
    ''' Maps one PREFERENCES row onto a UserPref. PREF_TYPE and LOGIN_ID are converted directly with
    ''' CType, so a DBNull in either column throws. PREF_VALUE goes through DBToInt.
    ''' </summary>
    Private Shared Sub setUserPref(ByVal reader As IDataReader, ByVal up As UserPref)
        up.PrefType = CType(reader("PREF_TYPE"), Preferences)
        up.LoginID = CType(reader("LOGIN_ID"), Integer)
        up.Value = DBFunction.DBToInt(reader, "PREF_VALUE", False)
    End Sub

    ''' <summary>
    ''' Maps one sys_pref row onto a SystemPref. The PREF_ID column supplies the type.
    ''' </summary>
    Private Shared Sub setSysPref(ByVal reader As IDataReader, ByVal up As SystemPref)
        up.SysPrefType = CType(reader("PREF_ID"), SysPrefNew)
        up.Value = DBFunction.DBToInt(reader, "PREF_VALUE", False)
        up.StrValue = DBtoString(reader("PREF_STR"))
        ' The blob is assigned only when the column is not DBNull. Otherwise the object's Blob is
        ' left as it was.
        If Not IsDBNull(reader("PREF_BLOB")) Then
            up.Blob = CType(reader("PREF_BLOB"), Byte())
        End If
    End Sub


    ''' <summary>save default printer and printer source </summary>
    ''' <remarks></remarks>
    Public Shared Sub savePrintingPref()
        ' Delegates to the parameterless writeToFile. That overload rebuilds the current staff's
        ' printer rows and rewrites the whole file.
        writeToFile()
    End Sub


    ''' <summary>Load the printer name and printer source name of the current staff </summary>
    ''' <remarks></remarks>
    Public Shared Sub loadPrintingPref()
        ' Copies the current staff's rows from the printer file into the singleton. The
        ' printername column goes to the matching preference. The sourcename column goes to its
        ' paired preference: the CUPS partner, or UseNativeServices for HWSCTL5Addendum. Any
        ' failure, including a missing file, is swallowed and leaves the preferences as they were.
        Try
            Dim ds As DataSet = ReadFromFile()
            If ds IsNot Nothing Then

                If ds.Tables.Count > 0 Then
                    Dim dt As DataTable = ds.Tables(0)
                    ' The filter compares the usercode column with the upper-cased staff key. For
                    ' example, the key "abc" gives the filter usercode='ABC'.
                    Dim rows() As DataRow = dt.Select("usercode='" & UCase(mv_staff.Key) & "'")
                    Dim row As DataRow
                    For Each row In rows
                        ' Column 1 is prefid. It is compared with each known printer preference,
                        ' and a row whose id matches none of them is ignored.
                        If CInt(row(1)) = Preferences.DefaultLabelPrinter Then
                            UserPreferences.getInstance().Item(Preferences.DefaultLabelPrinter) = row(2).ToString
                            UserPreferences.getInstance().Item(Preferences.DefaultLabelPrinterCUPS) = row(3).ToString
                        ElseIf CInt(row(1)) = Preferences.DefaultLetterPrinter Then
                            UserPreferences.getInstance().Item(Preferences.DefaultLetterPrinter) = row(2).ToString
                            UserPreferences.getInstance().Item(Preferences.DefaultLetterPrinterCUPS) = row(3).ToString
                        ElseIf CInt(row(1)) = Preferences.DefaultReportPrinter Then
                            UserPreferences.getInstance().Item(Preferences.DefaultReportPrinter) = row(2).ToString
                            UserPreferences.getInstance().Item(Preferences.DefaultReportPrinterCUPS) = row(3).ToString
                        ElseIf CInt(row(1)) = Preferences.DefaultSmallLabelPrinter Then
                            UserPreferences.getInstance().Item(Preferences.DefaultSmallLabelPrinter) = row(2).ToString
                            UserPreferences.getInstance().Item(Preferences.DefaultSmallLabelPrinterCUPS) = row(3).ToString
                        ElseIf CInt(row(1)) = Preferences.DefaultCageCardPrinter Then
                            UserPreferences.getInstance().Item(Preferences.DefaultCageCardPrinter) = row(2).ToString
                            UserPreferences.getInstance().Item(Preferences.DefaultCageCardPrinterCUPS) = row(3).ToString
                        ElseIf CInt(row(1)) = Preferences.MedIDPrinter Then
                            UserPreferences.getInstance().Item(Preferences.MedIDPrinter) = row(2).ToString
                            UserPreferences.getInstance().Item(Preferences.MedIDPrinterCUPS) = row(3).ToString
                        ElseIf CInt(row(1)) = Preferences.HWSCTL5Addendum Then
                            UserPreferences.getInstance().Item(Preferences.HWSCTL5Addendum) = row(2).ToString
                            UserPreferences.getInstance().Item(Preferences.UseNativeServices) = row(3).ToString
                        ElseIf CInt(row(1)) = Preferences.LocalDefaultLetterPrinter Then
                            ' LocalDefaultLetterPrinter has no paired source preference, so only
                            ' the printer name is copied.
                            UserPreferences.getInstance().Item(Preferences.LocalDefaultLetterPrinter) = row(2).ToString
                        End If
                    Next
                    dt = Nothing
                End If


            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "PRIVATE FUNCTIONS WHICH READ/WRTIE PRINTER PREF TO FILE"


    ''' <summary>get an empty data set </summary>
    ''' <returns>EmptyDataSet</returns>
    ''' <remarks></remarks>
    Private Shared Function GetEmptyDataSet() As DataSet
        ' Builds the printer-file schema: one table with usercode, prefid, printername and
        ' sourcename columns. The composite key (usercode, prefid) allows at most one row per
        ' staff per preference; adding a duplicate throws. The Merge in writeToFile relies on this
        ' key to match rows.
        Dim ds As New DataSet
        ds.Tables.Add("1.0printingpref")         ''creating a Database table 
        ds.Tables(0).Columns.Add("usercode", GetType(String))
        ds.Tables(0).Columns.Add("prefid", GetType(Integer))
        ds.Tables(0).Columns.Add("printername", GetType(String))
        ds.Tables(0).Columns.Add("sourcename", GetType(String))
        Dim ptCnstrnts As ConstraintCollection = ds.Tables(0).Constraints
        Dim primarycolumns(1) As DataColumn
        primarycolumns(0) = ds.Tables(0).Columns(0)
        primarycolumns(1) = ds.Tables(0).Columns(1)

        ' Passing True makes this unique constraint the table's primary key.
        ptCnstrnts.Add("Primarykey", primarycolumns, True)
        Return ds
    End Function

    ''' <summary>Path to the File to write the preferences</summary>
    ''' <value>A path </value>
    ''' <returns>A String path </returns>
    ''' <remarks></remarks>
    Private Shared ReadOnly Property PrinterFile() As String
        Get
            ' Chooses where the printer file lives. When the useappdata system preference is True,
            ' it is printing.xml under the user's ApplicationData folder in GPComplete. When the
            ' preference is Nothing or not True, it is printing.xml in the staff folder.
            Dim blnuseappdata As Object = UserPreferences.getInstance.SystemPreference(SystemPreferences.useappdata)
            If blnuseappdata IsNot Nothing AndAlso blnuseappdata = True Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\GPComplete\printing.xml"
            Else
                Return GetPath(MdlCommon.Paths.StaffFolder) + "\printing.xml"
            End If
        End Get
    End Property
    ''' <summary>Write the dataset to file </summary>
    ''' <param name="ds">DataSet</param>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Private Shared Function writeToFile(ByVal ds As DataSet) As DataSet
        ' Writes the dataset along with its schema, so ReadFromFile with ReadSchema gets back the
        ' same columns and key. FileMode.Create replaces any existing file. Errors are shown to
        ' the user and not rethrown, and the same dataset is always returned.
        Dim fs As FileStream
        Try
            Dim strFile As String = PrinterFile
            fs = MdlCommon.GetFilestream(strFile, FileMode.Create, FileAccess.Write, FileShare.None, 3, 500, True, True)
            ds.WriteXml(fs, XmlWriteMode.WriteSchema)
            fs.Flush()
        Catch ex As Exception
            MdlCommon.showExclamation(ex.Message)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>Read from xml file</summary>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Private Shared Function ReadFromFile() As DataSet
        ' Opens the printer file for reading and loads it, using the schema stored with the data.
        ' If opening fails, the exception is swallowed and Nothing is returned. If parsing fails,
        ' the new and possibly partly filled dataset is returned. DTD processing is prohibited on
        ' the reader.
        Dim ds As DataSet
        Dim fs As FileStream
        Try
            fs = MdlCommon.GetFilestream(PrinterFile, FileMode.Open, FileAccess.Read, FileShare.Read, 3, 500, False, False)
            Dim xmlreader As New XmlTextReader(fs)
            xmlreader.DtdProcessing = DtdProcessing.Prohibit
            ds = New DataSet
            ds.ReadXml(xmlreader, XmlReadMode.ReadSchema)
        Catch ex As Exception
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>Write or delete the data  from file for the current user</summary>
    ''' <remarks></remarks>
    Private Shared Function writeToFile()
        ' Rewrites the printer file for the current staff while keeping other staff's rows. It
        ' reads the existing file and removes every row for this staff. It then builds fresh rows
        ' from the singleton in an empty dataset and merges them back in. For example, a file with
        ' rows for staff A and B, saved by B, ends up with A's rows unchanged and only B's new
        ' rows.
        Dim deleteRow As DataRow
        Dim dsNew As DataSet = ReadFromFile()
        Dim dsEmpty As DataSet = GetEmptyDataSet()
        ''delete the entire data for the current staff from datset which we have read from file
        If dsNew IsNot Nothing Then
            If dsNew.Tables.Count >= 1 Then
                Dim drows() As DataRow
                drows = dsNew.Tables(0).Select("USERCODE='" & UCase(mv_staff.Key) & "'")
                For Each deleteRow In drows
                    dsNew.Tables(0).Rows.Remove(deleteRow)
                Next
                ' Rows.Remove takes the rows out at once. AcceptChanges then leaves the remaining
                ' rows unchanged, so none carry pending edits into the merge.
                dsNew.AcceptChanges()
            End If
        End If
        'fill the empty dataset 
        Dim dt As DataTable = dsEmpty.Tables(0)
        Dim newrow As DataRow
        Dim pname As String = ""
        Dim sname As String = ""
        pname = UserPreferences.getInstance().Item(Preferences.DefaultLabelPrinter)
        sname = UserPreferences.getInstance().Item(Preferences.DefaultLabelPrinterCUPS)
        ' Rows are only added when a printer name is set. Trim of Nothing gives "", so an unset
        ' preference adds no row.
        If Trim(pname) <> "" Then
            newrow = dt.NewRow
            newrow(0) = UCase(mv_staff.Key)
            newrow(1) = Preferences.DefaultLabelPrinter
            newrow(2) = pname
            newrow(3) = sname
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If

        pname = ""
        sname = ""
        pname = UserPreferences.getInstance().Item(Preferences.DefaultLetterPrinter)
        sname = UserPreferences.getInstance().Item(Preferences.DefaultLetterPrinterCUPS)
        If Trim(pname) <> "" Then
            newrow = dt.NewRow
            newrow(0) = CurrStaff.Key
            newrow(1) = Preferences.DefaultLetterPrinter
            newrow(2) = pname
            newrow(3) = sname
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If

        pname = ""
        sname = ""
        pname = UserPreferences.getInstance().Item(Preferences.DefaultReportPrinter)
        sname = UserPreferences.getInstance().Item(Preferences.DefaultReportPrinterCUPS)
        If Trim(pname) <> "" Then
            newrow = dt.NewRow
            newrow(0) = CurrStaff.Key
            newrow(1) = Preferences.DefaultReportPrinter
            newrow(2) = pname
            newrow(3) = sname
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If

        pname = ""
        sname = ""
        pname = UserPreferences.getInstance().Item(Preferences.DefaultSmallLabelPrinter)
        sname = UserPreferences.getInstance().Item(Preferences.DefaultSmallLabelPrinterCUPS)
        If Trim(pname) <> "" Then
            newrow = dt.NewRow
            newrow(0) = CurrStaff.Key
            newrow(1) = Preferences.DefaultSmallLabelPrinter
            newrow(2) = pname
            newrow(3) = sname
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If

        pname = ""
        sname = ""
        pname = UserPreferences.getInstance().Item(Preferences.DefaultCageCardPrinter)
        sname = UserPreferences.getInstance().Item(Preferences.DefaultCageCardPrinterCUPS)
        If Trim(pname) <> "" Then
            newrow = dt.NewRow
            newrow(0) = CurrStaff.Key
            newrow(1) = Preferences.DefaultCageCardPrinter
            newrow(2) = pname
            newrow(3) = sname
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If

        pname = ""
        sname = ""
        pname = UserPreferences.getInstance().Item(Preferences.MedIDPrinter)
        sname = UserPreferences.getInstance().Item(Preferences.MedIDPrinterCUPS)
        If Trim(pname) <> "" Then
            newrow = dt.NewRow
            newrow(0) = CurrStaff.Key
            newrow(1) = Preferences.MedIDPrinter
            newrow(2) = pname
            newrow(3) = sname
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If

        pname = ""
        sname = ""
        pname = UserPreferences.getInstance().Item(Preferences.HWSCTL5Addendum)
        ' This pair stores UseNativeServices in the sourcename column, matching how
        ' loadPrintingPref reads it back.
        sname = UserPreferences.getInstance().Item(Preferences.UseNativeServices)

        If Trim(pname) <> "" Then
            newrow = dt.NewRow
            newrow(0) = CurrStaff.Key
            newrow(1) = Preferences.HWSCTL5Addendum
            newrow(2) = pname
            newrow(3) = sname
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If


        ' The local letter printer row is added unconditionally, with no source name, even when
        ' its value is blank.
        newrow = dt.NewRow
        newrow(0) = CurrStaff.Key
        newrow(1) = Preferences.LocalDefaultLetterPrinter
        newrow(2) = UserPreferences.getInstance().Item(Preferences.LocalDefaultLetterPrinter)
        dsEmpty.Tables(0).Rows.Add(newrow)

        dt = Nothing
        ' Committing the new rows before the merge gives them the same unchanged state as the rows
        ' read from the file.
        dsEmpty.AcceptChanges()

        ' When the file could not be read, only the current staff's rows are written, and any
        ' other staff's rows are not kept.
        If Not dsNew Is Nothing Then
            ''Merge the datasets
            dsNew.Merge(dsEmpty)
            writeToFile(dsNew)
        Else
            writeToFile(dsEmpty)
        End If

    End Function

#End Region

#Region "PREFERENCES FOR EACH COMPUTER"

    ''' <summary>save preferences for each computer </summary>
    ''' <remarks></remarks>
    Public Shared Sub saveComputerPref()
        ' Delegates to the parameterless writeToFileCP, which rebuilds computer.xml from the
        ' singleton's machine preferences.
        writeToFileCP()
    End Sub

    ''' <summary>load preferences for each computer machine </summary>
    ''' <remarks></remarks>
    Public Shared Sub loadComputerPref()
        ' Copies rows from computer.xml into the singleton's MachinePreference store. Each row is
        ' guarded by its own Try, so one bad row does not stop the rest, and any outer failure is
        ' swallowed.
        Try

            Dim ds As DataSet = ReadFromFileCP()
            If ds IsNot Nothing Then

                If ds.Tables.Count > 0 Then
                    Dim dt As DataTable = ds.Tables(0)
                    Dim row As DataRow
                    Dim intPrefid As MachinePreference
                    For Each row In dt.Rows
                        Try
                            ' Only ids above 100 are applied. Enum.Parse on a numeric string
                            ' returns that value: for example, prefid 150 becomes CStr(150) =
                            ' "150", which yields MachinePreference value 150.
                            If CInt(row(0)) > 100 Then
                                intPrefid = [Enum].Parse(GetType(MachinePreference), CStr(CInt(row(0))))
                                UserPreferences.getInstance().MachinePreference(intPrefid) = row(1).ToString
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    dt = Nothing
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


#Region "PRIVATE FUNCTIONS WHICH READ/WRITE COMPUTER PREF TO FILE"

    ''' <summary>get an empty data set </summary>
    ''' <returns>EmptyDataSet</returns>
    ''' <remarks></remarks>
    Private Shared Function GetEmptyDataSetCP() As DataSet
        ' Builds the computer-file schema: one table of prefid and prefval, with prefid as the
        ' primary key, so each machine preference appears once.
        Dim ds As New DataSet
        ds.Tables.Add("1.0computerpref")         ''creating a Database table 
        ds.Tables(0).Columns.Add("prefid", GetType(Integer))
        ds.Tables(0).Columns.Add("prefval", GetType(String))
        Dim ptCnstrnts As ConstraintCollection = ds.Tables(0).Constraints
        Dim primarycolumns(0) As DataColumn
        primarycolumns(0) = ds.Tables(0).Columns(0)

        ptCnstrnts.Add("Primarykey", primarycolumns, True)
        Return ds
    End Function


    ''' <summary>write Computer preference  to file </summary>
    ''' <param name="ds">DataSet</param>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Private Shared Function writeToFileCP(ByVal ds As DataSet) As DataSet
        ' Writes computer.xml, with its schema, to the common application folder. It uses the same
        ' create, flush and close steps as writeToFile, and errors are shown to the user rather
        ' than rethrown.
        Dim fs As FileStream
        Try
            Dim strFile As String = GetPath(MdlCommon.Paths.OBROVIKCommonApplicationFolder) & "\computer.xml"
            fs = MdlCommon.GetFilestream(strFile, FileMode.Create, FileAccess.Write, FileShare.None, 3, 500, True, True)
            ds.WriteXml(fs, XmlWriteMode.WriteSchema)
            fs.Flush()
        Catch ex As Exception
            MdlCommon.showExclamation(ex.Message)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>Read from xml file</summary>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Private Shared Function ReadFromFileCP() As DataSet
        ' Reads computer.xml with the same rules as ReadFromFile. It returns Nothing if the file
        ' cannot be opened, and DTD processing is prohibited.
        Dim ds As DataSet
        Dim fs As FileStream
        Try
            fs = MdlCommon.GetFilestream(GetPath(MdlCommon.Paths.OBROVIKCommonApplicationFolder) & "\computer.xml", FileMode.Open, FileAccess.Read, FileShare.Read, 3, 500, False, False)
            Dim xmlreader As New XmlTextReader(fs)
            xmlreader.DtdProcessing = DtdProcessing.Prohibit
            ds = New DataSet
            ds.ReadXml(xmlreader, XmlReadMode.ReadSchema)
        Catch ex As Exception
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>Write the preferences of this computer to file</summary>
    ''' <remarks></remarks>
    Private Shared Function writeToFileCP()
        ' Starts from an empty dataset and never reads the existing file. Each save therefore
        ' replaces computer.xml with only the rows built here.
        Dim dsEmpty As DataSet = GetEmptyDataSetCP()
        Dim dt As DataTable = dsEmpty.Tables(0)
        Dim newrow As DataRow

        ' DelayAfterUsageOfConnect5 is the only preference written. It gets a row only when its
        ' value is not Nothing, and the value is stored as text.
        If UserPreferences.getInstance().MachinePreference(MachinePreference.DelayAfterUsageOfConnect5) IsNot Nothing Then
            newrow = dt.NewRow
            newrow(0) = MachinePreference.DelayAfterUsageOfConnect5
            newrow(1) = UserPreferences.getInstance().MachinePreference(MachinePreference.DelayAfterUsageOfConnect5).ToString
            dsEmpty.Tables(0).Rows.Add(newrow)
        End If


        dt = Nothing
        dsEmpty.AcceptChanges()
        writeToFileCP(dsEmpty)

    End Function

#End Region


#End Region

End Class
