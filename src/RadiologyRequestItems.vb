''' <summary>
''' Keeps one shared copy of the radiology request items and observation items loaded from the
''' database layer, exposed through a single instance. getInstance builds that instance, or reloads
''' while mDirty is set, and then blocks until any load in progress ends. AsyncReload marks the data
''' dirty and reloads on a low-priority background thread. loadItems uses mLock and mLoading so that
''' only one load queries the database at a time while other callers wait.
''' </summary>
Public Class RadiologyRequestItems
    Shared mReqItems As RDItems
    Shared mObsItems As RDObsItems
    Shared myInstance As RadiologyRequestItems
    Shared mLoading As Boolean
    Shared mLock As String = "LOCK"
    Shared mDirty As Boolean = True
    Private Sub New() 'private constructor
        If mDirty Then
            loadItems()
        End If
    End Sub

    Private Shared Sub loadItems()
        System.Threading.Monitor.Enter(mLock)
        ' exitedMonitor is True while this thread holds mLock. Finally uses it to re-enter before
        ' PulseAll and Exit, which both need the lock held.
        Dim exitedMonitor As Boolean = True
        Try
            If mLoading Then
                Do While mLoading
                    ' Another thread is loading, so this waits for its PulseAll. The Return below
                    ' still runs Finally, which releases the lock entered above.
                    System.Threading.Monitor.Wait(mLock, -1, True)
                Loop
                Return
            Else
                mLoading = True
                System.Threading.Monitor.PulseAll(mLock)
                exitedMonitor = False
                ' The lock is released during the database calls so that getInstance callers can
                ' enter and wait instead of blocking on Enter.
                System.Threading.Monitor.Exit(mLock)

                mReqItems = RDItemDBLayer.GetAllNonDeleted
                mObsItems = RDObsItemDBLayer.GetAll
                System.Threading.Monitor.Enter(mLock)
                exitedMonitor = True
                mLoading = False
                mDirty = False
            End If
        Catch ex As Exception
            ' mDirty stays set, so the next getInstance call loads the items again.
        Finally
            If Not exitedMonitor Then
                System.Threading.Monitor.Enter(mLock)
                exitedMonitor = True
            End If
            mLoading = False
            If exitedMonitor Then
                System.Threading.Monitor.PulseAll(mLock)
                System.Threading.Monitor.Exit(mLock)
            End If
        End Try
    End Sub

    Public Shared Function getInstance() As RadiologyRequestItems
        If myInstance Is Nothing Then
            myInstance = New RadiologyRequestItems()
        ElseIf mDirty Then
            loadItems()
        End If
        ' Even after a load here, one started by AsyncReload may still be running, so this waits
        ' for mLoading to clear before returning the instance.
        System.Threading.Monitor.Enter(mLock)
        Try
            If mLoading Then
                Do While mLoading
                    System.Threading.Monitor.Wait(mLock, -1, True)
                Loop
            End If
        Catch ex As Exception
        Finally
            System.Threading.Monitor.PulseAll(mLock)
            System.Threading.Monitor.Exit(mLock)
        End Try
        Return myInstance
    End Function


    Public Shared Sub AsyncReload()
        mDirty = True
        Dim loaderThread As New Threading.Thread(AddressOf loadItems)
        loaderThread.Name = "Load radiology request items"
        loaderThread.IsBackground = True
        loaderThread.Priority = Threading.ThreadPriority.Lowest
        loaderThread.Start()
    End Sub

    Public ReadOnly Property ReqItems() As RDItems
        Get
            Return mReqItems
        End Get
    End Property

    Public ReadOnly Property ObsItems() As RDObsItems
        Get
            Return mObsItems
        End Get
    End Property
End Class
