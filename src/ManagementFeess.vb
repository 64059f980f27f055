' Keeps a bindable list of ManagementFees entries, tracks whether anything has changed, and saves
' to or loads from a plain text file of "code,percent" lines. Items join through Add, AddNew or
' the List. OnInsertComplete then subscribes to each item's PropertyChanged and RemoveMe events,
' and OnRemoveComplete drops those subscriptions. As a result, an item edit surfaces as an
' ItemChanged list notification, and a RemoveMe request takes the item out. Each notification
' raised through OnListChanged sets the shared dirty flag; clearDirty resets it, and
' IsDirtyChanged fires only when the flag actually flips. ReadFromFile merges file lines into the
' existing entries rather than replacing them.
Imports HWSCommon
Imports HWSCommon.BindingListAdapter
Imports HWSCommon.ObjectX

Public Class ManagementFeess
    Inherits HWSCommon.BindingListAdapter

#Region " Public Overloads Function AddNew() As Object "
    ''' <summary>
    ''' Creates a blank entry and adds it through Add, so the insert hook wires its events before
    ''' the item is returned.
    ''' </summary>
    Public Overloads Overrides Function AddNew() As Object
        Dim item As ManagementFees = New ManagementFees
        Add(item)
        Return item
    End Function

#End Region
#Region " Public Default Property Item(ByVal index As Integer) As ManagementFees "
    Default Public Property Item(ByVal index As Integer) As ManagementFees

        Get
            Return DirectCast(List(index), ManagementFees)
        End Get
        Set(ByVal Value As ManagementFees)
            List(index) = Value
        End Set

    End Property

#End Region
#Region " Public Sub Remove(ByVal item As ManagementFees) "
    ''' <summary>
    ''' Shadows the base Remove to take a typed item; removing through List leads to
    ''' OnRemoveComplete, which detaches the item's handlers.
    ''' </summary>
    Public Shadows Sub Remove(ByVal item As ManagementFees)
        MyBase.List.Remove(item)
    End Sub

#End Region
#Region " Public Sub Add(ByVal item As ManagementFees) "
    Public Sub Add(ByVal item As ManagementFees)
        List.Add(item)
    End Sub

#End Region

#Region " Private Sub addHandlers(ByVal item As ManagementFees) "
    Private Sub addHandlers(ByVal item As ManagementFees)
        ' Both subscriptions are undone in removeHandlers with the same delegates; otherwise a
        ' removed item would still call into this list and keep it referenced.
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

#End Region
#Region " Private Sub removeHandlers(ByVal item As ManagementFees) "
    Private Sub removeHandlers(ByVal item As ManagementFees)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub
#End Region

#Region " IsDirty Changed Event "
    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

#End Region
#Region " Property  IsDirty As Object - IsDirty set or reset in setIsDirty Method "
    Private mvarIsDirty As Boolean = False
    ''' <summary>
    ''' Typed as Object but returns the Boolean flag, which changes only through setIsDirty.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Object
        Get
            Return mvarIsDirty
        End Get
    End Property
#End Region
#Region " Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As System.EventArgs) "
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs when an item raises RemoveMe; the sender must be a ManagementFees or DirectCast
        ' throws.
        Me.Remove(DirectCast(sender, ManagementFees))
    End Sub
#End Region
    'Propagates the PropertyChanged event from the child to the list
#Region " Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) "
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The changed item's position is looked up on each event, since inserts and removals shift
        ' indexes.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
        ' OnListChanged has already set the flag by this point, so this call finds it unchanged
        ' and returns without raising IsDirtyChanged.
        setIsDirty(True)
    End Sub
    Public Sub setIsDirty(ByVal dirty As Boolean)
        ' Keeps IsDirtyChanged to real transitions: setting True twice in a row raises it once.
        If mvarIsDirty = dirty Then Exit Sub
        mvarIsDirty = dirty
        OnIsDirtyChanged(System.EventArgs.Empty)
    End Sub
    Public Sub clearDirty()
        setIsDirty(False)
    End Sub
#End Region
#Region " Protected Overloads Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object) "
    Protected Overloads Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached after the insert completes, so every item that enters the list
        ' reports its edits, whichever Add path it came through.
        Me.addHandlers(DirectCast(value, ManagementFees))
        MyBase.OnInsertComplete(index, value)
    End Sub
#End Region
#Region " Protected Overloads Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object) "
    Protected Overloads Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        Me.removeHandlers(DirectCast(value, ManagementFees))
        MyBase.OnRemoveComplete(index, value)
    End Sub
#End Region
#Region " Protected Overrides Sub OnListChanged(ByVal e As ListChangedEventArgs) "
    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        ' Marking dirty after the base call means listeners see ListChanged before IsDirtyChanged.
        setIsDirty(True)
    End Sub
#End Region

    Public Sub WriteToFile(ByVal filename As String)
        Try
            ' FileMode.Create overwrites an existing file, and FileShare.None keeps other openers
            ' out while writing.
            Dim out As IO.FileStream = GetFilestream(filename, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None, 3, 500, True, True)
            Dim w As New IO.StreamWriter(out)
            Dim itm As ManagementFees
            Try
            For Each itm In List
                ' Writes one line per entry in list order, for example code X1 with 12.5 gives
                ' "X1,12.5", which is the two-field shape ReadFromFile expects.
                w.WriteLine(itm.ServiceCode & "," & itm.ManagementFeePercent)
            Next
            w.Flush()
            Finally
            ' Close errors are swallowed so they cannot replace an exception thrown by the writing
            ' loop.
            Try
                w.Close()
                out.Close()
            Catch ex As Exception

            End Try
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Matches codes after trimming, ignoring case, and updates only the first match. Returns True
    ''' once a match is updated. Returns False when nothing matches, or when the percent fails to
    ''' convert; the old value then stays.
    ''' </summary>
    Private Function UpdateItem(ByVal code As String, ByVal percent As String) As Boolean
        For i As Integer = 0 To List.Count - 1
            Dim item As ManagementFees = CType(List.Item(i), ManagementFees)
            If UCase(Trim(item.ServiceCode)) = UCase(Trim(code)) Then
                ' Set before converting, so a match whose percent fails CDec turns the result back
                ' to False. ReadFromFile then tries to add that code as a new entry, where CDec
                ' fails again and the code is reported.
                UpdateItem = True
                Try
                    Dim pct As Decimal = CDec(percent)
                    item.BeginEdit()
                    item.ManagementFeePercent = pct
                    item.EndEdit()
                Catch ex As Exception
                    UpdateItem = False
                End Try
                ' Only the first match is updated; later entries with the same code keep their
                ' values.
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the codes it could not load, comma-joined; an empty string means every usable line
    ''' was applied.
    ''' </summary>
    Public Function ReadFromFile(ByVal filename As String) As String
        ReadFromFile = ""
        Dim mgtfees As ManagementFees
        If IO.File.Exists(filename) Then
            Dim out As IO.FileStream = GetFilestream(filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 3, 500, False, False)
            Dim r As New IO.StreamReader(out)
            Try
            Dim line As String = r.ReadLine()

            While Not line Is Nothing
                line = Trim(line)
                If Trim(line) <> "" Then
                    Dim items() As String = line.Split(",")
                    ' Lines without exactly one comma are skipped without being reported; for
                    ' example "A1,5,x" splits into three fields.
                    If items.Length = 2 Then
                        items(1) = Trim(items(1))
                        ' An existing entry is updated in place; only codes that were not applied
                        ' go on to be created.
                        If Not UpdateItem(items(0), items(1)) Then
                            mgtfees = New ManagementFees()
                            ' A new entry is created only for a code the service lookup finds;
                            ' unknown codes are reported instead.
                            Dim SvcDetail As ServiceDetail = ServiceDetailDBLayer.GetByCode(items(0))
                            If SvcDetail IsNot Nothing Then
                                mgtfees.BeginEdit()
                                ' The code is stored as read, so a space before the comma stays
                                ' part of it, while matching in UpdateItem ignores it.
                                mgtfees.ServiceCode = items(0)
                                Try
                                    mgtfees.ManagementFeePercent = CDec(items(1))
                                    mgtfees.EndEdit()
                                    ' Adding through List lets OnInsertComplete wire the new
                                    ' entry's handlers.
                                    List.Add(mgtfees)
                                Catch ex As Exception
                                    ReadFromFile &= items(0) & ","
                                End Try
                            Else
                                ReadFromFile &= items(0) & ","
                            End If
                        End If

                    End If
                End If
                line = r.ReadLine()
            End While
            Finally
                r.Close()
            End Try
        Else
            Throw New Exception("File not found")
        End If
        ' Drops the separator left after the last code, so "A1,B2," becomes "A1,B2".
        ReadFromFile = ReadFromFile.TrimEnd(New Char() {",", " "})
    End Function
End Class
