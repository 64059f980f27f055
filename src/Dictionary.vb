''' <summary>
''' Keeps a per-staff lookup of key/value text in memory, loaded from the dictionary table and kept
''' in step with it through stored procedures. getInstance rebuilds the shared instance whenever the
''' logged-in staff ID differs from the one it was loaded for. addString, editString and remove
''' store or look up keys trimmed and upper-cased. Each change updates the in-memory table before
''' the database call, so a failed call leaves the memory change in place and rethrows.
''' </summary>
Public Class Dictionary


    Private Shared mInstance As Dictionary
    Private currStaff As Integer
    Public Shared Function getInstance() As Dictionary
        ' The instance is replaced before loading, so if the read fails this staff member gets an
        ' empty dictionary. Columns are read by position as id, staff id, key and value, and a
        ' duplicate key throws from Hashtable.Add.
        If mInstance Is Nothing OrElse mInstance.currStaff <> mv_login.StaffID Then

            mInstance = New Dictionary
            mInstance.currStaff = mv_login.StaffID
            Dim ds = Dictionary.ReadFromFile(mInstance.currStaff)
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                For Each r As DataRow In ds.Tables(0).Rows
                    Dim entry As New DictObj
                    entry.Id = r.Item(0)
                    entry.StaffId = r.Item(1)
                    entry.Key = r.Item(2).ToString
                    entry.Value = r.Item(3).ToString
                    mInstance.mHash.Add(entry.Key, entry)
                Next
            End If
        End If


        Return mInstance
    End Function
    Private mHash As New Hashtable
    Public ReadOnly Property Keys() As Collections.ICollection
        Get
            Return mHash.Keys
        End Get
    End Property
    Public Function getString(ByVal str As String) As String

        Dim res As String

        ' Scans every key with a case-insensitive comparison against the trimmed, upper-cased
        ' input, so keys loaded without normalising still match. Returns Nothing when no key
        ' matches.
        For Each k As String In mHash.Keys
            If StrComp(k, Trim(UCase(str)), CompareMethod.Text) = 0 Then
                Dim o As DictObj
                o = mHash.Item(k)
                res = o.Value
                Exit For
            End If
        Next

        Return res

    End Function

    Public Sub addString(ByVal kStr As String, ByVal vStr As String)
        Dim d As New DictObj
        d.Key = kStr
        d.StaffId = mv_staff.ID
        d.Value = vStr
        ' Adding to the table first means a duplicate key throws before any database work starts.
        mHash.Add(Trim(UCase(kStr)), d)
        Dim db As HWSCommon.IDBHandler
        Dim qryStr As String
        Dim dr As IDataReader
        qryStr = "select * from dictionary_insert({0},{1},{2})"

        qryStr = String.Format(qryStr, mv_staff.ID, HWSCommon.DBFunction.StringToDB(kStr, False, True, True), HWSCommon.DBFunction.StringToDB(vStr, False, False, True))
        db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            dr = db.executeQry(qryStr)
            If dr.Read Then
                ' The first column of the insert's result becomes the new entry's Id.
                d.Id = dr.Item(0)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
            Throw ex
        End Try

    End Sub
    Public Sub editString(ByVal kStr As String, ByVal vStr As String)
        kStr = Trim(UCase(kStr))
        If mHash.Contains(kStr) Then
            Dim d As DictObj
            d = mHash.Item(kStr)
            d.Value = vStr
            Dim db As HWSCommon.IDBHandler

            Dim qryStr As String = "execute procedure dictionary_update({0},{1},{2},{3})"
            qryStr = String.Format(qryStr, d.Id, mv_staff.ID, HWSCommon.DBFunction.StringToDB(kStr, False, True, True), HWSCommon.DBFunction.StringToDB(vStr, False, False, True))
            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Try
                db.executeCmd(qryStr)
                HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
            Catch ex As Exception
                HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
                Throw ex
            End Try


        Else
            ' A missing key is inserted instead, using the key already normalised above.
            Me.addString(kStr, vStr)
        End If
    End Sub

    Public Sub remove(ByVal key As String)
        key = Trim(UCase(key))
        ' An absent key does nothing; otherwise the entry leaves memory before the delete runs.
        If mHash.Contains(key) Then
            Dim d As DictObj
            d = mHash.Item(key)
            mHash.Remove(key)
            Dim db As HWSCommon.IDBHandler

            Dim qryStr As String = "execute procedure dictionary_delete({0})"
            qryStr = String.Format(qryStr, d.Id)
            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Try
                db.executeCmd(qryStr)
                HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
            Catch ex As Exception
                HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
                Throw ex
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Reads this staff member's rows from the dictionary table. On any exception it returns
    ''' Nothing, which getInstance treats as having no entries.
    ''' </summary>
    Private Shared Function ReadFromFile(ByVal staffId As Integer) As DataSet
        Dim qryStr As String = "select * from dictionary where staff_id=" & staffId
        Dim db As HWSCommon.IDBHandler
        Try
            db = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler

            Dim dt As DataTable = db.getDataTable(qryStr)
            Dim ds As New DataSet
            ds.Tables.Add(dt)
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, False)
            Return ds
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(db, True)
        End Try

    End Function


End Class
''' <summary>
''' Plain record for one row; Id is filled from the table or from the insert result.
''' </summary>
Public Class DictObj
    Public Id As Integer
    Public StaffId As Integer
    Public Key As String
    Public Value As String
End Class
