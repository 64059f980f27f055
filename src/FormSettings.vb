' Stores per-user window layouts and display sizes in formsettings.xml under the configuration
' path, and serves them back from memory caches. Form layouts live in a HotKeys table keyed by
' user and form id; display sizes live in a Settings table keyed by user id. GetEmptyDataSet
' builds both tables, and ReadFromFile patches them onto older files. Each write reads the file,
' merges a fresh one-row data set over it, rewrites the whole file and keeps the result in the
' shared currDs, so later reads skip the disk. Every read is keyed on mv_staff.ID, and a change of
' that ID empties the relevant cache before anything is returned.
Imports System.IO
Imports HWSCommon.MdlCommon
Public Class FormSettings

    ''' <summary>
    ''' Fallback values that getSettingValue returns when neither the cache nor the file gives a
    ''' value above 1.
    ''' </summary>
    Const DEFAULT_SystemFontSize As Single = 8.25
    Const DEFAULT_GridrowHeight As Single = 14
    Const DEFAULT_ExploreritemHeight As Integer = 20
    Const DEFAULT_ToolButtonHeight As Integer = 20
    Const DEFAULT_ScheduleFontSize As Single = 8.25
    Const DEFAULT_PatientPanelFontSize As Single = 8.25
    Const DEFAULT_ExplorerItembold As Single = -1
    Const DEFAULT_ExplorerImageSize As Integer = 16

    ''' <summary>
    ''' Starts at -1 so that the first property read runs ResetDisplaySettings and records the
    ''' current staff ID, unless that ID is itself -1.
    ''' </summary>
    Private Shared lastUserId As Integer = -1 'Reset after login
    ''' <summary>
    ''' Zero means "not loaded". getSettingValue treats any cached value of 1 or less as unset and
    ''' looks it up again.
    ''' </summary>
    Private Shared mSystemFontSize As Single = 0 'Reset after login
    Private Shared mGridRowHeight As Single = 0 'Reset after login
    Private Shared mExploreritemHeight As Integer = 0 'Reset after login
    Private Shared mToolButtonHeight As Integer = 0 'Reset after login
    Private Shared mScheduleFontSize As Single = 0 'Reset after login
    Private Shared mPatientPanelFontSize As Single = 0 'Reset after login
    Private Shared mExplorerItembold As Boolean = True 'Reset after login
    Private Shared mExplorerImageSize As Integer = 0 'Reset after login

    ''' <summary>
    ''' Created lazily by GetInstance. The constructor is Public, so other instances can exist, each
    ''' with its own ht cache, while all of them share currDs.
    ''' </summary>
    Private Shared fs As FormSettings
    ''' <summary>
    ''' Holds FormSetting objects by FormsKey for the staff ID stored in htUserId only. GetFS throws
    ''' it away whenever mv_staff.ID no longer matches.
    ''' </summary>
    Private ht As Hashtable
    Private htUserId As Integer = -1
    ''' <summary>
    ''' Set by ReadFromFile when the file is there but stays in use after its retries; the writers
    ''' then leave it alone rather than overwrite the other users' rows.
    ''' </summary>
    Private Shared mFileLocked As Boolean
    ''' <summary>
    ''' The last data set read or written. GetFS and getSettingValue share it so the file is read
    ''' once, and each write replaces it so readers see the merged data. After a failed read it
    ''' stays Nothing, so the next reader tries the file again.
    ''' </summary>
    Private Shared currDs As DataSet

    'Constructor
    Public Sub New()
        ht = New Hashtable
    End Sub

    'Return Singleton object
    Public Shared Function GetInstance() As FormSettings
        If fs Is Nothing Then fs = New FormSettings
        Return fs
    End Function

    'Called from FormManager to store the settings of a form when it's unloaded
    Public Sub Add(ByVal id As FormsKey, ByVal fs As FormSetting)
        If ht.ContainsKey(id) Then
            ht(id) = fs
        Else
            ht.Add(id, fs)
        End If
    End Sub

    'Write an empty dataset containing settings to the file
    Public Shared Function writeSettingsToFile()

        'Read from file, or generate empty table.
        Dim emptyDS As DataSet
        Dim existingDS As DataSet = ReadFromFile()
        ' A missing or unreadable file does not stop the write; it falls through and is replaced
        ' by a file holding only the new row.
        If existingDS Is Nothing AndAlso mFileLocked Then Exit Function

        'Get an empty DataSet with the correct structure of the file
        emptyDS = GetEmptyDataSet()


        ' Create row info
        With emptyDS.Tables("Settings")

            Dim dRow As DataRow
            dRow = .NewRow()
            dRow(0) = mv_staff.ID
            ' Values come through the properties, not the m fields, so a size that was never
            ' loaded is written as its file value or its default, never as the raw 0.
            dRow("fontsize") = SystemFontSize
            dRow("gridrowheight") = GridRowHeight
            dRow("exploreritemheight") = ExploreritemHeight
            dRow("toolbuttonheight") = ToolButtonHeight
            dRow("schedulefontsize") = ScheduleFontSize
            dRow("patientpanelfontsize") = PatientPanelFontSize
            dRow("exploreritembold") = True
            dRow("explorerimagesize") = ExplorerImageSize
            emptyDS.Tables("Settings").Rows.Add(dRow)

        End With '.Tables("Settings")
            ' Commits the new row so it enters the merge as Unchanged rather than Added.
            emptyDS.AcceptChanges()


        'Merge both
        If existingDS Is Nothing = False Then
            existingDS.Merge(emptyDS)
            writeToFile(existingDS)
            currDs = existingDS
        Else
            writeToFile(emptyDS)
            currDs = emptyDS
        End If

    End Function

    'Write received settings to the xml file
    Public Shared Function writeToFile(ByVal fs As FormSetting)

        'Read from exisiting file, or generate empty table.
        Dim emptyDS As DataSet
        Dim existingDS As DataSet = ReadFromFile()
        If existingDS Is Nothing AndAlso mFileLocked Then Exit Function

        'Get an empty DataSet with the correct structure of the file
        emptyDS = GetEmptyDataSet()


        ' Create row info
        With emptyDS.Tables("HotKeys")

            Dim dRow As DataRow
            dRow = .NewRow()
            ' Columns are set by position in the order GetEmptyDataSet defines: userid, formid,
            ' width, height, left, top, fontsize, then "other" at index 8. Index 7 ("font") is
            ' left null.
            dRow(0) = fs.UserID
            dRow(1) = fs.FormID
            dRow(2) = fs.Width
            dRow(3) = fs.Height
            dRow(4) = fs.Left
            dRow(5) = fs.Top
            dRow(6) = fs.FontSize
            dRow(8) = fs.OtherSettings
            emptyDS.Tables("HotKeys").Rows.Add(dRow)

        End With '.Tables("HotKeys")

        ' Create row for "Settings"-table

        With emptyDS.Tables("Settings")


            Dim dRow As DataRow
            dRow = .NewRow()
            dRow(0) = mv_staff.ID
            dRow("fontsize") = SystemFontSize
            dRow("gridrowheight") = GridRowHeight
            dRow("exploreritemheight") = ExploreritemHeight
            dRow("toolbuttonheight") = ToolButtonHeight
            dRow("schedulefontsize") = ScheduleFontSize
            dRow("patientpanelfontsize") = PatientPanelFontSize
            dRow("exploreritembold") = True
            dRow("explorerimagesize") = ExplorerImageSize
            emptyDS.Tables("Settings").Rows.Add(dRow)

        End With '.Tables("Settings")
        emptyDS.AcceptChanges()


        'Merge both
        If existingDS Is Nothing = False Then
            ' Merge matches rows on the primary keys: userid plus formid for HotKeys, userid for
            ' Settings. A matching row is overwritten and any other row is appended, so one call
            ' updates both tables.
            existingDS.Merge(emptyDS)
            writeToFile(existingDS)
            currDs = existingDS
        Else
            writeToFile(emptyDS)
            currDs = emptyDS
        End If

    End Function

    ''' <summary>
    ''' This DataSet overload, picked by argument type, performs the actual write for both public
    ''' writers. It returns the data set it was given.
    ''' </summary>
    Private Shared Function writeToFile(ByVal ds As DataSet)
        Dim fsXML As IO.FileStream
        Try


            'Delete the existing file (overwrite it), by opening a Stream for Writing
            Dim fname As String = GetPath(Paths.Config) + "\formsettings.xml"
            ' FileMode.Create creates or truncates the file. FileShare.None keeps other readers
            ' and writers out until Close in Finally.
            fsXML = GetFilestream(fname, FileMode.Create, FileAccess.Write, FileShare.None, 3, 500, False, True)
            ' WriteSchema stores column types and primary keys in the file, so ReadFromFile can
            ' rebuild them with XmlReadMode.ReadSchema and Merge can match rows by key.
            ds.WriteXml(fsXML, XmlWriteMode.WriteSchema)
            fsXML.Flush()

        Catch ex As Exception
            ' A failed write is shown to the user and not rethrown. The calling writer still
            ' assigns currDs, so memory can then hold rows that the file lacks.
            showExclamation(ex.Message)
        Finally
            If Not fsXML Is Nothing Then
                fsXML.Close()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Defines the file layout. Files written earlier load with the schema embedded in them, so any
    ''' column added here also needs a matching upgrade step in ReadFromFile.
    ''' </summary>
    Private Shared Function GetEmptyDataSet() As DataSet

        Dim ds As DataSet
        ds = New DataSet

        'Create an empty DataSet with the correct structure
        With ds

            .Tables.Add("HotKeys")

            .Tables("HotKeys").Columns.Add("userid", GetType(System.Int32))
            .Tables("HotKeys").Columns.Add("formid", GetType(System.Int32))
            .Tables("HotKeys").Columns.Add("width", GetType(System.Int32))
            .Tables("HotKeys").Columns.Add("height", GetType(System.Int32))
            .Tables("HotKeys").Columns.Add("left", GetType(System.Int32))
            .Tables("HotKeys").Columns.Add("top", GetType(System.Int32))
            .Tables("HotKeys").Columns.Add("fontsize", GetType(System.Single))
            .Tables("HotKeys").Columns.Add("font", GetType(System.String))
            .Tables("HotKeys").Columns.Add("other", GetType(System.String))

            ' One layout row per user per form. This key is what lets Merge update an existing
            ' layout instead of adding a duplicate.
            .Tables("HotKeys").Constraints.Add("Primarykey", _
             New DataColumn() {.Tables("HotKeys").Columns(0), .Tables("HotKeys").Columns(1)}, True)

            .Tables.Add("Settings")

            .Tables("Settings").Columns.Add("userid", GetType(System.Int32))
            .Tables("Settings").Columns.Add("fontsize", GetType(System.Single))
            .Tables("Settings").Columns.Add("gridrowheight", GetType(System.Int32))
            .Tables("Settings").Columns.Add("exploreritemheight", GetType(System.Int32))
            .Tables("Settings").Columns.Add("toolbuttonheight", GetType(System.Int32))
            .Tables("Settings").Columns.Add("schedulefontsize", GetType(System.Single))
            .Tables("Settings").Columns.Add("patientpanelfontsize", GetType(System.Single))
            .Tables("Settings").Columns.Add("exploreritembold", GetType(System.Boolean))
            .Tables("Settings").Columns.Add("explorerimagesize", GetType(System.Int32))
            ' One Settings row per user, so a user's display sizes are always replaced as a whole.
            .Tables("Settings").Constraints.Add("Primarykey", _
                New DataColumn() {.Tables("Settings").Columns(0)}, True)

        End With

        Return ds
    End Function

    'Get the latest saved settings for a form. NOTE! This function can return Nothing
    Public Function GetFS(ByVal id As FormsKey) As Object
        'user changed? empty settings
        If mv_staff.ID <> htUserId Then
            ' Emptying the whole table on a staff change stops one user's layouts from being
            ' served to the next user.
            ht = Nothing
            ht = New Hashtable
            htUserId = mv_staff.ID
        End If

        'Form already loaded once
        If ht.ContainsKey(id) Then
            Return ht(id)
        End If

        Dim myFs As FormSetting
        Dim ds As DataSet
        'read from file only first time.
        If currDs Is Nothing Then
            ds = ReadFromFile()
            currDs = ds
        Else
            ds = currDs
        End If

        'Add/Get formsetting
        If Not ds Is Nothing Then
            myFs = getFSFromDS(ds, id)
            If myFs IsNot Nothing Then
                ht.Add(id, myFs)
                ' The clamp is applied to the object already stored in ht, so later cache hits
                ' also return Left = 0.
                If myFs.Left < 0 Then myFs.Left = 0 'Fix DNC-2738
            End If
            Return myFs
        Else
            Return Nothing
        End If

    End Function

    'Read the xml file and load the settings
    Private Shared Function ReadFromFile() As DataSet
        Dim fsXML As IO.FileStream
        Dim ds As DataSet
        Dim xmlIn As System.Xml.XmlTextReader
        ' Cleared at every call, so the flag describes only the latest read.
        mFileLocked = False
        Try
            fsXML = GetFilestream(GetPath(Paths.Config) + "formsettings.xml", _
                FileMode.Open, FileAccess.Read, FileShare.Read, 2, 100, False, False)

            ' //Read the file
            xmlIn = New System.Xml.XmlTextReader(fsXML)
            ' With no resolver, the reader does not fetch external entities or DTDs named in the
            ' file.
            xmlIn.XmlResolver = Nothing
            ' //Create a new DataSet object
            ds = New DataSet()
            ' // Read the FormSettings.xml file's XML and Schema into
            ' // the DataSet object
            ds.ReadXml(xmlIn, XmlReadMode.ReadSchema)

            'Convert old sets to new sets
            If Not ds.Tables("HotKeys").Columns.Contains("other") Then
                ds.Tables("HotKeys").Columns.Add("other", GetType(System.String))
            End If

            ' Add the new "Settings"-table if not already in the schema
            If Not ds.Tables.Contains("Settings") Then
                ds.Tables.Add("Settings")
                With ds.Tables("Settings")
                    .Columns.Add("userid", GetType(System.Int32))
                    .Columns.Add("fontsize", GetType(System.Single))
                    .Columns.Add("gridrowheight", GetType(System.Int32))
                    .Columns.Add("exploreritemheight", GetType(System.Int32))
                    .Columns.Add("toolbuttonheight", GetType(System.Int32))
                    .Columns.Add("schedulefontsize", GetType(System.Single))
                    .Columns.Add("patientpanelfontsize", GetType(System.Single))
                    .Columns.Add("exploreritembold", GetType(System.Boolean))
                    .Columns.Add("explorerimagesize", GetType(System.Int32))
                    .Constraints.Add("Primarykey", _
                        New DataColumn() {.Columns(0)}, True)
                End With '.Tables("Settings")
            End If

        Catch ex As IOException When Not TypeOf ex Is FileNotFoundException AndAlso Not TypeOf ex Is DirectoryNotFoundException
            mFileLocked = True
            Return Nothing
        Catch ex As Exception
            Return Nothing
        Finally
            If Not fsXML Is Nothing Then
                fsXML.Close()
            End If
        End Try
        Return ds

    End Function

    'Convert the dataset to a formsettingsobject
    Private Function getFSFromDS(ByVal ds As DataSet, formid As Integer) As FormSetting
        Dim result As FormSetting
        Dim ar As New ArrayList
        Dim resetForms As Boolean = False
        Dim ht As New Hashtable
        With ds.Tables("HotKeys")
            Dim dataRows As DataRow() = ds.Tables("HotKeys").Select("userid=" & mv_staff.ID & " and formid=" & formid)
            If dataRows.Length > 0 Then
                result = New FormSetting
                With dataRows(0)
                    result.UserID = CInt(.Item(0))
                    result.FormID = CInt(.Item(1))
                    If .IsNull(2) = False Then result.Width = CInt(.Item(2))
                    If .IsNull(3) = False Then result.Height = CInt(.Item(3))
                    If .IsNull(4) = False Then result.Left = CInt(.Item(4))
                    If .IsNull(5) = False Then result.Top = CInt(.Item(5))
                    If .IsNull(6) = False Then result.FontSize = CDec(.Item(6))
                    If .IsNull(8) = False Then result.OtherSettings = CStr(.Item(8))
                End With 'dataRows(0)
            End If
        End With '.Tables("HotKeys")

        Return result

    End Function

    'Properties.
    Public Shared Property ScheduleFontSize() As Single
        Get
            ' A staff change clears the cached values so the new user's row is read.
            If mv_staff.ID <> lastUserId Then
                ResetDisplaySettings() 'Reset!
                lastUserId = mv_staff.ID
            End If
            Return getSettingValue(mScheduleFontSize, DEFAULT_ScheduleFontSize, "schedulefontsize")
        End Get
        Set(ByVal Value As Single)
            ' Setters change only the cache. A value of 1 or less does not stick, because the
            ' getter treats it as unset and falls back to the file or the default. Nothing reaches
            ' disk until a writer runs, and a staff change before then discards the value.
            mScheduleFontSize = Value
        End Set
    End Property
    Public Shared Property PatientPanelFontSize() As Single
        Get
            ' This is the same staff check as in ScheduleFontSize. Whichever property is read
            ' first after a staff change clears all cached sizes, and each size then reloads on
            ' its own next read.
            If mv_staff.ID <> lastUserId Then
                ResetDisplaySettings() 'Reset!
                lastUserId = mv_staff.ID
            End If
            Return getSettingValue(mPatientPanelFontSize, DEFAULT_PatientPanelFontSize, "patientpanelfontsize")
        End Get
        Set(ByVal Value As Single)
            mPatientPanelFontSize = Value
        End Set
    End Property

    Public Shared Property ExplorerImageSize() As Integer
        Get
            If mv_staff.ID <> lastUserId Then
                ResetDisplaySettings() 'Reset!
                lastUserId = mv_staff.ID
            End If
            Return getSettingValue(mExplorerImageSize, DEFAULT_ExplorerImageSize, "explorerimagesize")
        End Get
        Set(ByVal Value As Integer)
            mExplorerImageSize = Value
        End Set
    End Property

    Public Shared Property ToolButtonHeight() As Integer
        Get
            If mv_staff.ID <> lastUserId Then
                ResetDisplaySettings() 'Reset!
                lastUserId = mv_staff.ID
            End If
            Return getSettingValue(mToolButtonHeight, DEFAULT_ToolButtonHeight, "toolbuttonheight")
        End Get
        Set(ByVal Value As Integer)
            mToolButtonHeight = Value
        End Set
    End Property
    Public Shared Property ExploreritemHeight() As Integer
        Get
            If mv_staff.ID <> lastUserId Then
                ResetDisplaySettings() 'Reset!
                lastUserId = mv_staff.ID
            End If
            Return getSettingValue(mExploreritemHeight, DEFAULT_ExploreritemHeight, "exploreritemheight")
        End Get
        Set(ByVal Value As Integer)
            mExploreritemHeight = Value
        End Set
    End Property
    Public Shared Property GridRowHeight() As Integer
        Get
            If mv_staff.ID <> lastUserId Then
                ResetDisplaySettings() 'Reset!
                lastUserId = mv_staff.ID
            End If
            Return getSettingValue(mGridRowHeight, DEFAULT_GridrowHeight, "gridrowheight")
        End Get
        Set(ByVal Value As Integer)
            mGridRowHeight = Value
        End Set
    End Property
    Public Shared Property SystemFontSize() As Single
        Get
            If mv_staff.ID <> lastUserId Then
                ResetDisplaySettings() 'Reset!
                lastUserId = mv_staff.ID
            End If
            Return getSettingValue(mSystemFontSize, DEFAULT_SystemFontSize, "fontsize")
        End Get
        Set(ByVal Value As Single)
            mSystemFontSize = Value
        End Set
    End Property

    ' A staff change clears every cached display value, not just the one being read.
    Private Shared Sub ResetDisplaySettings()
        mSystemFontSize = 0
        mGridRowHeight = 0
        mExploreritemHeight = 0
        mToolButtonHeight = 0
        mScheduleFontSize = 0
        mPatientPanelFontSize = 0
        mExplorerImageSize = 0
    End Sub

    ''' <summary>
    ''' A cached value above 1 is returned as it is. Otherwise the current user's Settings cell is
    ''' read from currDs, and anything of 1 or less, including the 0 given by a missing row or null
    ''' cell, becomes the default. For example, a stored gridrowheight of 18 returns 18 and a stored
    ''' 0 returns 14. The looked-up value is not written back into the cache field, so each get
    ''' repeats the lookup until a setter runs.
    ''' </summary>
    Private Shared Function getSettingValue(ByVal val As Single, ByVal [default] As Single, ByVal setting As String) As Single
        If val > 1 Then
            Return val
        End If
        'note: zero could be specified as fontsize.
        Dim myFontSize As Single
        Dim ds As DataSet
        'read from file only first time.
        If currDs Is Nothing Then
            ds = ReadFromFile()
            currDs = ds
        Else
            ds = currDs
        End If

        If ds Is Nothing = False AndAlso ds.Tables.Contains("Settings") Then
            myFontSize = getDisplaySettingFromDS(ds, setting)
        End If
        If myFontSize <= 1 Then
            myFontSize = [default]
        End If
        Return myFontSize
    End Function

    Private Shared Function getFontFromDS(ByVal ds As DataSet) As Single
        Return getDisplaySettingFromDS(ds, "fontsize")
    End Function

    ''' <summary>
    ''' Returns 0 when the user has no row or the cell is null. CSng also converts the Int32
    ''' columns, so one function serves every setting.
    ''' </summary>
    Private Shared Function getDisplaySettingFromDS(ByVal ds As DataSet, ByVal setting As String) As Single
        Dim result As Single = 0
        With ds.Tables("Settings")
            Dim dataRows As DataRow() = ds.Tables("Settings").Select("userid=" & mv_staff.ID)
            If dataRows.Length > 0 Then
                With dataRows(0)
                    If .IsNull(setting) = False Then
                        result = CSng(.Item(setting))
                    End If
                End With
            End If
        End With '.Tables("Settings")

        Return result

    End Function


End Class
