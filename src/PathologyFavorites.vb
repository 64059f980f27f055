Imports System.Threading
''' <summary>
''' A single process-wide cache of shared pathology favourites. It can reload on a background thread
''' while readers wait in getInstance.
''' </summary>
Public Class PathologyFavorites
    Shared mFavs As Favorites
    Shared myInstance As PathologyFavorites


    Shared mLoading As Boolean
    Shared mLock As String = "LOCK"
    Private Sub New()
        If mDirty Then
            loadFavourites()
        End If
    End Sub

    Shared mDirty As Boolean = True

    ''' <summary>
    ''' Only one thread fetches at a time. A thread arriving during a load waits for it to finish
    ''' instead of fetching again, unless a reload was asked for meanwhile. Errors are swallowed:
    ''' mFavs keeps its old value and mDirty is still cleared.
    ''' </summary>
    Private Shared Sub loadFavourites()
        Monitor.Enter(mLock)
        Dim al As Boolean = True
        Try
            If mLoading Then
                While mLoading
                    Monitor.Wait(mLock, -1, True)
                End While
                ' Another thread loaded the list, so this call does not load it again unless a
                ' reload was asked for meanwhile.
                If Not mDirty Then Exit Try
            End If
            mLoading = True
            mDirty = False
            Monitor.PulseAll(mLock)
            al = False
            ' The lock is released during the database call so waiting threads can enter. al
            ' records whether this thread holds the lock, so Finally takes it back before
            ' exiting it.
            Monitor.Exit(mLock)
            mFavs = AllDataObjects.FavoriteDBlayer.getAllSharedPathologyFavorites()
            Monitor.Enter(mLock)
            al = True
            mLoading = False
        Catch e As Exception
            'do nothing
        Finally
            If Not al Then Monitor.Enter(mLock)
            mLoading = False
            Monitor.PulseAll(mLock)
            Monitor.Exit(mLock)
        End Try


    End Sub

    ''' <summary>
    ''' Blocks while a load is running, so Fav returns the finished list.
    ''' </summary>
    Public Shared Function getInstance() As PathologyFavorites
        If myInstance Is Nothing Then
            myInstance = New PathologyFavorites()
        End If
        Monitor.Enter(mLock)
        Try
            If mLoading Then
                While mLoading
                    Monitor.Wait(mLock, -1, True)
                End While
            End If
        Catch e As Exception
        Finally
            Monitor.PulseAll(mLock)
            Monitor.Exit(mLock)
        End Try
        Return myInstance
    End Function

    ''' <summary>
    ''' Returns at once. Until the lowest-priority thread finishes, Fav still returns the previous
    ''' list.
    ''' </summary>
    Public Shared Sub AsyncReload()
        mDirty = True
        Dim t As New Thread(AddressOf loadFavourites)
        t.Name = "Load Pathology Favorites"
        t.IsBackground = True
        t.Priority = ThreadPriority.Lowest
        t.Start()
    End Sub

    Public ReadOnly Property Fav() As Favorites
        Get

            Return mFavs
        End Get
    End Property
End Class
