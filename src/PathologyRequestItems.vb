' Caches every request and observation record in shared fields behind one lazily created instance.
' loadItems fetches both collections outside the lock and uses the mLoading and mDirty flags under
' Monitor, so only one load runs at a time and other callers block until it ends. getInstance
' starts a load when the data is marked dirty, then waits out any running load before returning.
' AsyncReload marks the data dirty and reloads it on a low-priority background thread.
#Region " Imports "

Imports System.Threading

#End Region

Public Class PathologyRequestItems

#Region " Variables "

    Private Shared mReqItems As RequestsCollection
    Private Shared mObsItems As ObservationsCollection
    Private Shared myInstance As PathologyRequestItems

    Private Shared mLoading As Boolean
    ''' <summary>
    ''' Shared monitor object that guards mLoading and mDirty.
    ''' </summary>
    Private Shared mLock As String = "LOCK"
    ''' <summary>
    ''' Starts True so that the first construction loads the items.
    ''' </summary>
    Private Shared mDirty As Boolean = True

#End Region

#Region " Constructors "

    Private Sub New()
        ' load items
        If mDirty Then loadItems()
    End Sub
#End Region

#Region " Functions & Sub "

    Private Shared Sub loadItems()

        Monitor.Enter(mLock)
        ' Tracks whether this thread holds mLock, so Finally takes the monitor again only when
        ' it was released.
        Dim locked As Boolean = True
        Try
            If mLoading = True Then
                While mLoading
                    ' Wait releases mLock until a loader pulses, and the loop checks again because
                    ' the flag may still be set when the thread wakes.
                    Monitor.Wait(mLock, -1, True)
                End While

                ' Another thread loaded the items, so this call does not load them again
                ' unless a reload was requested meanwhile.
                If Not mDirty Then Exit Sub
            End If
            mLoading = True
            ' Cleared before the fetch, so a reload requested during the fetch sets it again and
            ' is not lost.
            mDirty = False
            Monitor.PulseAll(mLock)
            locked = False
            ' The database fetches run without holding mLock, so other threads can request reloads
            ' meanwhile.
            Monitor.Exit(mLock)


            mReqItems = RequestMasterDBLayer.getAllRequests(Nothing)
            mObsItems = ObservationMasterDBLayer.getAllObservations()


            Monitor.Enter(mLock)
            locked = True

            mLoading = False

        Catch ex As Exception
            ' Keep the items marked for reload after a failed load.
            mDirty = True
        Finally
            If Not locked Then
                Monitor.Enter(mLock)
                locked = True
            End If
            mLoading = False
            Monitor.PulseAll(mLock)
            Monitor.Exit(mLock)
        End Try
    End Sub

    Public Shared Function getInstance() As PathologyRequestItems

        If myInstance Is Nothing Then
            myInstance = New PathologyRequestItems()
        ElseIf mDirty Then
            loadItems()
        End If

        ' Waits for any load started by another thread, so the returned instance's collections are
        ' fully assigned.
        Monitor.Enter(mLock)
        Try
            If mLoading Then
                While mLoading
                    Monitor.Wait(mLock, -1, True)
                End While

            End If
        Catch ex As Exception

        Finally
            Monitor.PulseAll(mLock)
            Monitor.Exit(mLock)
        End Try
        Return myInstance
    End Function

    Public Shared Sub AsyncReload()

        mDirty = True

        Dim t As New Thread(AddressOf loadItems)
        t.Name = "Load pathology request items"
        t.IsBackground = True
        t.Priority = ThreadPriority.Lowest
        t.Start()

    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property ReqItems() As RequestsCollection
        Get
            Return mReqItems
        End Get
    End Property

    Public ReadOnly Property ObsItems() As ObservationsCollection
        Get
            Return mObsItems
        End Get
    End Property

#End Region

End Class
