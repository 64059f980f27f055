''' <summary>
''' Two caches of ServiceDetail records keyed by code. ServiceManager fills a shared Hashtable with
''' three fixed entries once. ServiceHashtable is a singleton whose shared table, keyed by
''' upper-cased code, is filled from the database on demand through refresh and raises HashRefreshed
''' after each reload. The table is created only by the private constructor, so getInstance must run
''' before refresh or any lookup.
''' </summary>
Public Class ServiceManager

    Inherits Hashtable

    Public Shared hash As New Hashtable
    Private Shared hashPopulated As Boolean

    Public Shared s1 As ServiceDetail
    Public Shared s2 As ServiceDetail
    Public Shared s3 As ServiceDetail

    Public Shared Sub initInstance()
        populateVars()
    End Sub

    Public Shared Sub populateVars()

        ' The flag stops a second run from adding the same codes again, which Hashtable.Add would
        ' reject as duplicates.
        If (Not hashPopulated) Then
            s1 = New ServiceDetail(1, 111, 10, "Service A")
            s2 = New ServiceDetail(2, 222, 20, "Service B")
            s3 = New ServiceDetail(3, 333, 30, "Service C")
            hash.Add(s1.Code, s1)
            hash.Add(s2.Code, s2)
            hash.Add(s3.Code, s3)
        End If

        hashPopulated = True
    End Sub

End Class

Public Class ServiceHashtable
    Public Shared Event HashRefreshed(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub New()
        sHash = New Hashtable()
    End Sub

    Private Shared servhash As ServiceHashtable

    Public Shared Function getInstance() As ServiceHashtable
        If servhash Is Nothing Then servhash = New ServiceHashtable()
        Return servhash
    End Function

    Private Shared sHash As Hashtable
    Private Shared s As GPC.Application.Common.HList (Of ServiceDetail)
    Private Shared mLock As String = "LOCK"

    Private Shared mRefreshing As Boolean

    Shared Sub refresh(ByVal code As String)
        Try
            Dim s1 = ServiceDetailDBLayer.GetByCode((UCase(code)))
            SyncLock mLock
                ' Remove and then Add under the lock replaces any older entry, so codes abc and
                ' ABC share one key.
                If sHash.ContainsKey(UCase(code)) Then sHash.Remove(UCase(code))
                sHash.Add(UCase(code), s1)
            End SyncLock

            ' Raised after the lock is released, with the singleton as sender.
            onHashRefreshed(New EventArgs)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "ServiceHashtable:refresh: " & ex.Message)
            Throw ex
        End Try
    End Sub

    Private Shared Sub populateHash()
        Dim i As Integer
        Try
            shash.Clear()
            For i = 0 To s.Count - 1
                ' Duplicate codes, including ones that differ only in case, make Add throw.
                shash.Add(UCase(s.Item(i).Code), s.Item(i))
            Next
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, ex.Message)
            Throw ex
        End Try
    End Sub

    Public Function item(ByVal key As String) As ServiceDetail
        'if item not present by code, try to refresh once: just in case it has been recently added
        If sHash.Item(UCase(key)) Is Nothing Then refresh(key)
        If Not sHash.Item(UCase(key)) Is Nothing Then
            Return CType(Me.sHash.Item(UCase(key)), ServiceDetail)
        End If
    End Function


    Public Function GetList() As GPC.Application.Common.HList (Of ServiceDetail)
        Return s
    End Function


    Public Function AddItems(ByVal col As GPC.Application.Common.HList (Of ServiceDetail)) As Boolean
        Try
            Dim item As ServiceDetail
            For Each item In col
                SyncLock mLock
                    ' Existing codes are kept, not overwritten; any exception returns False and
                    ' leaves the items already added in place.
                    If sHash.Item(UCase(item.Code)) Is Nothing Then
                        Me.sHash.Add(UCase(item.Code), item)
                    End If
                End SyncLock
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Protected Shared Sub onHashRefreshed(ByVal e As EventArgs)
        RaiseEvent HashRefreshed(servhash, e)
    End Sub
End Class
