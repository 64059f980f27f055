Imports System.Linq
Imports GPC.Application.Common
Imports Xunit

' Bills, payments and banking on a fresh database: VoucherDBLayer, PaymentDBLayer and
' BankingDBLayer as the billing screens call them, against the procedures and triggers of
' db/schema/300_billing.sql and 500_banking.sql.
<Collection("Database")>
Public Class BillingTests

    Private Shared nextAppt As Integer = 900000

    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    Private Shared Function Line(ByVal code As String, ByVal charge As Decimal) As VoucherService
        Dim s As New VoucherService
        s.ServiceID = 1
        s.ItemNum = code
        s.ItemDesc = "Consult " & code
        s.ChargeAmount = charge
        Return s
    End Function

    ''' <summary>A new private bill for a new appointment, with the given line charges.</summary>
    Friend Shared Function NewBill(ByVal ParamArray charges() As Decimal) As Voucher
        Dim v As New Voucher
        nextAppt += 1
        v.AppointmentID = nextAppt
        v.PatientID = nextAppt
        v.ToID = nextAppt
        v.IndFamilyAgency = "I"
        v.PatientFamilyName = "Billtest"
        v.DateOfService = Date.Today
        Dim total As Decimal = 0
        For i As Integer = 0 To charges.Length - 1
            v.ServicesList.Add(Line("10" & i, charges(i)))
            total += charges(i)
        Next
        v.BillSubTotal = total
        v.BillTotal = total
        Return v
    End Function

    <Fact>
    Public Sub RaisingABillForAVisitStoresItWithItsLinesAndAnEditRewritesThem()
        Dim v = NewBill(50D, 30D)
        VoucherDBLayer.Save(v, False)

        Dim back = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(v.InvoiceNo, back.InvoiceNo)
        Assert.Equal(Date.Today, back.BillDate.Value)
        Assert.Equal(80D, back.BillTotal)
        Assert.Equal(2, back.Services.Count)
        Assert.Equal("101", back.ServicesList(1).ItemNum)
        Assert.Equal(30D, back.ServicesList(1).ChargeAmount)
        Assert.Equal(v.ID, VoucherDBLayer.GetByAppointmentID(v.AppointmentID.Value).Single().ID)

        ' An edit of the loaded bill takes a line out and changes the total.
        back.ServicesList.RemoveAt(0)
        back.BillTotal = 30D
        VoucherDBLayer.Save(back, False)
        Dim again = VoucherDBLayer.GetByID(v.ID.Value)
        Assert.Equal(30D, again.BillTotal)
        Assert.Equal(1, again.Services.Count)
        Assert.Equal("101", again.ServicesList(0).ItemNum)
    End Sub

    <Fact>
    Public Sub ASecondBillForTheSameVisitIsRefusedUnlessTheCheckIsSkipped()
        Dim v = NewBill(20D)
        VoucherDBLayer.Save(v, False)
        Dim dup = NewBill(20D)
        dup.AppointmentID = v.AppointmentID
        Dim ex = Assert.Throws(Of Exception)(Sub() VoucherDBLayer.Save(dup, False))
        Assert.Contains("Another bill", ex.Message)
        VoucherDBLayer.Save(dup, True)
        Assert.Equal(2, VoucherDBLayer.GetByAppointmentID(v.AppointmentID.Value).Count)
    End Sub
End Class
