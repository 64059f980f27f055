Imports HWSCommon
Imports MIMS.Abbreviated.Interfaces
Imports MIMS.Abbreviated
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Diagnostics

''' <summary>
''' Represents own Rx DB layer
''' </summary>
''' <remarks></remarks>
Public Class MIMSOwnRxDBLayer
    Implements IPackSizeProvider

#Region "Constants"
    Private Const TABLE_NAME As String = "MIMS_OWN_RX"
    Private Const INS_PROC As String = "MIMS_OWN_RX_INSERT"
    Private Const UPD_PROC As String = "MIMS_OWN_RX_UPDATE"
    Private Const ID_FIELD As String = "MIMS_OWN_RX_ID"
#End Region

#Region "Public Shared Methods"
    ''' <summary>
    '''     Gets entries for the id passed in
    ''' </summary>
    ''' <param name="id"></param>
    ''' <param name="list"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetClasses(ByVal id As Integer, ByVal list As IList) As Collections.ArrayList
        ' The passed list is cleared and refilled, then returned as an ArrayList, so it has to
        ' be one.
        list.Clear()
        Dim cmd As String = "select MIMS_OWN_RX_C_REF,MIMS_OWN_RX_C_NAME from MIMS_OWN_RX_CLASS where MIMS_OWN_RX_ID=" & id
        Dim dbh As IDBHandler
        Dim item As SubstanceClass
        Dim reader As IDataReader
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler()
            reader = dbh.executeQry(cmd)
            While reader.Read
                item = New SubstanceClass
                item.Reference = DBFunction.DBtoString(reader("MIMS_OWN_RX_C_REF"))
                item.Name = DBFunction.DBtoString(reader("MIMS_OWN_RX_C_NAME"))
                ' Rows with a blank reference or a blank name are skipped.
                If Trim(item.Reference) <> "" AndAlso Trim(item.Name) <> "" Then
                    list.Add(item)
                End If
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
            Throw ex
        End Try
        Return list
    End Function
#End Region

#Region "Private methods"
    ''' <summary>
    '''     Populates passed object with reader's current
    '''     data
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Private Shared Sub populateObject(ByVal item As MIMSOwnRx, _
                                     ByVal reader As IDataReader)
        ' Each value goes through ToString first, so a database null arrives as an empty
        ' string before conversion.
        item.BeginEdit()
        item.StrengthW = DBFunction.DBtoString(reader.Item("MIMS_OWN_RX_STRENGTH").ToString)
        item.QuantityW = DBFunction.DBtoString(reader.Item("MIMS_OWN_RX_QTY").ToString)
        item.IsDeleted = DBFunction.DBToBool(reader.Item("MIMS_OWN_RX_IS_DELETED").ToString)
        item.PBSStatus = DBFunction.DBtoString(reader.Item("MIMS_OWN_RX_PBS_CAT").ToString)
        item.Recipe = DBFunction.DBtoString(reader.Item("MIMS_OWN_RX_RECIPE").ToString)
        item.FormulationType = DBFunction.DBtoString(reader.Item("MIMS_OWN_RX_FORMULATION_TYPE").ToString)
        item.IsPresOnly = DBFunction.DBToBool(reader.Item("MIMS_PRESC_ONLY").ToString)
        item.PBSRepeatsAllowed = DBFunction.DBToInt(reader, "MIMS_OWN_RX_REPEATS")
        item.ProductName = DBFunction.DBtoString(reader.Item("MIMS_OWN_RX_PRODUCT_NAME").ToString)
        ' UserID is read from MIMS_OWN_RX_ID, the row id.
        item.UserID = DBFunction.DBToInt(reader, ID_FIELD)
        item.DeletedDateD = DBFunction.DBToDate(reader.Item("MIMS_DELETED_DATE").ToString)

        ' Clearing these flags makes a loaded item count as saved. Save then updates instead
        ' of inserting, and skips the update until the item changes.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    ''' <summary>
    '''     Query to get all non-deleted items
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAllNonDeleted() As MIMSOwnRxs
        Dim strQry As String
        ' The deleted flag holds '0' or null for a live item, and both count as not deleted.
        ' The formatted query reads "select * from MIMS_OWN_RX where
        ' MIMS_OWN_RX_IS_DELETED='0' or MIMS_OWN_RX_IS_DELETED is null".
        strQry = "select * from {0} where {1}='0' or {1} is null"
        strQry = String.Format(strQry, TABLE_NAME, "MIMS_OWN_RX_IS_DELETED")

        Return getCollection(strQry)
    End Function

    ''' <summary>
    '''     Gets a singleton
    ''' </summary>
    ''' <param name="str"> Query text for single row </param>
    ''' <param name="i"> item to populate </param>
    ''' <returns> item populated </returns>
    ''' <remarks> "selelct * where id=111" </remarks>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As MIMSOwnRx = Nothing) As MIMSOwnRx
        Dim dbh As IDBHandler
        Dim str2 As MIMSOwnRx
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader = dbh.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    str2 = New MIMSOwnRx
                Else
                    str2 = i
                End If
                populateObject(str2, reader)
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader MIMSOwnRx method getSingle:" & ex.Message)
            Throw ex
        Finally
            ' The handler is released in Finally, on success and on error.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
        End Try
        Return str2
    End Function

    ''' <summary>
    '''     Gets a collection of own Rx items
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getCollection(ByVal str As String, ByVal data As IList) As IList
        Dim dbh As IDBHandler
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader = dbh.executeQry(str)
            Dim str2 As MIMSOwnRx
            While reader.Read
                str2 = New MIMSOwnRx
                populateObject(str2, reader)
                data.Add(str2)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader MIMSOwnRx method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
        End Try
        Return data
    End Function

    ''' <summary>
    '''     Gets a collection of own Rx items
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getCollection(ByVal str As String) As MIMSOwnRxs
        Dim dbh As IDBHandler
        Dim data As MIMSOwnRxs = New MIMSOwnRxs
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader = dbh.executeQry(str)
            Dim str2 As MIMSOwnRx
            While reader.Read
                str2 = New MIMSOwnRx
                populateObject(str2, reader)
                data.Add(str2)
            End While
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader MIMSOwnRx method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
        End Try
        Return data
    End Function

    ''' <summary>
    '''     Gets a specific own Rx for re-editing
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetByID(ByVal id As Integer) As MIMSOwnRx
        ' Returns Nothing when no row has this id.
        Return getSingle("select * from MIMS_OWN_RX where MIMS_OWN_RX_ID = " & id, Nothing)
    End Function

    ''' <summary>
    '''     Saves item passed into DB
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks></remarks>
    Public Shared Sub Save(ByVal item As MIMSOwnRx)
        ' Inserts a new item or updates an existing one, then replaces its classes if they
        ' were changed. The ten values after the id are written in the same order for both
        ' procedures and must match their parameter order.
        Dim hdlr As IDBHandler
        Dim isNew As Boolean = False
        Dim strCmd As String
        Dim reader As IDataReader

        ' Determine whether to insert (call a stored procedure) or update
        ' (this must be done manually)
        If (item.IsNew) Then
            ' The insert procedure is selectable and returns the new row id in its first
            ' column.
            strCmd = "select * from MIMS_OWN_RX_INSERT("
            isNew = True
        Else
            strCmd = "execute procedure MIMS_OWN_RX_UPDATE("
            ' The update procedure takes the row id first, so for row 7 the command starts
            ' "execute procedure MIMS_OWN_RX_UPDATE(7,".
            strCmd &= item.UserID & ","
        End If
        strCmd &= DBFunction.StringToDB(item.ProductName) & ","
        strCmd &= DBFunction.StringToDB(item.FormulationType) & ","
        strCmd &= DBFunction.StringToDB(item.Strength) & ","
        strCmd &= DBFunction.StringToDB(item.Quantity) & ","
        strCmd &= DBFunction.BoolToDB(item.IsDeleted) & ","
        strCmd &= DBFunction.StringToDB(item.PBSStatus) & ","
        strCmd &= DBFunction.StringToDB(item.Recipe) & ","
        strCmd &= DBFunction.IntToDB(item.PBSRepeatsAllowed) & ","
        strCmd &= DBFunction.DateToDB(item.DeletedDateD) & ","
        strCmd &= DBFunction.BoolToDB(item.IsPresOnly) & ","
        ' Removes the comma after the last value.
        strCmd = strCmd.TrimEnd(CChar(","))
        strCmd &= ")"
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()

            ' Execute either insert (function) or update (direct command)
            If (isNew) Then
                ' An insert runs even when the item is not dirty.
                reader = hdlr.executeQry(strCmd)
                If reader.Read Then
                    ' UserID holds the MIMS_OWN_RX_ID. It must be set here before
                    ' SaveRxClasses, which keys the child rows on it.
                    item.UserID = reader.Item(0)
                End If
            Else
                ' Dirty check
                If item.IsDirty Then
                    hdlr.executeCmd(strCmd)
                End If
            End If

            ' Now, if the classes collection has been modified, 
            ' fully replace the collection in the DB
            ' Saving is only performed if there actually were some
            ' modifications
            If item.ClassesModified Then
                ' Classes are written on the same handler as the main row.
                SaveRxClasses(item, hdlr)
                item.ClassesModified = False
            End If

            ' Flags are cleared only after every write has succeeded. After a failure the item
            ' stays new or dirty and the next Save repeats the same work.
            item.clearDirty()
            item.clearNew()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving MIMSOwnRx method save:" & ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    '''     Saves an item's rx classes; first deletes all classes for the item
    '''     then adds each individual class. DB-only, no local actions.
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks></remarks>
    Private Shared Sub SaveRxClasses(ByVal item As MIMSOwnRx, ByVal hdlr As IDBHandler)
        Dim sc As SubstanceClass
        Dim cmd As String
        Dim reader As IDataReader

        ' First, delete all rx classes (child rows) for the item
        Dim strCmd As String = "delete from MIMS_OWN_RX_CLASS where MIMS_OWN_RX_ID = " & item.UserID
        ' An empty Classes collection leaves the item with no class rows, and duplicates are
        ' inserted as given.
        hdlr.executeCmd(strCmd)

        ' Next, add each class collection item
        strCmd = "select * from MIMS_OWN_RX_CLASS_INSERT({0},{1},{2})"
        For Each sc In item.Classes
            cmd = String.Format(strCmd, DBFunction.IntToDB(item.UserID), DBFunction.StringToDB(sc.Reference), _
                                            DBFunction.StringToDB(sc.Name))
            reader = hdlr.executeQry(cmd)
            While reader.Read                 ' Technically we don't have to do this
            End While
        Next
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    '''     Gets a list of your own Rx by staff
    ''' </summary>
    ''' <param name="staffId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Sub FavByStaff(ByVal staffId As Integer, ByVal data As IList) Implements IPackSizeProvider.FavByStaff
    End Sub


    ''' <summary>
    '''     Gets a collection of products by name.
    ''' </summary>
    ''' <param name="name"> search product name </param>
    ''' <param name="data"></param>
    ''' <param name="excludeOTC"></param>
    ''' <remarks></remarks>
    Public Sub SearchByName(ByVal name As String, ByVal excludeOTC As Boolean, ByVal data As IList) Implements IPackSizeProvider.SearchByName
        ' The name is upper-cased and its single quotes doubled so it fits inside the quoted
        ' literal. The trailing % makes it a prefix match, so o'brien becomes 'O''BRIEN%'.
        name = UCase(name)
        name = Replace(name, "'", "''")
        Dim strQry As String
        strQry = "select * from {0} where ({1}='0' or {1} is null) and ({2} like '{3}')"
        If excludeOTC Then
            ' This clause uses placeholder {4}, which is supplied only in this branch.
            strQry &= " and not ({4}='0' or {4} is null)"
            strQry = String.Format(strQry, TABLE_NAME, "MIMS_OWN_RX_IS_DELETED", "MIMS_OWN_RX_PRODUCT_NAME", name & "%", "MIMS_PRESC_ONLY")
        Else
            strQry = String.Format(strQry, TABLE_NAME, "MIMS_OWN_RX_IS_DELETED", "MIMS_OWN_RX_PRODUCT_NAME", name & "%")
        End If
        getCollection(strQry, data)
    End Sub

#End Region

End Class

''' <summary>
''' Binding list of own Rx items. An item's PropertyChanged is reported as ItemChanged at its
''' index, and its RemoveMe event removes it.
''' </summary>
Public Class MIMSOwnRxs
    Inherits BindingListAdapter

    Public Sub Add(ByVal item As MIMSOwnRx)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As MIMSOwnRx)
        Me.List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As MIMSOwnRx
        Get
            Return CType(Me.List(index), MIMSOwnRx)
        End Get
        Set(ByVal Value As MIMSOwnRx)
            Me.List(index) = Value
        End Set
    End Property

    ''' <summary>
    '''     Adds everything needed for new item
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function AddNew() As Object
        Dim item As New MIMSOwnRx
        Add(item)
        Return item
    End Function

    ''' <summary>
    '''     Adds handlers for item passed in
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks></remarks>
    Private Sub addhandlers(ByVal item As MIMSOwnRx)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    '''     Removes handlers for item passed in
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks></remarks>
    Private Sub removeHandlers(ByVal item As MIMSOwnRx)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' Removing here passes through OnRemoveComplete, which detaches the handlers.
        Me.Remove(CType(sender, MIMSOwnRx))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Int32, ByVal value As Object)
        ' Handlers are attached to each item as it is inserted and detached again in
        ' OnRemoveComplete.
        addhandlers(CType(value, MIMSOwnRx))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Int32, ByVal value As Object)
        removeHandlers(CType(value, MIMSOwnRx))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
