Imports System.IO
Imports System.Linq
Imports Xunit

' The fee schedule, management fees (with their CSV file) and the inventory catalogue on a fresh
' database, through their DB layers as the settings screens call them.
<Collection("Database")>
Public Class FeesAndStockTests

    ''' <summary>
    ''' The shared database fixture, used to run SQL directly.
    ''' </summary>
    Private ReadOnly db As TestDatabase
    ''' <summary>
    ''' A counter shared by every test in this class, added to codes so they differ within a run.
    ''' </summary>
    Private Shared n As Integer = 0

    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    ''' <summary>
    ''' Inserts a service with a fee of 75.5 and returns its code: "F", the counter, then six
    ''' upper-case hex digits. The new ID is worked out inside the insert as the highest existing ID
    ''' plus 1, or 1 when the table is empty.
    ''' </summary>
    Private Function NewServiceItem(ByVal desc As String) As String
        n += 1
        Dim code As String = "F" & n & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpperInvariant()
        db.RunScript("insert into SERVICE_DETAIL (SERVICE_ID, SERVICE_CODE, SERVICE_H_BILL_DESC, SERVICE_STANDARD_FEE) " &
                     "values ((select coalesce(max(SERVICE_ID), 0) + 1 from SERVICE_DETAIL), '" & code & "', '" & desc & "', 75.5);")
        Return code
    End Function

    <Fact>
    Public Sub ManagementFeesAreReadFromTheirFileSavedAndWrittenBack()
        Dim code As String = NewServiceItem("Long consult")
        ' The service hashtable is looked up with the lower-cased code.
        Dim item As ServiceDetail = ServiceHashtable.getInstance().item(LCase(code))
        Assert.Equal(75.5D, item.StandardFee)
        Assert.Equal(75.5D, item.Costs.GetFee("SERVICE_STANDARD_FEE"))

        Dim file As String = Path.GetTempFileName()
        ' One line is for the new service and one is for a code that does not exist. ReadFromFile
        ' returns the code it could not match and adds only the known one.
        IO.File.WriteAllLines(file, New String() {code & ",12.5", "NOSUCHITEM,3"})
        Dim fees As New ManagementFeess
        Assert.Equal("NOSUCHITEM", fees.ReadFromFile(file))
        Assert.Equal(1, fees.Count)
        ' The name comes from the service description, "Long consult", and is compared in upper
        ' case.
        Assert.Equal("LONG CONSULT", UCase(fees(0).ServiceName))
        ManagementFeesDbLayer.Save(fees)

        Dim back = ManagementFeesDbLayer.GetByID(fees(0).ID)
        Assert.Equal(12.5D, back.ManagementFeePercent)
        Assert.Equal(code, back.ServiceCode)
        ' A second import of the same code updates the item already in the list.
        IO.File.WriteAllLines(file, New String() {code & ",20"})
        ' An empty return means every code in the file was matched.
        Assert.Equal("", fees.ReadFromFile(file))
        ManagementFeesDbLayer.Save(fees)
        Assert.Equal(20D, ManagementFeesDbLayer.GetByID(fees(0).ID).ManagementFeePercent)

        IO.File.Delete(file)
        fees.WriteToFile(file)
        ' The percent may be written with two decimals. Replacing ",20.00" with ",20" lets either
        ' form pass the check.
        Assert.Equal(code & ",20", IO.File.ReadAllLines(file)(0).Replace(",20.00", ",20"))
        IO.File.Delete(file)

        ManagementFeesDbLayer.delete(back)
        ' Once the fee is deleted, GetByID returns Nothing.
        Assert.Null(ManagementFeesDbLayer.GetByID(back.ID))
    End Sub

    <Fact>
    Public Sub AProvidersFeeArrangementIsSavedAndFoundByTheirCode()
        ' The counter gives a staff code that no other test uses in this run.
        n += 1
        Dim pf As New ManagementProviderFees
        pf.Staff = New StaffDetails
        pf.StaffCode = "PF" & n
        pf.StaffID = 7
        pf.IsPercent = True
        pf.Percent = 30
        pf.PcntType = ManagementProviderFees.PercentType.Receipts
        pf.FxType = ManagementProviderFees.FixedType.Monthly
        ManagementFeesDbLayer.SaveProviderFees(pf)
        ' IsNew is False after the first save, so later saves of this fee update its row.
        Assert.False(pf.IsNew)

        Dim back = ManagementFeesDbLayer.GetProviderFees("PF" & n)(0)
        Assert.Equal(30.0, back.Percent)
        Assert.True(back.IsPercent)
        Assert.Equal(ManagementProviderFees.PercentType.Receipts, back.PcntType)
        ' Changing the object that was read back and saving it updates the same row, which the
        ' first lookup result then shows.
        back.Percent = 35
        ManagementFeesDbLayer.SaveProviderFees(back)
        Assert.Equal(35.0, ManagementFeesDbLayer.GetProviderFees("PF" & n)(0).Percent)
    End Sub

    <Fact>
    Public Sub AManagementFeeMovedToAnotherServiceIsSavedAndItsFileRewrittenWhole()
        Dim other As String = NewServiceItem("Home visit")
        Dim fees As New ManagementFeess
        ' AddNew creates the fee inside the list, so saving the list saves the fee.
        Dim fee As ManagementFees = CType(fees.AddNew(), ManagementFees)
        fee.ServiceCode = NewServiceItem("Short consult")
        fee.ManagementFeePercent = 10
        ManagementFeesDbLayer.Save(fees)
        ' Pointing the saved fee at another service and saving again updates its existing row to
        ' the new service code.
        fee.ServiceCode = other
        ManagementFeesDbLayer.Save(fees)
        Assert.Equal(other, ManagementFeesDbLayer.GetByID(fee.ID).ServiceCode)

        Dim file As String = Path.GetTempFileName()
        ' The file starts with three old lines. After WriteToFile it holds one line, the single
        ' fee in the list, so the file is rewritten rather than added to.
        IO.File.WriteAllLines(file, New String() {"OLDCODE1,11.00", "OLDCODE2,12.00", "OLDCODE3,13.00"})
        fees.WriteToFile(file)
        Assert.Equal(1, IO.File.ReadAllLines(file).Length)
        IO.File.Delete(file)
        ManagementFeesDbLayer.delete(fee)
    End Sub

    <Fact>
    Public Sub AProvidersFeeEditedInAGridRowIsSaved()
        n += 1
        Dim pf As New ManagementProviderFees
        pf.Staff = New StaffDetails
        pf.StaffCode = "PG" & n
        pf.Percent = 30
        ManagementFeesDbLayer.SaveProviderFees(pf)
        Dim back = ManagementFeesDbLayer.GetProviderFees("PG" & n)(0)
        ' The BeginEdit and EndEdit cycle is the one a bound grid row runs. The change is
        ' committed before the save.
        back.BeginEdit()
        back.Percent = 40
        back.EndEdit()
        ManagementFeesDbLayer.SaveProviderFees(back)
        Assert.Equal(40.0, ManagementFeesDbLayer.GetProviderFees("PG" & n)(0).Percent)
    End Sub

    <Fact>
    Public Sub AnInventoryItemIsStockedUpdatedAndPutInAFavouriteSet()
        n += 1
        ' "S", the counter and five upper-case hex digits give a code that is unique within the
        ' run.
        Dim code As String = "S" & n & Guid.NewGuid().ToString("N").Substring(0, 5).ToUpperInvariant()
        Dim inv As New Inventory
        inv.Code = code
        inv.Name = "Gloves " & code
        inv.QOH = 5
        inv.ReOrderLvl = 2
        inv.CostPrice = 1.5D
        InventoryDBLayer.saveInventory(inv)
        Assert.False(inv.isNew)
        ' Saving puts "INV" in front of the code that was given, and later lookups by code use
        ' that prefixed form.
        Assert.Equal("INV" & code, inv.Code)

        Dim back As Inventory = InventoryDBLayer.getInventoryById(inv.InventoryID)
        Assert.Equal("INV" & code, back.Code)
        Assert.Equal(5, back.QOH)
        Assert.Equal(1.5D, back.CostPrice)
        Assert.Equal(inv.InventoryID, InventoryDBLayer.getInventoryByCode("INV" & code)(0).InventoryID)

        back.QOH = 3
        InventoryDBLayer.saveInventory(back)
        Assert.Equal(3, InventoryDBLayer.getInventoryById(inv.InventoryID).QOH)
        ' Found by name or by code, a counted item is saved over its own row.
        Dim byName As Inventory = InventoryDBLayer.getInventoryByName("Gloves " & code)(0)
        byName.QOH = 4
        InventoryDBLayer.saveInventory(byName)
        Dim byCode As Inventory = InventoryDBLayer.getInventoryByCode("INV" & code)(0)
        Assert.Equal(4, byCode.QOH)
        byCode.QOH = 6
        InventoryDBLayer.saveInventory(byCode)
        Assert.Equal(6, InventoryDBLayer.getInventoryById(inv.InventoryID).QOH)
        ' A second item with the same code is refused.
        Dim twin As New Inventory
        twin.Code = code
        ' The twin is given the same unprefixed code as the first item, and saving it throws with
        ' this message.
        Assert.Equal("Inventory Code already exists!", Assert.Throws(Of Exception)(Sub() InventoryDBLayer.saveInventory(twin)).Message)

        ' The favourite link is inserted directly, using 9000 plus the counter for both its own ID
        ' and the favourite ID, with a quantity of 4. The DB layer is then checked by reading it
        ' back.
        db.RunScript("insert into INVENTORY_FAVORITES (IF_ID, FAVORITE_ID, INVENTORY_ID, IF_QTY) values (" & (9000 + n) & ", " & (9000 + n) & ", " & inv.InventoryID & ", 4);")
        Dim fav = InventoryFavoriteDBLayer.getSavedInvByFavId(9000 + n)
        Assert.Equal(4, fav(0).QtyForFav)
        Assert.Equal(inv.InventoryID, fav(0).InventoryID)
    End Sub
End Class
