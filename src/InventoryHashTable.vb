' Keeps a shared cache of inventory records keyed by their Code. refresh loads every record
' through InventoryDBLayer, rebuilds the hash from that list, then raises InvHashRefreshed. The
' list, the hash and the single instance are all Shared, so every caller sees the same data.
Option Explicit On
Option Strict On
Public Class InventoryHashTable
    Public Shared Event InvHashRefreshed(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Shared invhash As InventoryHashTable
    Private Shared sHash As Hashtable = New Hashtable
    Private Shared i As InventoryCollection
    ''' <summary>
    ''' sHash is created at declaration and again here, so refresh and populateHash may run
    ''' before getInstance.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        sHash = New Hashtable
        refresh()


    End Sub

    Public Shared Function getInstance() As InventoryHashTable
        ' The single instance is made on the first call, and its constructor runs refresh, so the
        ' first call reads the database.
        If invhash Is Nothing Then invhash = New InventoryHashTable
        Return invhash
    End Function

    Public Shared Sub refresh()
        Try
            ' Order matters here: the list must be loaded before populateHash reads it, and
            ' listeners hear the event only once the hash matches the list.
            i = InventoryDBLayer.getAllInventoryObjects()
            populateHash()
            onHashRefreshed(New EventArgs)
        Catch ex As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "InventoryHastable:refresh: " & ex.Message)
            Throw ex
        End Try
    End Sub

    Private Shared Sub populateHash()
        Dim idx As Integer
        Try
            ' Clearing first drops codes that are gone from the list. A Code that appears twice
            ' makes Hashtable.Add throw, and that is traced and rethrown.
            sHash.Clear()
            For idx = 0 To i.Count - 1
                sHash.Add(i(idx).Code, i(idx))
            Next

        Catch e As Exception
                    Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, e.Message)
                    Throw e
        End Try
    End Sub

    Public Shared Function getInventoryCollection() As InventoryCollection
        ' Every call reloads from the database, which also rebuilds the hash and raises the event,
        ' before the list is returned.
        refresh()
        Return i
    End Function

    Public Function item(ByVal key As String) As Inventory
        ' The lookup reads the shared hash, so a key that is not present gives Nothing.
        Return CType(sHash(key), Inventory)
    End Function
    Protected Shared Sub onHashRefreshed(ByVal e As EventArgs)
        ' Handlers receive the shared Hashtable as sender, not an InventoryHashTable.
        RaiseEvent InvHashRefreshed(sHash, e)

    End Sub


End Class
