' Stores and reads booklet entries, a tree of folders and files kept in the BOOKLET table, by
' calling stored functions as SELECT queries built from encoded values. Insert uploads a file's
' content to the document store before writing the row, then reads back the generated ID, lineage,
' stored filename and creation date; InsertBranch repeats this depth-first for a folder's children
' on one shared handler. Update writes a row and, for folders, reloads descendant rows by lineage
' prefix and hands them to the folder object. Delete removes the row and then the stored files,
' and GetTree and GetTreeByID rebuild objects through the two Make functions.
Option Explicit On
Imports System.Text
Imports System.Data
Imports System.IO
Imports HWSCommon.DBFunction
Imports HWSCommon

Public Class DAOPatEdn
    '----------
    '-- INSERT
    '----------
    Public Shared Function Insert(ByVal obj As DOBaseUser, ByVal pbar As ProgressBar, ByVal stepi As Integer, Optional ByVal hd As IDBHandler = Nothing) As Boolean
        Dim qry As New StringBuilder
        Dim dr As System.Data.IDataReader

        '-- Create a local handler from pool of connection
        Dim local As Boolean = (hd Is Nothing)
        ' When the caller passes a handler, this call neither takes nor frees it, so the caller
        ' keeps control of that connection; only a locally taken handler is released below.
        Dim h As IDBHandler
        If local = True Then
            h = DBPoolHandlerFactory.getInstance.getNewHandler
        Else
            h = hd
        End If

        Try
            '-- Sauvegarde du fichier
            If obj.IsLeaf() Then
                ' The upload runs before the row is written so the row gets the store's filename,
                ' not the local path; a failed upload returns before any row exists.
                If Not SaveFileToServer(DirectCast(obj, DoLeafUser), pbar, stepi) Then
                    Return False
                End If
            End If

            ' Arguments follow the order BOOKLET_INS reads them: parent, login user ID and name,
            ' display name, filename, keywords, share flag, shortcut.
            qry.Append(" SELECT * FROM BOOKLET_INS( ")
            qry.Append(IntToDB(obj.ParentID) & " ,")
            qry.Append(IntToDB(mv_login.ID) & " ,")
            qry.Append(StringToDB(mv_login.Name, False) & " ,")
            qry.Append(StringToDB(obj.DisplayName, False) & " ,")
            qry.Append(StringToDB(obj.Filename) & " ,")
            qry.Append(StringToDB(obj.Keywords, False) & " ,")
            qry.Append(BoolToDB(obj.IsShareAll) & " ,")
            qry.Append(IntToDB(obj.ShortcutID))
            qry.Append(")")

            dr = h.executeQry(qry.ToString())
            ' Columns come back as ID, lineage, stored filename and creation date; the modify date
            ' starts equal to the creation date and the object is marked clean. If no row is
            ' returned the object is left unchanged and True is still returned.
            If dr.Read Then

                obj.ID = CInteger(dr(0).ToString)
                obj.Lineage = DBtoString(dr(1).ToString)
                obj.Filename = DBtoString(dr(2).ToString)

                obj.DtCreate = DBToDate(dr(3).ToString)
                obj.DtModify = obj.DtCreate
                obj.SetDirty = False
            End If

            Return True

        Catch ex As Exception

            ' For a file, the copy already uploaded under obj.Filename is removed from the store
            ' when a later step throws.
            If obj.IsLeaf Then
                DeleteFileFromServer(obj.Filename, pbar, stepi)
            End If
            ' A local handler is released here with the extra True argument, unlike the plain
            ' release in Finally.
            If local Then DBPoolHandlerFactory.getInstance.freeDBHandler(h, True)
            MdlCommon.showExclamation(ex.ToString)
            Return False
        Finally
            If local Then DBPoolHandlerFactory.getInstance.freeDBHandler(h)
        End Try
    End Function

    '-- --------------------
    '-- Insert Child + All
    '-- --------------------
    Public Shared Function InsertBranch(ByVal child As DOBaseUser, ByVal pbar As ProgressBar, ByVal stepi As Integer, Optional ByVal h As IDBHandler = Nothing) As Boolean

        Dim qry As New StringBuilder
        Dim rt As Boolean = True
        Dim local As Boolean

        Try

            '-- Create a local handler from pool of connection
            If h Is Nothing Then
                ' One handler is taken by the outermost call and passed to every recursive call,
                ' so the whole subtree runs on the connection the rollback below acts on.
                h = DBPoolHandlerFactory.getInstance.getNewHandler
                local = True
            End If

            ' The node is inserted first because its generated ID is needed before any child can
            ' point to it.
            rt = Insert(child, pbar, stepi, h)

            If rt AndAlso child.IsFolder Then
                Dim currentParent As DOBranchUser = DirectCast(child, DOBranchUser)
                '-- Child
                For Each SubChild As DOBaseUser In currentParent.Children
                    ' Example: if Insert gives the folder ID 42, each direct child is inserted
                    ' with ParentID 42, and their own children take the IDs those children receive
                    ' in turn.
                    SubChild.ParentID = currentParent.ID

                    ' AndAlso skips the recursive call once rt is False.
                    rt = rt AndAlso InsertBranch(SubChild, pbar, stepi, h)
                    If Not rt Then
                        ' Only the outermost call, which owns the handler, rolls back; nested
                        ' calls return False so the failure travels up to it.
                        If local Then
                            h.rollbackTransaction()
                            DBPoolHandlerFactory.getInstance.freeDBHandler(h, True)
                            Exit For
                        Else
                            Return False
                        End If
                    End If
                Next
            End If

            ' For a file or an empty folder this is just Insert's result.
            Return rt

        Catch ex As Exception
            If local Then DBPoolHandlerFactory.getInstance.freeDBHandler(h, True)
            MdlCommon.showExclamation(ex.ToString)
            Return False
        Finally
            If local Then DBPoolHandlerFactory.getInstance.freeDBHandler(h)
        End Try
    End Function

    '-- --------
    '-- UPDATE
    '-- --------
    Public Shared Function Update(ByVal obj As DOBaseUser) As Integer

        Dim h As IDBHandler
        Dim rt As Integer
        Dim qry As New StringBuilder


        Try
            ' The editing user's ID goes last; from the single row returned, the first column
            ' becomes the method's result and lineage and modify date are read back.
            qry.Append(" SELECT * FROM BOOKLET_UPDATE( ")
            qry.Append(IntToDB(obj.ID) & " ,")
            qry.Append(IntToDB(obj.ParentID) & " ,")
            qry.Append(StringToDB(obj.DisplayName, False) & " ,")
            qry.Append(StringToDB(obj.Lineage, False) & " ,")
            qry.Append(StringToDB(obj.OwnerID, False) & " ,")
            qry.Append(StringToDB(obj.Filename) & " ,")
            qry.Append(StringToDB(obj.Keywords, False) & " ,")
            qry.Append(BoolToDB(obj.IsShareAll) & " ,")
            qry.Append(IntToDB(obj.ShortcutID) & " ,")
            qry.Append(IntToDB(mv_login.ID))
            qry.Append(")")

            h = DBPoolHandlerFactory.getInstance.getNewHandler()

            Dim dr As IDataReader = h.executeQry(qry.ToString)
            ' The returned lineage replaces the in-memory value and is the prefix used below to
            ' find descendants.
            If dr.Read Then

                rt = CInteger(dr(0).ToString)
                obj.Lineage = DBtoString(dr(1).ToString)
                obj.DtModify = DBToDate(dr(2).ToString)

                obj.SetDirty = False
                dr.Close()
            End If

            '-- Update objects lineage if THERE is children
            '-------------------------------------------------
            If rt > 0 And obj.IsFolder() Then

                ' Descendants are rows whose lineage starts with this folder's lineage, the folder
                ' itself excluded; if the folder's lineage is L, any row whose lineage is L
                ' followed by more text matches. Sorting by lineage lists each folder before rows
                ' whose lineage extends it.
                Dim strqry As String = "SELECT BK_ID, BK_PARENTID, BK_LINEAGE, BK_ISSHAREALL FROM BOOKLET WHERE BK_ID <> {0} AND BK_LINEAGE LIKE {1} ORDER BY BK_LINEAGE"
                ' The % wildcard is appended before encoding, so it is part of the string value
                ' that LIKE compares against.
                strqry = String.Format(strqry, IntToDB(obj.ID), StringToDB(obj.Lineage & "%", False))
                dr = h.executeQry(strqry)

                Dim newDobj As DOBaseUserFlat
                Dim hash As New Hashtable
                Do While dr.Read
                    newDobj = New DOBaseUserFlat
                    newDobj.ID = CInteger(dr(0).ToString)
                    newDobj.ParentID = CInteger(dr(1).ToString)
                    newDobj.Lineage = DBtoString(dr(2).ToString)
                    newDobj.IsShareAll = DBToBool(dr(3).ToString)

                    ' Keyed by ID so the folder object can match each loaded row's parent, lineage
                    ' and share flag to its children.
                    hash.Add(newDobj.ID, newDobj)
                Loop
                DirectCast(obj, DOBranchUser).SetValuesInChild(hash)
            End If

            ' Stays 0 when no row came back, the default value of an Integer.
            Return rt

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(h, True)
            MdlCommon.showExclamation(ex.ToString)
            ' Errors are shown and the value read so far, or 0, is returned instead of rethrowing.
            Return rt
        Finally
            DBPoolHandlerFactory.getInstance.freeDBHandler(h)
        End Try
    End Function

    '-- --------------------
    'DELETE
    '-- --------------------
    Public Shared Function Delete(ByVal obj As DOBase, ByVal pbar As ProgressBar, ByVal stepi As Integer) As Boolean
        Dim h As IDBHandler

        Dim qry As New StringBuilder

        Try
            ' The row is deleted first and the stored files afterwards; a refusal or a file
            ' failure rolls the handler's transaction back and returns False.
            qry.Append(" SELECT * FROM BOOKLET_DEL( ")
            qry.Append(IntToDB(obj.ID) & " ,")
            qry.Append(IntToDB(mv_login.ID))
            qry.Append(")")


            h = DBPoolHandlerFactory.getInstance.getNewHandler

            Dim dr As IDataReader = h.executeQry(qry.ToString)

            If dr.Read Then
                ' A positive first column from BOOKLET_DEL counts as refusal, so no stored file is
                ' touched.
                If CInteger(dr(0).ToString) > 0 Then
                    h.rollbackTransaction()
                    Return False
                End If
            End If

            If obj.isFolder Then

                ' A folder deletes every stored file beneath it; any other entry deletes its
                ' single stored file.
                If DeleteFilesFromServer(DirectCast(obj, DOBaseUser), pbar, stepi) = False Then
                    h.rollbackTransaction()
                    Return False
                End If
            Else
                If DeleteFileFromServer(obj.Filename, pbar, stepi) = False Then
                    h.rollbackTransaction()
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(h, True)
            MdlCommon.showExclamation(ex.ToString)
            Return False
        Finally
            DBPoolHandlerFactory.getInstance.freeDBHandler(h)
        End Try

    End Function

    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    '-- Suppression des fichiers associes
    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    Private Shared Function DeleteFilesFromServer(ByVal child As DOBaseUser, ByVal pbar As ProgressBar, ByVal stepi As Integer) As String
        ' Walks the subtree depth-first; once rt turns False, AndAlso skips the remaining
        ' deletions, so those files stay in the store and the progress bar is not advanced for
        ' them.
        Try
            Dim rt As Boolean = True
            Select Case child.type
                Case DOBase.eType.File : rt = rt AndAlso DeleteFileFromServer(child.Filename, pbar, stepi)

                Case DOBase.eType.Folder
                    Dim toto As DOBranchUser = DirectCast(child, DOBranchUser)
                    For Each Leaf As DOBaseUser In toto.Children
                        Select Case Leaf.type
                            Case DOBase.eType.File : rt = rt AndAlso DeleteFileFromServer(Leaf.Filename, pbar, stepi)
                            ' The nested call returns the Boolean as text, which CBool turns back
                            ' into a Boolean.
                            Case DOBase.eType.Folder : rt = rt AndAlso CBool(DeleteFilesFromServer(Leaf, pbar, stepi))
                        End Select
                    Next
            End Select

            ' The result is returned as the string form of the Boolean, which Delete compares with
            ' False.
            Return CStr(rt)

        Catch ex As Exception

        End Try


    End Function

    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    '-- Sauvegarde des fichiers associes
    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    Private Shared Function SaveFilesToServer(ByVal child As DOBaseUser, ByVal pbar As ProgressBar, ByVal stepi As Integer) As Boolean
        ' Same depth-first walk as DeleteFilesFromServer but uploading each file; AndAlso stops
        ' further uploads after the first failure.
        Try
            Dim rt As Boolean = True
            Select Case child.type
                Case DOBase.eType.File : rt = rt AndAlso SaveFileToServer(DirectCast(child, DoLeafUser), pbar, stepi)

                Case DOBase.eType.Folder
                    Dim toto As DOBranchUser = DirectCast(child, DOBranchUser)
                    For Each Leaf As DOBaseUser In toto.Children
                        Select Case Leaf.type
                            Case DOBase.eType.File : rt = rt AndAlso SaveFileToServer(DirectCast(Leaf, DoLeafUser), pbar, stepi)
                            Case DOBase.eType.Folder : rt = rt AndAlso SaveFilesToServer(Leaf, pbar, stepi)
                        End Select
                    Next
            End Select

            Return rt

        Catch ex As Exception

        End Try


    End Function

    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    '-- Sauvegarde des fichiers associes
    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    Private Shared Function SaveFileToServer(ByVal obj As DoLeafUser, ByVal pbar As ProgressBar, ByVal stepi As Integer) As Boolean

        Try

            '-- le fichier temporaire
            Dim fs As FileStream = MdlCommon.GetFilestream(obj.Filename, System.IO.FileMode.Open, System.IO.FileAccess.Read, FileShare.Read)
            ' On entry obj.Filename is the local path; it is overwritten with the name the
            ' document store returns, and the inner Finally closes the stream even if storing
            ' throws.
            Try
                obj.Filename = DocumentStoreManager.storeDocument(fs, CInt(9999), obj.GetExtension)
            Finally
                fs.Close()
            End Try

            ' Nothing, blank or "-1" from the store counts as a failed upload.
            If obj.Filename Is Nothing OrElse Trim(obj.Filename) = "" OrElse obj.Filename = "-1" Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        Finally
            Try
                ' The bar advances by stepi whether the upload worked or not; if that passes the
                ' bar's Maximum, setting Value throws and the bar is set to 100, so with Maximum
                ' 100, Value 95 and stepi 10 it ends at 100.
                pbar.Value += stepi
            Catch ex As Exception
                pbar.Value = 100
            End Try
            ' DoEvents lets the window repaint the bar between uploads run on the UI thread.
            Application.DoEvents()
        End Try
    End Function

    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    '-- Suppression d'un fichier du serveur
    '-- +++++++++++++++++++++++++++++++++++++++++++++++++ --'
    Private Shared Function DeleteFileFromServer(ByVal file As String, ByVal pbar As ProgressBar, ByVal stepi As Integer) As Boolean

        Try
            ' The store's reply is the success signal: Nothing, blank or "-1" means failure, and
            ' an exception also yields False instead of propagating.
            Dim rt As String = DocumentStoreManager.deleteDocument(file)
            If rt Is Nothing OrElse Trim(rt) = "" OrElse rt = "-1" Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        Finally
            Try
                pbar.Value += stepi
            Catch ex As Exception
                pbar.Value = 100
            End Try
            Application.DoEvents()
        End Try
    End Function

    '-- ------------------
    '-- Recuperation de toute l'arboresence de l'utilisateur
    Public Shared Function GetTree() As ColBaseUser
        Dim h As IDBHandler
        Dim reader As IDataReader
        Dim query As String

        Try
            ' Administrators get every row; other users get rows with no filename, which Make
            ' turns into folders, plus rows they own or that are shared with all.
            If IsAdmin Then
                query = "SELECT * FROM BOOKLET ORDER BY BK_LINEAGE"
            Else
                query = "SELECT * FROM BOOKLET WHERE BK_FILENAME IS NULL OR(BK_OWNERID = {0} OR BK_ISSHAREALL = {1}) ORDER BY BK_LINEAGE"
                query = String.Format(query, IntToDB(mv_login.ID), BoolToDB(True))
            End If

            h = DBPoolHandlerFactory.getInstance.getNewHandler
            reader = h.executeQry(query)
            ' Make reads the whole result while the handler is still held; Finally frees it only
            ' after the list is built.
            Return Make(reader)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(h, True)
            MdlCommon.showExclamation(ex.ToString)
            ' The error is shown to the user and then passed on to the caller.
            Throw ex
        Finally
            DBPoolHandlerFactory.getInstance.freeDBHandler(h)
        End Try
    End Function

    Public Shared Function GetTreeByID(ByVal id As Integer) As ColBaseUser
        Dim h As IDBHandler
        Dim reader As IDataReader
        Dim query As String

        Try
            ' Matches only the row with this ID, not its descendants.
            query = "SELECT * FROM BOOKLET WHERE BK_ID = {0} ORDER BY BK_LINEAGE "
            query = String.Format(query, IntToDB(id))

            h = DBPoolHandlerFactory.getInstance.getNewHandler
            reader = h.executeQry(query)
            Return Make(reader)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(h, True)
            MdlCommon.showExclamation(ex.ToString)
            Throw ex
        Finally
            DBPoolHandlerFactory.getInstance.freeDBHandler(h)
        End Try
    End Function

    '-- ++++++++++++++++++++++++++++++++++++++++++++++++
    '----------
    '-- Makers
    '----------
    Private Shared Function Make(ByVal r As IDataReader, ByRef obj As DOBaseUser) As Boolean

        ' Reads one row per call and returns False once the reader is exhausted, which ends the
        ' loop in the other Make.
        If r.Read Then
            Dim Filename As String = DBtoString(CStr(r("BK_FILENAME").ToString))
            ' A caller-supplied object is filled in place; otherwise an empty filename gives a
            ' DOBranchUser and any other value a DoLeafUser.
            If obj Is Nothing Then
                '-- Filename is the way the make know how to decide
                If Filename = vbNullString OrElse Filename = "" Then
                    obj = New DOBranchUser
                Else
                    obj = New DoLeafUser
                End If
            End If

            obj.Filename = Filename
            obj.ID = CInteger(r("BK_ID").ToString)
            obj.ParentID = CInteger(r("BK_PARENTID").ToString)
            obj.OwnerID = CInteger(r("BK_OWNERID").ToString)
            obj.OwnerName = DBtoString(CStr(r("BK_OWNERNAME").ToString))
            obj.DisplayName = DBtoString(CStr(r("BK_DISPLAYNAME").ToString))
            obj.IsShareAll = DBToBool(CStr(r("BK_ISSHAREALL").ToString))
            obj.Lineage = DBtoString(CStr(r("BK_LINEAGE").ToString))
            obj.Keywords = DBtoString(CStr(r("BK_KEYWORDS").ToString))
            obj.ShortcutID = CInteger(r("BK_SHORTCUTID").ToString)

            obj.DtCreate = DBToDate(CStr(r("BK_DTCREATE").ToString))
            obj.DtModify = DBToDate(CStr(r("BK_DTMODIFY").ToString))
            ' Marked clean because the object now matches its stored row.
            obj.SetDirty = False
            Return True
        End If

        Return False
    End Function

    Private Shared Function Make(ByVal r As IDataReader) As ColBaseUser

        Dim rt As New ColBaseUser
        Dim obj As DOBaseUser = Nothing

        ' obj is reset to Nothing after each add so the next row builds a new object instead of
        ' overwriting the one already in the list.
        While Make(r, obj)
            rt.Add(obj)
            obj = Nothing
        End While

        Return rt
    End Function
End Class
