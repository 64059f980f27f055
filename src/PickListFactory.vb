' Keeps an in-memory cache of pick lists, one per PickListType, loaded from the PICKLIST table,
' and writes item changes back to the database. getInstance or reset builds the single shared
' instance, and its constructor calls loadFromDB, which fills each type's list through
' getPickList. Callers edit PickListItem objects, whose new and dirty flags tell saveList whether
' to insert, update or delete each item. Merge rewrites rows in other tables from one item's text
' to another's and removes the merged PICKLIST rows. Each database step borrows a handler from the
' pool and hands it back with False on success or True after an exception.
Imports Microsoft.VisualBasic
Imports System.data
Imports System.Threading
Imports HWSCommon

Imports FirebirdSql.Data.FirebirdClient

Public Class PickListFactory
    ''' <summary>
    ''' The shared instance, read and replaced only under the sync lock. It is Nothing until
    ''' getInstance or reset first runs and again after Dispose.
    ''' </summary>
    Private Shared mMyInstance As PickListFactory

    ''' <summary>
    ''' Maps each PickListType to its cached PickList; getPickList creates an entry the first time a
    ''' type is asked for.
    ''' </summary>
    Private mvarHash As Hashtable = New Hashtable

    ''' <summary>
    ''' Lock object used by reset, getInstance, getPickList and Dispose; each of those lock blocks
    ''' ends with Monitor.PulseAll on it.
    ''' </summary>
    Public Shared sync As String = "sync"
    '-------------------------------------------'
    ' Singleton. Use getInstance instead.      '
    '-------------------------------------------'
    Private Sub New()
        ' Runs inside the caller's SyncLock, and loadFromDB then locks sync again through
        ' getPickList; this works because a Monitor lock can be re-entered by the thread that
        ' holds it.
        loadFromDB()
    End Sub

    Public Shared Sub reset()
        SyncLock sync
            Try
                If mMyInstance Is Nothing Then
                    mMyInstance = New PickListFactory
                End If
            Catch e As Exception
                Throw
            End Try
            ' The old table is dropped before reloading, so PickList objects that callers already
            ' hold keep their old contents and are no longer in the cache. If the instance was
            ' only just created above, the table is read twice.
            mMyInstance.mvarHash = New Hashtable
            mMyInstance.loadFromDB()
            Monitor.PulseAll(sync)
        End SyncLock
    End Sub
    Public Shared Function getInstance() As PickListFactory
        SyncLock sync
            Try
                If mMyInstance Is Nothing Then
                    mMyInstance = New PickListFactory
                End If
            Catch e As Exception
                Throw
            End Try
            Monitor.PulseAll(sync)
        End SyncLock

        ' The instance is captured under the lock and returned after the lock is released.
        getInstance = mMyInstance
    End Function
    Private Sub loadFromDB()
        Dim hdlr As IDBHandler
        Dim reader As IDataReader
        Dim qry As String
        Dim tempHash As Hashtable
        Dim plItem As PickListItem

        ' The duplicate keys span every type in one load, for example "3|ASTHMA" for text Asthma
        ' under type 3.
        tempHash = New Hashtable

        qry = "select * from PICKLIST"

        hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            reader = hdlr.executeQry(qry)

            While reader.Read()
                plItem = New PickListItem
                populatePickListItem(plItem, reader)
                ' Duplicates are found by upper-cased text within each type. So of "Asthma" and
                ' "ASTHMA" in the same type, only the first row read is kept.
                If Not tempHash.ContainsKey(CInt(plItem.Number) & "|" & UCase(plItem.Text)) Then
                    tempHash.Add(CInt(plItem.Number) & "|" & UCase(plItem.Text), UCase(plItem.Text))
                    ' getPickList creates the list if it is missing, adds its add-new entry and
                    ' sorts it when the list reports that it is unsorted.
                    getPickList(plItem.Number).Add(plItem)
                End If
            End While

            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        Catch e As Exception
            ' The handler is returned with True only on this failure path, and the exception is
            ' then rethrown.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Throw e
        End Try

    End Sub

    ''' <summary>
    ''' Text is set after the flags start at their defaults, and setting it marks the item dirty, so
    ''' both flags are cleared afterwards to mark a row just read as saved and unchanged.
    ''' </summary>
    Private Sub populatePickListItem(ByVal plItem As PickListItem, ByVal reader As IDataReader)
        plItem.ID = DBFunction.DBToInt(reader, "PICKLIST_ID", False)
        plItem.Number = CType(DBFunction.DBToInt(reader, "PICKLIST_NO", False), PickListType)
        plItem.Text = DBFunction.DBtoString(reader.Item("PICKLIST_VALUE"))
        plItem.clearNew()
        plItem.clearDirty()
    End Sub

    ''' <summary>
    ''' Builds a fresh list straight from the database for one type, ordered by PICKLIST_VALUE. It
    ''' bypasses the cache and drops no duplicates, and it adds no add-new entry.
    ''' </summary>
    Public Function GetNewPickList(ByVal type As PickListType) As PickList
        Dim hdlr As IDBHandler
        Dim reader As IDataReader
        Dim qry As String
        Dim tempHash As Hashtable
        Dim plItem As PickListItem

        GetNewPickList = New PickList(type)

        tempHash = New Hashtable

        ' The type enters the SQL as its integer value, for example "where PICKLIST_NO =3".
        qry = "select * from PICKLIST where PICKLIST_NO =" & CInt(type) & " order by PICKLIST_VALUE"

        hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            reader = hdlr.executeQry(qry)

            While reader.Read()
                plItem = New PickListItem
                populatePickListItem(plItem, reader)
                GetNewPickList.Add(plItem)
            End While

            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Throw e
        End Try
    End Function

    Public Function getPickList(ByVal type As PickListType) As PickList
        SyncLock sync
            Try
                If mvarHash.Contains(type) Then
                    getPickList = mvarHash.Item(type)
                Else
                    getPickList = New PickList(type)
                    mvarHash.Add(type, getPickList)
                End If
            Catch e As Exception
            End Try

            Monitor.PulseAll(sync)
        End SyncLock

        ' Runs on every call, outside the lock, so every list handed out carries its add-new entry
        ' and is sorted.
        If Not getPickList.HasAddNew Then getPickList.AddAddNew()

        If Not getPickList.Sorted Then getPickList.Sort()

    End Function

    Public Function savePickLists(ByVal type As PickListType)
        saveList(getPickList(type))
    End Function

    ''' <summary>
    ''' Saves every item using one handler. The index moves on only when saveDelListItem returns
    ''' True. On False the item was deleted and removed from the list, so the next item has moved
    ''' into the same index. For example, with [A, B, C] where B's text was blanked, B is deleted at
    ''' index 1, the list becomes [A, C] and C is handled next at index 1.
    ''' </summary>
    Private Sub saveList(ByVal pl As PickList)
        Dim i As Integer
        Dim hdlr As IDBHandler
        hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            Do While i < pl.Count
                If saveDelListItem(pl.Item(i), hdlr) Then i += 1
            Loop
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the caller should move to the next item and False when this item has been
    ''' removed from its list.
    ''' </summary>
    Private Function saveDelListItem(ByVal plItem As PickListItem, ByVal hdlr As IDBHandler) As Boolean
        Dim qry As String
        Dim reader As IDataReader

        ' Placeholder entries are never written to the database.
        If plItem.IsAddNew Or plItem.IsNone Then Return True

        Try
            If plItem.IsNew Then
                ' A new item with blank text is skipped and stays new.
                If Trim(plItem.Text) <> "" Then
                    'Insert it
                    qry = "select * from picklist_insert("
                    qry = qry & CInt(plItem.Number) & ","
                    qry = qry & DBFunction.StringToDB(plItem.Text, False, True, True)
                    qry = qry & ")"
                    ' The picklist_insert procedure is read as a row set, and the new row's ID
                    ' comes back in its first column.
                    reader = hdlr.executeQry(qry)
                    If reader.Read Then
                        plItem.ID = CInt(reader.Item(0))
                    End If
                Else
                    Return True
                End If
            ElseIf plItem.IsDirty Then
                If Trim(plItem.Text) <> "" Then
                    qry = "execute procedure picklist_update("
                    qry = qry & plItem.ID & ","
                    qry = qry & CInt(plItem.Number) & ","
                    qry = qry & DBFunction.StringToDB(plItem.Text, False, True, True)
                    qry = qry & ")"
                    hdlr.executeCmd(qry)
                Else
                    ' DeleteItem opens a separate pooled handler rather than using hdlr, and it
                    ' removes the item from the cached list.
                    DeleteItem(plItem)
                    Return False
                End If
            End If
            ' Reached only after a successful insert or update, or when the item was neither new
            ' nor dirty.
            plItem.clearNew()
            plItem.clearDirty()
        Catch e As Exception
            Throw e
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Only items already stored in the database are deleted from the table. Every item,
    ''' placeholder or new, is also removed from its type's cached list, and that list is created by
    ''' getPickList if it does not exist yet.
    ''' </summary>
    Public Sub DeleteItem(ByVal plItem As PickListItem)
        Dim qry As String, hdlr As IDBHandler
        Dim pickList As PickList
        If plItem.IsAddNew OrElse plItem.IsNone OrElse plItem.IsNew Then
            ' do nothing
        Else
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Try
                qry = "delete from picklist where PICKLIST_ID=" & plItem.ID
                hdlr.executeCmd(qry)
                DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            Catch exp As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
                Throw exp
            End Try
        End If
        pickList = getPickList(plItem.Number)
        If pickList.Contains(plItem) Then pickList.Remove(plItem)
    End Sub

    ''' <summary>
    ''' A shared method: it empties the cache and drops the instance, so the next getInstance builds
    ''' a new one and reloads from the database.
    ''' </summary>
    Public Shared Sub Dispose()
        SyncLock sync
            Try
                If mMyInstance IsNot Nothing Then
                    mMyInstance.mvarHash.Clear()
                End If
                mMyInstance = Nothing
            Catch e As Exception
            End Try

            Monitor.PulseAll(sync)
        End SyncLock
    End Sub

    ''' -------------------------------------------------------------------
    ''' <summary>
    ''' Merge the list to the primary without changing the primary ID. Merge is
    ''' supposed to impact database records so it is not put into PickList class
    ''' used by other apps
    ''' </summary>
    ''' <param name="type">Type of the list</param>
    ''' <param name="primary">The primary item, which wholesomes others</param>
    ''' <param name="list">List of items that will be removed by primary except the primary"</param>
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------
    Public Shared Sub Merge(ByVal type As PickListType, ByVal primary As PickListItem, ByVal list As ArrayList)
        Dim hw As IDBHandler, sql As String, strUpdate As String
        ' Each type names the table and column holding the pick list text, so merging rewrites
        ' those rows to the primary text; a referral type is a patient's PATIENT_REFERRAL_BY.
        Select Case CType(type, PickListType)
            Case PickListType.DocumentType
                strUpdate = "update PATIENT_CORRESPONDENCE set P_C_DOCUMENT_TYPE = {0} where P_C_DOCUMENT_TYPE = {1}"
            Case PickListType.Warninig
                strUpdate = "update PATIENT_WARNING set PATIENT_WARNING_NAME = {0} where PATIENT_WARNING_NAME = {1}"
            Case PickListType.Reminder
                strUpdate = "update PATIENT_REMINDER set PATIENT_REMINDER_NAME = {0} where PATIENT_REMINDER_NAME = {1}"
            Case PickListType.ReferralType
                strUpdate = "update PATIENT set PATIENT_REFERRAL_BY = {0} where PATIENT_REFERRAL_BY = {1}"
        End Select

        Try
            hw = DBPoolHandlerFactory.GetInstance.getNewHandler()

            Dim dif As PickListItem
            For Each dif In list
                ' The comparison trims and upper-cases both texts, so the primary, and any item
                ' whose text matches it apart from case or spaces, is skipped and never deleted.
                ' For a primary "Asthma" with items "asthma " and "Asthmatic", only "Asthmatic" is
                ' rewritten and deleted.
                If Trim(UCase(dif.Text)) <> Trim(UCase(primary.Text)) Then
                    ' {0} gets the primary's text and {1} the merged item's text, both formatted
                    ' by StringToDB.
                    sql = String.Format(strUpdate, DBFunction.StringToDB(primary.Text, False, True, True), DBFunction.StringToDB(dif.Text, False, True, True))
                    hw.executeCmd(sql)
                    ' Only the database row is deleted; the cached lists keep these items until
                    ' reset reloads them.
                    hw.executeCmd("delete from PICKLIST where PICKLIST_ID = " & dif.ID)
                End If
            Next

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hw, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hw, True)
            Throw
        End Try
    End Sub

End Class
    ''' <summary>
    ''' One pick list entry. It starts as a new, clean item with ID -1, and its IsAddNew and IsNone
    ''' flags mark placeholder entries that the factory never saves.
    ''' </summary>
    Public Class PickListItem
    Implements IComparable

    Private mvarIsNew As Boolean = True
    Private mvarID As Integer = -1
    Private mvarNumber As PickListType = PickListType.None
    Private mvarIsAddNew As Boolean = False
    Private mvarIsNone As Boolean = False
    Private mvarText As String = ""
    Private mvarIsDirty As Boolean = False
    Private mvarIsPrimary As Boolean

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public ReadOnly Property IsAddNew() As Boolean
        Get
            IsAddNew = mvarIsAddNew
        End Get
    End Property

    Public ReadOnly Property IsNone() As Boolean
        Get
            IsNone = mvarIsNone
        End Get
    End Property

    Friend Sub setIsAddNew()
        mvarIsAddNew = True
    End Sub

    Friend Sub setNone()
        mvarIsNone = True
    End Sub

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Number() As PickListType
        Get
            Number = mvarNumber
        End Get
        Set(ByVal Value As PickListType)
            mvarNumber = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            ' The getter returns the stored text passed through ProperCase, so the value read back
            ' can differ from the value that was set.
            Text = ProperCase(mvarText)
        End Get
        Set(ByVal Value As String)
            ' The comparison ignores case, so changing only the case, such as "asthma" to
            ' "ASTHMA", stores nothing and does not mark the item dirty.
            If StrComp(mvarText, Value, CompareMethod.Text) <> 0 Then
                mvarText = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property IsPrimary() As Boolean
        Get
            Return mvarIsPrimary
        End Get
        Set(ByVal value As Boolean)
            mvarIsPrimary = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Text
    End Function

    ''' <summary>
    ''' Sort order: a None entry comes first and an add-new entry comes last. Other items are
    ''' ordered by Number, then by Text ignoring case. The cast throws if obj is not a PickListItem.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim plItem As PickListItem
        plItem = CType(obj, PickListItem)
        If Me.IsNone AndAlso plItem.IsNone Then
            Return 0
        ElseIf Me.IsAddNew AndAlso plItem.IsAddNew Then
            Return 0
        ElseIf Me.IsNone Then
            Return Integer.MinValue
        ElseIf Me.IsAddNew Then
            Return Integer.MaxValue
        ElseIf plItem.IsAddNew Then
            Return -1
        ElseIf plItem.IsNone Then
            Return 1
        ElseIf Me.Number = plItem.Number Then
            Return StrComp(Me.Text, plItem.Text, CompareMethod.Text)
        Else
            ' Different types order by the difference of their integer values; for example, types
            ' 2 and 5 give -3.
            Return CType(Me.Number, Integer) - CType(plItem.Number, Integer)
        End If
    End Function

End Class
