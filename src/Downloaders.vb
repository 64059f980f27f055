' Keeps one staff member's downloader entries as a bindable list, loaded from and saved to an XML
' file in the user settings folder that holds rows for every staff member. One instance is cached
' per StaffID, which must be set before getInstance. Save merges the list into the file by row ID,
' then drops deleted entries. Process runs each selected entry's program on a background thread
' while a folder watcher collects the files written, then sends those files to the document store
' and raises ProcessingComplete with the file list and error text.
Option Strict On

Imports System.Xml
Imports System.IO
Imports System.Data
Imports System.Threading
Imports System.ComponentModel
Imports HWSCommon
Public Class Downloaders
    Inherits BindingListAdapter

#Region " Data "
    ''' <summary>
    ''' Written into the VersionInfo table of a newly created file; this code never reads it back.
    ''' </summary>
    Private mvarCurrentVersion As Integer = 1
    Private Shared myInstance As Downloaders
    ''' <summary>
    ''' -1 means no staff member has been chosen; getInstance refuses to build a list until a
    ''' non-negative value is set.
    ''' </summary>
    Private Shared mvarStaffID As Integer = -1

    Private Shared DataFile As String = "User.Downloaders.xml"
#End Region


#Region " Set and Retrieve Instance "
    Private Sub New()
        'Private to prevent instantiation
    End Sub

    Public Shared Property StaffID() As Integer
        Get
            StaffID = mvarStaffID

        End Get
        Set(ByVal Value As Integer)
            ' Only a different value drops the cached list, so the next getInstance builds and
            ' loads a fresh one for that staff member; re-setting the same value keeps the loaded
            ' list and its unsaved changes.
            If Value <> mvarStaffID Then
                mvarStaffID = Value
                myInstance = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creates and loads the list on first use after StaffID is set or changed, then returns the
    ''' cached object.
    ''' </summary>
    Public Shared Function getInstance() As Downloaders
        If StaffID < 0 Then
            Throw New InvalidOperationException("Staff id is not set")
        End If
        If myInstance Is Nothing Then
            myInstance = New Downloaders
            myInstance.Load()
        End If
        Return myInstance
    End Function

#End Region


#Region " Data Stores - Read, Save and Transform "

    ''' <summary>
    ''' A missing file or table leaves the list empty. BeginEdit/EndEdit around each fill keeps
    ''' PropertyChanged quiet while fields are set. EndEdit clears the entry's edit-new flag, so a
    ''' later cancelled edit restores it instead of removing it.
    ''' </summary>
    Private Sub Load()
        Dim dl As Downloader
        Dim dr As DataRow
        Dim drs() As DataRow
        Dim ds As DataSet

        ds = GetDS()
        If Not ds Is Nothing Then
            Dim dt As DataTable = ds.Tables("Downloaders")
            If Not dt Is Nothing Then
                ' The numeric StaffID is placed in the filter expression, e.g. staff member 7
                ' gives "StaffID=7", so rows of other staff members are not loaded.
                drs = dt.Select("StaffID=" & StaffID)
                For Each dr In drs
                    dl = New Downloader
                    dl.BeginEdit()
                    getValues(dr, dl)
                    dl.EndEdit()
                    Add(dl)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shape used only when no file exists yet. With AutoIncrement on ID, NewRow hands out the next
    ''' ID, starting from 0 in a new file.
    ''' </summary>
    Private Function GetEmptyDS() As DataSet
        Dim ds As New DataSet("DownloadersData")
        Dim dt As DataTable
        Dim dr As DataRow

        dt = New DataTable("VersionInfo")
        dt.Columns.Add("Version", GetType(Integer))
        dr = dt.NewRow
        dr(0) = mvarCurrentVersion
        dt.Rows.Add(dr)
        ds.Tables.Add(dt)

        dt = New DataTable("Downloaders")
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns(0).AutoIncrement = True
        dt.Columns.Add("StaffID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("ExecPath", GetType(String))
        dt.Columns.Add("Parameters", GetType(String))
        dt.Columns.Add("StartInFolder", GetType(String))
        dt.Columns.Add("DownloadFolder", GetType(String))

        ds.Tables.Add(dt)

        Return ds
    End Function

    ''' <summary>
    ''' Returns Nothing when the file is absent, so Load and Save can tell that case apart.
    ''' ReadSchema restores the column types and the AutoIncrement setting written by Save with
    ''' WriteSchema.
    ''' </summary>
    Private Function GetDS() As DataSet
        Dim ds As New DataSet("DownloadersData")
        Dim strDataFile As String
        Dim fs As FileStream

        Dim OK As Boolean = False

        strDataFile = MdlCommon.GetPath(MdlCommon.Paths.User_Settings) & DataFile
        If File.Exists(strDataFile) Then
            fs = MdlCommon.GetFilestream(strDataFile, FileMode.Open, FileAccess.Read, FileShare.Read, 0, 0, False, False)
            Try
                ds.ReadXml(fs, XmlReadMode.ReadSchema)
            Finally
                fs.Close()
            End Try
            OK = True
        End If

        If OK Then Return ds

        Return Nothing
    End Function

    Public Sub Save()
        Dim dl As Downloader
        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim drs() As DataRow
        Dim Saved As Boolean
        Dim i As Integer
        Dim BackupFile As Boolean = False

        ds = GetDS()
        If ds Is Nothing Then   'No file set up a dataset
            ds = GetEmptyDS()
        End If
        dt = ds.Tables("Downloaders")

        For Each dl In Me
            Saved = False
            ' Entries that are unchanged and not flagged for deletion are left alone. A flagged
            ' entry that is still new has no row to delete and is only dropped from the list
            ' below.
            If dl.IsDirty OrElse dl.ToDelete Then
                If dl.ToDelete Then
                    If Not dl.IsNew Then
                        ' Rows are matched by ID alone, which stays unique across all staff
                        ' members because it comes from one auto-increment column.
                        drs = dt.Select("ID=" & dl.ID)
                        If drs.Length > 0 Then
                            For Each dr In drs
                                dr.Delete()
                                Saved = True
                            Next
                        End If
                    End If
                ElseIf Not dl.IsNew Then
                    ' If no row has this ID, Saved stays False and the block below gives the entry
                    ' a new row and a new ID.
                    drs = dt.Select("ID=" & dl.ID)
                    If drs.Length > 0 Then
                        For Each dr In drs
                            setValues(dr, dl)
                            dl.clearDirty()
                            Saved = True
                        Next
                    End If
                End If
            End If

            ' Any new or edited entry this pass has not written, and that is not flagged for
            ' deletion, gets a new row.
            If Not Saved AndAlso Not dl.ToDelete AndAlso (dl.IsNew OrElse dl.IsDirty) Then
                ' NewRow fills ID with the next auto-increment value before the row is added.
                ' Assigning that ID to the entry marks it dirty again, which is why clearDirty
                ' follows.
                dr = dt.NewRow
                setValues(dr, dl)
                dl.ID = CInt(dr.Item("ID"))
                dt.Rows.Add(dr)
                dl.clearDirty()
                dl.clearNew()
            End If
        Next


        'Remove items flagged for delete from the collection
        For i = Count - 1 To 0 Step -1
            ' Walking from the end means RemoveAt never shifts an index still to be visited: with
            ' three entries, removing index 2 leaves indexes 1 and 0 unchanged.
            dl = CType(List(i), Downloader)
            If dl.ToDelete Then
                List.RemoveAt(i)
            End If
        Next

        ' Drops rows marked deleted, so they are absent from the written XML, and resets the
        ' remaining row states.
        ds.AcceptChanges()
        Dim fs As FileStream


        Try
            ' FileMode.Create replaces the whole file with the merged data set, which still
            ' contains the rows of other staff members read by GetDS.
            fs = MdlCommon.GetFilestream(MdlCommon.GetPath(MdlCommon.Paths.User_Settings) & "\" & DataFile, FileMode.Create, FileAccess.Write, FileShare.Write, 3, 500, True, True)
            ds.WriteXml(fs, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw ex
        Finally
            If Not fs Is Nothing Then fs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The ID column is never written here: existing rows keep theirs and new rows get one from
    ''' NewRow.
    ''' </summary>
    Private Sub setValues(ByVal dr As DataRow, ByVal dl As Downloader)
        dr.Item("StaffID") = StaffID
        dr.Item("Name") = dl.Name
        dr.Item("ExecPath") = dl.ExecPath
        dr.Item("Parameters") = dl.Parameters
        dr.Item("StartInFolder") = dl.StartInFolder
        dr.Item("DownloadFolder") = dl.DownloadFolder
    End Sub

    ''' <summary>
    ''' Name is upper-cased when loaded. Because the setters mark the entry dirty, the new and dirty
    ''' flags are cleared last so a freshly loaded entry is not saved again.
    ''' </summary>
    Private Sub getValues(ByVal dr As DataRow, ByVal dl As Downloader)
        dl.ID = CInt(dr.Item("ID"))
        dl.Name = UCase(dr.Item("Name").ToString)
        dl.ExecPath = dr.Item("ExecPath").ToString
        dl.Parameters = dr.Item("Parameters").ToString
        dl.StartInFolder = dr.Item("StartInFolder").ToString
        dl.DownloadFolder = dr.Item("DownloadFolder").ToString
        dl.clearNew()
        dl.clearDirty()
    End Sub
#End Region

#Region " Collection Methods "
    Public Sub Add(ByVal item As Downloader)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Downloader)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As Downloader
        Get
            Return CType(List(index), Downloader)
        End Get
        Set(ByVal Value As Downloader)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The returned entry has not yet had EndEdit called, so if the bound view cancels its first
    ''' edit, RemoveMe takes it back out of the list.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim dl As New Downloader
        Add(dl)
        Return dl
    End Function

    'Handle events from items
    Private Sub addhandlers(ByVal item As Downloader)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As Downloader)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' Reached through an entry's RemoveMe, raised when its first edit is cancelled.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, Downloader))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Reports the change to bound views as an ItemChanged at the sender's current index.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Inserts and removals made through List attach and detach the item handlers, so only entries
    ''' in the list report changes or removal requests.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, Downloader))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, Downloader))
        MyBase.OnRemoveComplete(index, value)
    End Sub


#End Region
    ''' <summary>
    ''' Worker run on a background thread by Process; it records the paths of files that appear in
    ''' each entry's download folder while that entry's program runs.
    ''' </summary>
    Private Class ProcessTask
        Private dls As Downloaders
        Private mfinished As Boolean = False
        Private mErrors As String = ""
        Public fileList As IList

        Public Sub New(ByVal list As Downloaders, ByVal fl As IList)
            dls = list
            fileList = fl
        End Sub

        Public ReadOnly Property HasFinished() As Boolean
            Get
                Return mfinished
            End Get
        End Property
        Public ReadOnly Property Errors() As String
            Get
                Return mErrors
            End Get
        End Property
        ''' <summary>
        ''' Entries run one after another in list order. Finished is raised on this same worker
        ''' thread, so procFinish and ProcessingComplete also run there.
        ''' </summary>
        Public Sub Run()
            Dim dl As Downloader
            Dim i As Integer
            For i = 0 To dls.Count - 1
                dl = dls(i)
                If dl.IsSelected AndAlso Not dl.ToDelete Then
                    StartDl(dl)
                End If
            Next
            mfinished = True
            RaiseEvent Finished(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' The watcher is started before the program is launched so files written from its first
        ''' moment are caught; it is unhooked and disposed once the program exits or an error
        ''' occurs.
        ''' </summary>
        Private Sub StartDl(ByVal dl As Downloader)
            Dim watcher As New FileSystemWatcher
            Try
                watcher.Path = dl.DownloadFolder
                ' An empty filter leaves every file name in the folder eligible.
                watcher.Filter = ""
                watcher.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite
                AddHandler watcher.Created, AddressOf filechanged
                AddHandler watcher.Changed, AddressOf filechanged
                AddHandler watcher.Deleted, AddressOf filechanged
                AddHandler watcher.Renamed, AddressOf filerenamed
                watcher.EnableRaisingEvents = True

                Using p As System.Diagnostics.Process = System.Diagnostics.Process.Start(dl.ExecPath, dl.Parameters)
                    p.WaitForExit()
                End Using

            Catch ex As Exception
                ' Messages from several entries are joined by line breaks and the loop carries on
                ' with the next entry.
                If mErrors <> "" Then mErrors &= vbCrLf
                mErrors &= "Error: " & ex.Message
            Finally
                RemoveHandler watcher.Created, AddressOf filechanged
                RemoveHandler watcher.Changed, AddressOf filechanged
                RemoveHandler watcher.Deleted, AddressOf filechanged
                RemoveHandler watcher.Renamed, AddressOf filerenamed

                watcher.EnableRaisingEvents = False
                watcher.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Each path is kept once; a deleted file is dropped, so a temporary file created and
        ''' removed during the run does not end up in the list.
        ''' </summary>
        Private Sub filechanged(ByVal sender As Object, ByVal e As FileSystemEventArgs)
            If e.ChangeType = WatcherChangeTypes.Created Or e.ChangeType = WatcherChangeTypes.Changed Then
                'Add file to list
                If Not fileList.Contains(e.FullPath) Then
                    fileList.Add(e.FullPath)
                End If
            ElseIf e.ChangeType = WatcherChangeTypes.Deleted Then
                'remove file from list
                If fileList.Contains(e.FullPath) Then
                    fileList.Remove(e.FullPath)
                End If
            End If
        End Sub

        ''' <summary>
        ''' A rename is treated as removing the old path and adding the new one, keeping each path
        ''' only once.
        ''' </summary>
        Private Sub filerenamed(ByVal sender As Object, ByVal e As RenamedEventArgs)
            'remove old file from list
            If fileList.Contains(e.OldFullPath) Then
                fileList.Remove(e.OldFullPath)
            End If
            If Not fileList.Contains(e.FullPath) Then
                'Add new file to list
                fileList.Add(e.FullPath)
            End If
        End Sub


        Public Event Finished(ByVal sender As Object, ByVal e As EventArgs) 'Return reports from here
    End Class
    ''' <summary>
    ''' Raised on the worker thread, so handlers that touch a user interface have to marshal back to
    ''' its thread.
    ''' </summary>
    Public Event ProcessingComplete(ByVal sender As Object, ByVal files As IList, ByVal err As String)

    Private mvarProcessing As Boolean = False
    Public ReadOnly Property Processing() As Boolean
        Get
            Return mvarProcessing
        End Get
    End Property
    ''' <summary>
    ''' A call made while a run is in progress does nothing; the flag is set before the thread
    ''' starts and cleared in procFinish.
    ''' </summary>
    Public Sub Process()
        If Not mvarProcessing Then
            Dim list As New ArrayList
            Dim proc As New ProcessTask(Me, list)
            Dim th As New Threading.Thread(AddressOf proc.Run)
            th.Name = "Downloader"
            th.IsBackground = True
            AddHandler proc.Finished, AddressOf procFinish

            mvarProcessing = True

            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Uploads every collected path in order and appends each non-blank result to the error text
    ''' gathered during the run.
    ''' </summary>
    Private Sub procFinish(ByVal sender As Object, ByVal e As EventArgs)
        Dim res As String
        Dim errs As String
        Dim file As String
        Dim i As Integer
        Dim proc As ProcessTask = CType(sender, ProcessTask)
        errs = proc.Errors
        For i = 0 To proc.fileList.Count - 1
            file = CStr(proc.fileList(i))
            res = upload(file)
            If Trim(res) <> "" Then
                errs &= vbCrLf & res
            End If
        Next
        ' Strips spaces and then carriage returns from both ends of the combined text before it is
        ' reported.
        errs = Trim(errs).TrimEnd(ControlChars.Cr).TrimStart(ControlChars.Cr)
        mvarProcessing = False
        RaiseEvent ProcessingComplete(Me, proc.fileList, errs)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the file no longer exists or was stored. A "-1" from the store becomes
    ''' an error message, and exceptions are returned as text so one failed file does not stop the
    ''' rest.
    ''' </summary>
    Private Function upload(ByVal file As String) As String
        If Not IO.File.Exists(file) Then Exit Function
        Try
            Dim s As String = ""                                            'Send file to document store
            s = DocumentStoreManager.storePathology(file)
            If s = "-1" Then
                Return ("Error sending file")                              'Return null string if file stored succefully
            End If
        Catch ex As Exception
            Return (ex.Message)                                             'Return exception if one occurs
        End Try

    End Function

End Class
