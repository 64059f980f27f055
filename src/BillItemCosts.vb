' Keeps a fixed, bindable list of BillItemCost entries and offers lookups by display name, ID or
' database name. GetNewCosts builds the standard 32-entry layout. On its first call in the
' process, it also fills the shared ht table, which maps each trimmed, uppercased database name to
' its list position. SetFee and GetFee rely on that table, so they only address the right entries
' in lists that share this layout, such as those from GetNewCosts or cleaneclone. Each inserted
' item's PropertyChanged is forwarded as an ItemChanged list notification, and AddNew is refused.
Imports HWSCommon

Public Class BillItemCosts
    Inherits BindingListAdapter

    ''' <summary>
    ''' Private, so instances come only from GetNewCosts, cleaneclone and GetNewInstance; AllowAdd
    ''' is switched off alongside the throwing AddNew override.
    ''' </summary>
    Private Sub New()
        Me.AllowAdd = False
    End Sub
    ''' <summary>
    ''' Write-only: pushes the given flag to every item, and IsDirty is the way to read the combined
    ''' state.
    ''' </summary>
    Public WriteOnly Property SetDirty() As Boolean
        Set(ByVal value As Boolean)
            Dim b As BillItemCost
            For Each b In Me.List
                b.IsDirty = value
            Next
        End Set
    End Property
    
    ''' <summary>
    ''' True as soon as any item is dirty; an empty list reports False.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Dim b As BillItemCost
            For Each b In Me.List
                If b.IsDirty = True Then Return True
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Copies the structure but not the amounts: each new item gets the source's ID, database name
    ''' and display name, a zero Cost, and the same list order, so ht positions still match. IsDirty
    ''' is reset last because setting a non-empty CostName on a fresh item, whose name starts as
    ''' Nothing, marks it dirty.
    ''' </summary>
    Public Function cleaneclone() As BillItemCosts
        Dim ht As New BillItemCosts, bic As BillItemCost, newbic As BillItemCost
        For Each bic In Me.List
            newbic = New BillItemCost
            With bic
                newbic.Cost = 0
                newbic.CostDBName = .CostDBName
                newbic.CostName = .CostName
                newbic.ID = .ID
                newbic.IsDirty = False
            End With
            ht.Add(newbic)
        Next

        Return ht
    End Function
    
    ''' <summary>
    ''' Shared across all instances, this maps a trimmed, uppercased CostDBName to the list position
    ''' GetNewCosts gives it, e.g. "SERVICE_D_CUSTOM1" to 16. It stays Nothing until GetNewCosts
    ''' first runs.
    ''' </summary>
    Private Shared ht As Hashtable
    ''' <summary>
    ''' Builds a fresh list of 32 zero-cost entries in a fixed order. Positions do not follow IDs:
    ''' position 4 holds ID 51, position 7 holds ID 8 and position 15 holds ID 30, so GetItem(id)
    ''' has to search rather than index.
    ''' </summary>
    Public Shared Function GetNewCosts() As BillItemCosts
        Dim retval As New BillItemCosts
        Dim bic As BillItemCost
        Dim i As Integer
        Dim j As Integer
        Dim refill As Boolean = False
        j = 0
        ' ht is filled only on the first call, and j counts entries so each key gets its position
        ' in retval. Adding, removing or reordering entries changes these positions for SetFee and
        ' GetFee. Hashtable.Add throws on a repeated key, so every database name must stay
        ' distinct after trimming and uppercasing.
        If ht Is Nothing Then
            ht = New Hashtable
            refill = True
        End If

        bic = New BillItemCost
        bic.ID = 0
        bic.CostDBName = "SERVICE_COST_DEFAULT"
        bic.Cost = 0
        ' Display names pass through the CostName setter, so they are stored uppercased, e.g.
        ' "DEFAULT FEE".
        bic.CostName = "Default Fee"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 1
        bic.CostDBName = "SERVICE_SCHEDULE_FEE"
        bic.Cost = 0
        bic.CostName = "Schedule Fee"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 2
        bic.CostDBName = "SERVICE_M_BENEFIT_FEE85"
        bic.Cost = 0
        bic.CostName = "Rebate 85"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 3
        bic.CostDBName = "SERVICE_M_BENEFIT_FEE75"
        bic.Cost = 0
        bic.CostName = "Rebate 75"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 51
        bic.CostDBName = "SERVICE_M_BENEFIT_FEE100"
        bic.Cost = 0
        bic.CostName = "Rebate 100"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 4
        bic.CostDBName = "SERVICE_D_D_V_A_FEE"
        bic.Cost = 0
        bic.CostName = "Veteran Fee"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 5
        bic.CostDBName = "SERVICE_D_L_M_O_FEE"
        bic.Cost = 0
        bic.CostName = "LMO Fee"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 8
        bic.CostDBName = "SERVICE_D_L_M_O_RURAL_FEE"
        bic.Cost = 0
        bic.CostName = "LMO Rural Fee"
        retval.Add(bic)
        If refill Then
            ht.Add(UCase(Trim$(bic.CostDBName)), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 6
        bic.CostDBName = "SERVICE_D_D_V_A_IN_HOSPITAL"
        bic.Cost = 0
        bic.CostName = "Veteran In Hospital"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 7
        bic.CostDBName = "SERVICE_D_D_V_A_OUT_HOSPITAL"
        bic.Cost = 0
        bic.CostName = "Veteran Out Hospital"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 9
        bic.CostDBName = "SERVICE_AMA_FEE"
        bic.Cost = 0
        bic.CostName = "AMA Fee"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 10
        bic.CostDBName = "SERVICE_DISCOUNT_FEE"
        bic.Cost = 0
        bic.CostName = "Discount Fee"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 11
        bic.CostDBName = "SERVICE_HCC_FEE"
        bic.Cost = 0
        bic.CostName = "HCC Fee"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 12
        bic.CostDBName = "SERVICE_PENSION_FEE"
        bic.Cost = 0
        bic.CostName = "Pension Fee"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 13
        bic.CostDBName = "SERVICE_STANDARD_FEE"
        bic.Cost = 0
        bic.CostName = "Standard Fee"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 30
        bic.CostDBName = "SERVICE_REPORT_FEE"
        bic.Cost = 0
        bic.CostName = "Report Fee"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 14
        ' The custom database names begin with a space, and the stored CostDBName keeps it while
        ' the ht key is trimmed; SetFee and GetFee trim their argument, so either spelling finds
        ' the entry.
        bic.CostDBName = " SERVICE_D_CUSTOM1"
        bic.Cost = 0
        bic.CostName = "Custom1"
        ' When FeeTypes is set, the custom entries take their display names from FeeTypes(16)
        ' onward, one per entry, so CUSTOM1 to CUSTOM15 read FeeTypes(16) through FeeTypes(30).
        ' Otherwise they keep "Custom1", "Custom2" and so on.
        i = 16
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 15
        bic.CostDBName = " SERVICE_D_CUSTOM2"
        bic.Cost = 0
        bic.CostName = "Custom2"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 16
        bic.CostDBName = " SERVICE_D_CUSTOM3"
        bic.Cost = 0
        bic.CostName = "Custom3"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 17
        bic.CostDBName = " SERVICE_D_CUSTOM4"
        bic.Cost = 0
        bic.CostName = "Custom4"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 18
        bic.CostDBName = " SERVICE_D_CUSTOM5"
        bic.Cost = 0
        bic.CostName = "Custom5"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 19
        bic.CostDBName = " SERVICE_D_CUSTOM6"
        bic.Cost = 0
        bic.CostName = "Custom6"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 20
        bic.CostDBName = " SERVICE_D_CUSTOM7"
        bic.Cost = 0
        bic.CostName = "Custom7"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 21
        bic.CostDBName = " SERVICE_D_CUSTOM8"
        bic.Cost = 0
        bic.CostName = "Custom8"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 22
        bic.CostDBName = " SERVICE_D_CUSTOM9"
        bic.Cost = 0
        bic.CostName = "Custom9"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 23
        bic.CostDBName = " SERVICE_D_CUSTOM10"
        bic.Cost = 0
        bic.CostName = "Custom10"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 24
        bic.CostDBName = " SERVICE_D_CUSTOM11"
        bic.Cost = 0
        bic.CostName = "Custom11"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 25
        bic.CostDBName = " SERVICE_D_CUSTOM12"
        bic.Cost = 0
        bic.CostName = "Custom12"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 26
        bic.CostDBName = " SERVICE_D_CUSTOM13"
        bic.Cost = 0
        bic.CostName = "Custom13"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 27
        bic.CostDBName = " SERVICE_D_CUSTOM14"
        bic.Cost = 0
        bic.CostName = "Custom14"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 28
        bic.CostDBName = " SERVICE_D_CUSTOM15"
        bic.Cost = 0
        bic.CostName = "Custom15"
        If (FeeTypes IsNot Nothing) Then
            bic.CostName = FeeTypes(i).CostName
            i = i + 1
        End If
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        bic = New BillItemCost
        bic.ID = 29
        ' This last entry sits at position 31, after the fifteen custom slots at positions 16 to
        ' 30.
        bic.CostDBName = "SERVICE_D_WORKCOVER"
        bic.Cost = 0
        bic.CostName = "WorkCover"
        retval.Add(bic)
        If refill Then
            ht.Add((UCase(Trim$(bic.CostDBName))), j)
            j = j + 1
        End If

        Return retval
    End Function

    ''' <summary>
    ''' Typed indexer over the base list by position, not by ID.
    ''' </summary>
    Default Public Shadows Property Item(ByVal index As Integer) As BillItemCost
        Get
            Return Me.List(index)
        End Get
        Set(ByVal Value As BillItemCost)
            Me.List(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Friend factory that gives code in this assembly an empty list, since the constructor is
    ''' private.
    ''' </summary>
    Friend Shared Function GetNewInstance() As BillItemCosts
        Return New BillItemCosts
    End Function
    Public Sub Add(ByVal item As BillItemCost)
        Me.List.Add(item)
    End Sub

    ''' <summary>
    ''' Linear, case-insensitive match on the display name; the first match wins, and Nothing is
    ''' returned if there is none.
    ''' </summary>
    Public Function GetItem(ByVal costname As String) As BillItemCost
        Dim bic As BillItemCost
        For Each bic In Me.List
            If StrComp(bic.CostName, costname, CompareMethod.Text) = 0 Then Return bic
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' A linear search on ID is needed because IDs are not positions; GetItem(4) returns the
    ''' Veteran Fee entry at position 5, and Nothing is returned if no entry has the ID.
    ''' </summary>
    Public Function GetItem(ByVal id As Integer) As BillItemCost
        Dim bic As BillItemCost
        For Each bic In Me.List
            If bic.ID = id Then Return bic
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Needs ht to have been filled by a GetNewCosts call. It looks up the position from the
    ''' trimmed, uppercased name (e.g. "service_hcc_fee" gives 12) and sets that item's Cost, which
    ''' raises ItemChanged; an unknown name is skipped silently.
    ''' </summary>
    Public Sub SetFee(ByVal costdbname As String, ByVal fee As Decimal)
        Dim o As BillItemCost
        Dim pos As Object = ht.Item(Trim$(UCase$(costdbname)))
        If pos Is Nothing Then Exit Sub
        o = Me.List(CInt(pos))
        o.Cost = fee
    End Sub
    ''' <summary>
    ''' Same lookup as SetFee, but a name missing from ht is not skipped: ht returns Nothing, CInt
    ''' turns it into 0, and the cost at position 0 is returned. The result is rounded to 2 places
    ''' by the Cost getter.
    ''' </summary>
    Public Function GetFee(ByVal costdbname As String) As Decimal
        Dim o As BillItemCost
        o = Me.List(CInt(ht.Item(Trim$(UCase$(costdbname)))))
        Return o.Cost
    End Function

    ''' <summary>
    ''' Matches by display name, so it finds this list's counterpart of an item from another list,
    ''' such as a clone.
    ''' </summary>
    Public Function GetItem(ByVal cost As BillItemCost) As BillItemCost
        Return GetItem(cost.CostName)
    End Function

    ''' <summary>
    ''' Overridden to throw, so entries enter only through Add.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Throw New NotSupportedException("Add New Is Not Supported")
    End Function

    ''' <summary>
    ''' Wires the item's PropertyChanged before calling the base handler, so edits to the item raise
    ''' ItemChanged on this list. The value is converted to BillItemCost, so inserting another type
    ''' fails with an InvalidCastException here.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addHandlers(value)
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Unhooks the handler after the base handler runs, so a removed item no longer raises
    ''' ItemChanged for this list.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnRemoveComplete(index, value)
        removeHandlers(value)
    End Sub

    Private Sub addHandlers(ByVal bic As BillItemCost)
        AddHandler bic.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal bic As BillItemCost)
        RemoveHandler bic.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' Turns an item's property change into an ItemChanged event at the item's current index, found
    ''' by a linear IndexOf; for example, setting Cost on "Rebate 85" in a GetNewCosts list reports
    ''' index 2.
    ''' </summary>
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)

        OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))

    End Sub
End Class
