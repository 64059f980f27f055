' Saves and loads bill payments, builds the per-doctor payment summary report, and turns search
' conditions into PAYMENT queries. Methods that open their own connection borrow a handler from
' DBPoolHandlerFactory and return it through freeDBHandler on both the success and the failure
' path. getPayView is the exception: it passes its open reader and handler to the caller. Saving
' sends a Payment and then its BillItemPay allocations through stored procedures on one handler.
' The loaders map rows through setPayment and setItemPay and clear the new and dirty flags, so
' loaded objects report no pending changes. The class also implements ISearchableObject,
' describing the PAYMENT table and its relations to a generic search and report engine.
Imports HWSCommon
Imports SearchObject
Imports GPC.Application.Common

''' <summary>
''' All data access is in Shared members; the instance members exist only to implement
''' ISearchableObject, so an instance is needed only by the search engine.
''' </summary>
Public Class PaymentDBLayer
    Implements ISearchableObject

    '##ModelId=4564E64F0271
    Enum PaymentSearchFields
        ''' <summary>
        ''' ReceiptNo is the only member, so search(condition()) recognises a single kind of
        ''' condition; the Select Case in search matches on this explicit value of 1.
        ''' </summary>
        ReceiptNo = 1
    End Enum

    '##ModelId=4564E64F02AF
    Public Class PaymentSearchCondition
        '##ModelId=4564E64F02B0
        Public type As PaymentSearchFields
        '##ModelId=4564E64F02BE
        Public value As String

        ''' <summary>
        ''' Pairs a field selector with its text. search may rewrite value in place, changing * to
        ''' %, so a caller that reuses the same condition object will see the altered text
        ''' afterwards.
        ''' </summary>
        Public Sub New(ByVal type As PaymentSearchFields, ByVal value As String)
            Me.type = type
            Me.value = value
        End Sub
    End Class

#Region " Reports Parts "

#Region "Itemized Payment Report"

    '##ModelId=4564E65001A6
    Public Shared Function getWriteoffAmount(ByVal billID As Integer)
        ' The function is declared without a return type, so callers receive an Object that holds
        ' the rounded Decimal. The sum covers every payment row of the bill. A failure is only
        ' traced, never rethrown, so the result is then 0, because writeoffAmount keeps its
        ' default.
        Dim writeoffAmount As Decimal
        Dim objHdlr As HWSCommon.IDBHandler = Nothing
        Dim strCmd As String = "select sum(payment.PAYMENT_WRITTEN_OFF_AMOUNT) from payment where payment.BILL_ID = " & billID
        Try
            objHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            Dim objReader As IDataReader = objHdlr.executeQry(strCmd)

            ' SUM yields a single row even when the bill has no payments; how that value converts
            ' is left to DBToSng. The result is rounded to two places at the end with
            ' Decimal.Round's default banker's rounding, so 12.345 becomes 12.34 and 12.355
            ' becomes 12.36.
            If objReader.Read() Then
                writeoffAmount = DBFunction.DBToSng(objReader, 0, True)
            End If
            ' The handler goes back to the pool with the same flag on both paths. The exception is
            ' swallowed here, unlike in the other readers in this class.
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: getWriteoffAmount " & ex.Message)
            Debug.WriteLine(ex.Message)
        End Try

        Return Decimal.Round(writeoffAmount, 2)

    End Function

#End Region

#Region "Summary"

    '##ModelId=4564E65100E6
    Public Shared Function getPaymentReportSummary(ByVal doctors As Collection, ByVal startdate As Date, ByVal enddate As Date, Optional ByVal MakeTotal As Boolean = True) As DataTable
        ' Deleted billable staff are fetched before anything else, so payments taken by staff who
        ' have since been deleted can still be reported next to the doctors passed in.
        Dim staffDetailsCollectionForDeleted As Microsoft.VisualBasic.Collection = StaffFactory.getAllDeletedBillableCollOfStaffDetails
        Dim i As Integer
        Dim AllDt As DataTable = New DataTable("PAYMENTSUMMARY")
        ' Columns are created only when there is at least one doctor or one deleted staff member.
        ' Otherwise the table is returned with no columns and no rows, which the totals step below
        ' checks for.
        If doctors.Count > 0 OrElse (Not staffDetailsCollectionForDeleted Is Nothing AndAlso staffDetailsCollectionForDeleted.Count > 0) Then
            AllDt.Columns.Add("DOCTOR", Type.GetType("System.String"))
            AllDt.Columns.Add("CASH", Type.GetType("System.Double"))
            AllDt.Columns.Add("EFTPOS", Type.GetType("System.Double"))
            AllDt.Columns.Add("CHEQUE", Type.GetType("System.Double"))
            AllDt.Columns.Add("CREDITCARD", Type.GetType("System.Double"))
            AllDt.Columns.Add("ONLINE", Type.GetType("System.Double"))
            AllDt.Columns.Add("OTHER", Type.GetType("System.Double"))
            AllDt.Columns.Add("GST", Type.GetType("System.Double"))
            AllDt.Columns.Add("AMOUNT", Type.GetType("System.Double"))

            ' first method
            For i = 1 To doctors.Count
                ' One query per doctor sums each tender column from payment_report_new over the
                ' inclusive date range and leaves out rows whose WRITTENAMT is nonzero. The
                ' escaped slashes in MM\/dd\/yyyy keep a literal / whatever date separator the
                ' current culture uses.
                Dim command As String = "select staffcode, sum(cash) as cash , sum(eftpos) as eftpos , sum(chequetotal) as cheque , sum(creditcard) as creditcard,sum(onlineamt) as online,sum(otheramt) as other, sum(gst) as gst ,  sum(amount) as amount" & _
                                         " from payment_report_new" & _
                                        " where paymentdate >= '" & startdate.ToString("MM\/dd\/yyyy") & _
                                        "' and paymentdate <= '" & enddate.ToString("MM\/dd\/yyyy") & _
                                        "' and  WRITTENAMT = 0 "

                ' Filtering on one staff code and grouping by it gives at most one row. A doctor
                ' with no payments in range returns an empty table and gets no line in the
                ' summary.
                command &= " and staffcode = " & DBFunction.StringToDB(doctors(i)) & _
                            " group by  staffcode"

                Dim dt As DataTable = getData(command)

                ' Values are copied by position. The SELECT list must therefore stay in the order
                ' staffcode, cash, eftpos, cheque, creditcard, online, other, gst, amount, to line
                ' up with the DOCTOR through AMOUNT columns added above.
                If dt.Rows.Count = 1 Then

                    Dim row2 As DataRow = dt.Rows(0)
                    Dim row As DataRow = AllDt.NewRow
                    row.BeginEdit()
                    row.Item(0) = row2.Item(0)
                    row.Item(1) = row2.Item(1)
                    row.Item(2) = row2.Item(2)
                    row.Item(3) = row2.Item(3)
                    row.Item(4) = row2.Item(4)
                    row.Item(5) = row2.Item(5)
                    row.Item(6) = row2.Item(6)
                    row.Item(7) = row2.Item(7)
                    row.Item(8) = row2.Item(8)
                    row.EndEdit()
                    AllDt.Rows.Add(row)
                End If

            Next

            ' For Deleted Staff
            If staffDetailsCollectionForDeleted IsNot Nothing Then
                ' The same query runs once per deleted staff member. The staff code comes from
                ' each StaffDetails Key instead of from an entry of doctors.
                For i = 1 To staffDetailsCollectionForDeleted.Count
                    Dim sqlStmt As String = "select staffcode, sum(cash) as cash , sum(eftpos) as eftpos , sum(chequetotal) as cheque , sum(creditcard) as creditcard,sum(onlineamt) as online,sum(otheramt) as other, sum(gst) as gst ,  sum(amount) as amount" & _
                                             " from payment_report_new" & _
                                            " where paymentdate >= '" & startdate.ToString("MM\/dd\/yyyy") & _
                                            "' and paymentdate <= '" & enddate.ToString("MM\/dd\/yyyy") & _
                                            "' and  WRITTENAMT = 0 "

                    ' DirectCast assumes every item in the deleted-staff collection is a
                    ' StaffDetails; any other type throws InvalidCastException and ends the
                    ' report.
                    sqlStmt &= " and staffcode = " & DBFunction.StringToDB(DirectCast(staffDetailsCollectionForDeleted(i), StaffDetails).Key) & _
                                " group by  staffcode"

                    Dim dt As DataTable = getData(sqlStmt)

                    If dt.Rows.Count = 1 Then
                        Dim row2 As DataRow = dt.Rows(0)
                        ' A deleted staff member gets a line only if at least one of the eight
                        ' summed columns is above zero. For example, cash 0 and amount -5 with
                        ' every other column 0 is skipped. Active doctors are added even when all
                        ' their sums are zero.
                        If DBFunction.DBToNum(row2.Item(1)) <= 0 AndAlso DBFunction.DBToNum(row2.Item(2)) <= 0 AndAlso DBFunction.DBToNum(row2.Item(3)) <= 0 AndAlso DBFunction.DBToNum(row2.Item(4)) <= 0 AndAlso DBFunction.DBToNum(row2.Item(5)) <= 0 AndAlso DBFunction.DBToNum(row2.Item(6)) <= 0 AndAlso DBFunction.DBToNum(row2.Item(7)) <= 0 AndAlso DBFunction.DBToNum(row2.Item(8)) <= 0 Then
                            Continue For
                        End If
                        Dim row As DataRow = AllDt.NewRow
                        row.BeginEdit()
                        row.Item(0) = row2.Item(0)
                        row.Item(1) = row2.Item(1)
                        row.Item(2) = row2.Item(2)
                        row.Item(3) = row2.Item(3)
                        row.Item(4) = row2.Item(4)
                        row.Item(5) = row2.Item(5)
                        row.Item(6) = row2.Item(6)
                        row.Item(7) = row2.Item(7)
                        row.Item(8) = row2.Item(8)
                        row.EndEdit()
                        AllDt.Rows.Add(row)
                    End If
                Next i
            End If


        End If
        ' The totals row has an empty DOCTOR and is always the last row. It follows the active
        ' doctors in collection order and then the deleted staff. Totals are summed as Decimal and
        ' stored in the Double columns. A table without columns (no one to report) gets none.
        If MakeTotal AndAlso AllDt.Columns.Count > 0 Then
            ' The totals add up every row already in the table, active doctors and deleted staff
            ' alike; rows with cash 100 and 50.25, for example, give a totals cash of 150.25.
            Dim TotalCash As Decimal = 0
            Dim TotalEFTPos As Decimal = 0
            Dim TotalCheque As Decimal = 0
            Dim TotalCC As Decimal = 0
            Dim TotalWrittenOff As Decimal = 0
            Dim TotalOnl As Decimal = 0
            Dim TotalOT As Decimal = 0
            Dim TotalAmount As Decimal = 0
            Dim TotalGST As Decimal = 0
            ' Columns are read by position 1 to 8 and skip DOCTOR, so the order here has to match
            ' the column order defined above.
            For Each vRow As DataRow In AllDt.Rows
                TotalCash += DBFunction.DBToSng(vRow(1), True)
                TotalEFTPos += DBFunction.DBToSng(vRow(2), True)
                TotalCheque += DBFunction.DBToSng(vRow(3), True)
                TotalCC += DBFunction.DBToSng(vRow(4), True)
                TotalOnl += DBFunction.DBToSng(vRow(5), True)
                TotalOT += DBFunction.DBToSng(vRow(6), True)
                TotalGST += DBFunction.DBToSng(vRow(7), True)
                TotalAmount += DBFunction.DBToSng(vRow(8), True)
            Next
            Dim row3 As DataRow = AllDt.NewRow
            row3.BeginEdit()
            row3.Item(0) = ""
            row3.Item(1) = TotalCash
            row3.Item(2) = TotalEFTPos
            row3.Item(3) = TotalCheque
            row3.Item(4) = TotalCC
            row3.Item(5) = TotalOnl
            row3.Item(6) = TotalOT
            row3.Item(7) = TotalGST
            row3.Item(8) = TotalAmount
            row3.EndEdit()
            AllDt.Rows.Add(row3)
        End If

        Return AllDt
    End Function

    'call by other function

    Private Shared Function getData(ByVal cmd As String) As DataTable
        ' Runs a query into a DataTable on a pooled handler. Any failure is traced and replaced by
        ' a generic exception, so getPaymentReportSummary stops at the first failing query instead
        ' of skipping that doctor.
        Dim dt As New DataTable
        Dim handler As IDBHandler = Nothing
        Try
            handler = DBPoolHandlerFactory.getInstance().getNewHandler
            dt = handler.getDataTable(cmd)
            DBPoolHandlerFactory.getInstance().freeDBHandler(handler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(handler, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: getdata " & ex.Message)
            Throw New Exception("Could not retrieve Reports Data! (PaymentDBLayer)")
        End Try
        Return dt
    End Function

#End Region

#End Region

    ''' <summary>
    ''' On success the handler is not freed. It leaves inside the ReaderHdlr together with the
    ''' still-open reader, and the caller must release it after reading. The payment id is compared
    ''' as quoted text.
    ''' </summary>
    Public Shared Function getPayView(ByVal id As Integer) As ReaderHdlr
        Dim strCmd As String = "SELECT * FROM PAYMENTPRINT1 WHERE  PAYMENTPRINT1.PAYMENTID = '" & id & _
                         "'"

        Dim objHdlr As HWSCommon.IDBHandler = Nothing
        Dim objReader As IDataReader
        Dim dr As ReaderHdlr
        Try
            objHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            objReader = objHdlr.executeQry(strCmd)
        Catch ex As Exception
            ' Only the failure path returns the handler here, with True, the flag the write paths
            ' also pass on error.
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: Save " & ex.Message)
            Throw New Exception(ex.Message)
        End Try
        ' The reader and the handler that produced it travel together, so the caller can free the
        ' same handler the reader depends on.
        dr = New ReaderHdlr
        dr.Reader = objReader
        dr.Hdlr = objHdlr
        Return dr

    End Function

    '##ModelId=4564E650027C
    Public Shared Function Save(ByVal pays As Payments) As Boolean
        ' Every payment is saved on one shared handler. Save(Payment) therefore receives a handler
        ' and leaves releasing it to this method. The first failure stops the loop.
        Dim objHdlr As IDBHandler = Nothing
        Try
            objHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            For Each vPay As Payment In pays
                Save(vPay, objHdlr)
            Next
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
            Return True
        Catch ex As Exception
            ' The handler is released with True and the original exception is rethrown. Payments
            ' already written by earlier iterations are not revisited here.
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, True)
            Throw ex
        End Try
    End Function

    '##ModelId=4564E650031B
    Public Shared Function Save(ByVal pay As Payment, Optional ByVal newHdlr As IDBHandler = Nothing) As Boolean
        ' A Nothing payment returns the Boolean default, False, without touching the database.
        If pay Is Nothing Then
            Exit Function
        End If

        ' isStandalone turns False only when this method borrows the handler itself, and only then
        ' does it release the handler. A handler passed in by the caller stays open for the caller
        ' to free.
        Dim isStandalone As Boolean = True
        Dim ret As Boolean = False

        Dim vReader As IDataReader
        Dim strCmd As String

        Try

            If newHdlr Is Nothing Then
                isStandalone = False
                newHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            End If

            ' An existing payment first loses all of its bill_item_payment rows. The ItemPays
            ' saved further down then replace the stored allocations instead of adding to them.
            If Not pay.IsNew Then
                strCmd = "Delete  from bill_item_payment where payment_id = " & pay.PaymentID
                newHdlr.executeCmd(strCmd)
                ' PAYMENT_UPDATE takes its arguments by position, so this order must match the
                ' procedure's parameter list. After the ID it uses the same sequence as the
                ' PAYMENT_INSERT call below. The receive time sent is the machine's current clock
                ' time, not a stored value.
                strCmd = "select * from PAYMENT_UPDATE("
                strCmd += pay.PaymentID & ","
                strCmd += pay.PaymentSequence & ","
                strCmd += DBFunction.DateToDB(pay.PaymentRcvdDate) & ","
                strCmd += DBFunction.StringToDB(Now.ToString("HH:mm:ss"), throwex:=False) & ","
                strCmd += pay.PaymentAmount & ","
                ''Not relevant as we only want to persist the 3 modifyable amounts.
                strCmd += "null,"
                strCmd += "null,"
                strCmd += "null,"
                strCmd += "null,"
                strCmd += "null,"
                strCmd += pay.CashAmount & ","
                strCmd += pay.EFTPOSAmount & ","
                strCmd += pay.ChequeAmount & ","
                strCmd += DBFunction.StringToDB(pay.ChequeNo, throwex:=False) & ","
                strCmd += pay.CreditCardAmount & ","
                strCmd += DBFunction.StringToDB(pay.CreditCardAuth, throwex:=False) & ","
                strCmd += pay.ReceivedStaffID & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffTitle, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffLastName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffFirstName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffMI, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByTitle, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByLastName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByFirstName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByMI, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.WriteOffAmount, throwex:=False) & ","
                strCmd += DBFunction.IntToDB(pay.BillID) & ","
                strCmd += DBFunction.StringToDB(pay.InvoiceNo, throwex:=False) & ","
                ' Online, other and the second and third cheque amounts go through SngToDB, while
                ' the cash, EFTPOS, cheque and credit-card amounts are concatenated as they are.
                strCmd += DBFunction.SngToDB(pay.OnlineBankingAmount) & ","
                strCmd += DBFunction.SngToDB(pay.OtherAmount) & ","
                strCmd += DBFunction.SngToDB(pay.ChequeAmount2) & ","
                strCmd += DBFunction.StringToDB(pay.ChequeNo2, throwex:=False) & ","
                strCmd += DBFunction.SngToDB(pay.ChequeAmount3) & ","
                strCmd += DBFunction.StringToDB(pay.ChequeNo3, throwex:=False) & ","
                'GST is not persisted 
                strCmd += FBDBFunction.IntNullToDB(pay.HicapClaimID)
                strCmd += ")"
                vReader = newHdlr.executeQry(strCmd)
                ' The first column the procedure returns is a status. 100 means part of this
                ' payment has been reconciled in banking. The method then raises an exception,
                ' whose message the catch below traces and re-raises unchanged.
                If vReader.Read() Then
                    Dim dbRes As Integer
                    dbRes = DBFunction.DBToInt(vReader(0))
                    If dbRes = 100 Then
                        Throw New Exception("This Payment contains items that have been reconciled in banking. De-reconcile the items in banking and try again.")
                    End If
                End If
            End If

            ' The insert path: PAYMENT_INSERT returns the new payment's ID, receipt number and
            ' date, and these are copied onto pay. Later steps and callers therefore see the
            ' stored values. If several rows come back, the last one read wins.
            If pay.IsNew Then
                strCmd = "SELECT * FROM PAYMENT_INSERT("
                strCmd += pay.PaymentSequence & ","
                strCmd += DBFunction.DateToDB(pay.PaymentRcvdDate) & ","
                strCmd += DBFunction.StringToDB(Now.ToString("HH:mm:ss"), throwex:=False) & ","
                strCmd += pay.PaymentAmount & ","
                ''Not relevant as we have already persisted the 3 modifyable amounts.
                strCmd += "null,"
                strCmd += "null,"
                strCmd += "null,"
                strCmd += "null,"
                strCmd += "null,"
                strCmd += pay.CashAmount & ","
                strCmd += pay.EFTPOSAmount & ","
                strCmd += pay.ChequeAmount & ","
                strCmd += DBFunction.StringToDB(pay.ChequeNo, throwex:=False) & ","
                strCmd += pay.CreditCardAmount & ","
                strCmd += DBFunction.StringToDB(pay.CreditCardAuth, throwex:=False) & ","
                strCmd += pay.ReceivedStaffID & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffTitle, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffLastName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffFirstName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.ReceivedStaffMI, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByTitle, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByLastName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByFirstName, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.PaidByMI, throwex:=False) & ","
                strCmd += DBFunction.StringToDB(pay.WriteOffAmount, throwex:=False) & ","
                strCmd += DBFunction.IntToDB(pay.BillID) & ","
                strCmd += DBFunction.StringToDB(pay.InvoiceNo, throwex:=False) & ","
                strCmd += DBFunction.SngToDB(pay.OnlineBankingAmount) & ","
                strCmd += DBFunction.SngToDB(pay.OtherAmount) & ","
                strCmd += DBFunction.SngToDB(pay.ChequeAmount2) & ","
                strCmd += DBFunction.StringToDB(pay.ChequeNo2, throwex:=False) & ","
                strCmd += DBFunction.SngToDB(pay.ChequeAmount3) & ","
                strCmd += DBFunction.StringToDB(pay.ChequeNo3, throwex:=False) & ","
                'GST is not persisted 
                strCmd += FBDBFunction.IntNullToDB(pay.HicapClaimID)
                strCmd += ")"
                vReader = newHdlr.executeQry(strCmd)
                ' The returned column order is fixed at ID, receipt number, date; reordering the
                ' procedure's result would put values into the wrong properties.
                While (vReader.Read())
                    pay.PaymentID = DBFunction.DBToInt(vReader(0))
                    pay.ReceiptNo = DBFunction.DBtoString(vReader(1))
                    pay.PaymentDate = DBFunction.DBToDate(vReader(2))
                End While

            End If

            ' Allocations are written after the payment row, each through Save(BillItemPay), which
            ' recomputes the allocation's GST before inserting it.
            Dim PayItem As BillItemPay
            For Each PayItem In pay.ItemPays
                Save(PayItem, newHdlr)
            Next

            ' New flags are cleared only after every write has succeeded. If anything throws, the
            ' payment, its BillPays and its ItemPays keep the flags they had.
            pay.ClearNew()
            For Each vBillPay As BillPay In pay.BillPays
                vBillPay.ClearNew()
            Next
            For Each vPayItem As BillItemPay In pay.ItemPays
                vPayItem.ClearNew()
            Next
            ret = True
            If Not isStandalone Then
                DBPoolHandlerFactory.getInstance().freeDBHandler(newHdlr, False)
            End If
        Catch ex As Exception

            If Not isStandalone Then
                DBPoolHandlerFactory.getInstance().freeDBHandler(newHdlr, True)
            End If
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: Save " & ex.Message)
            ' Only the message of the original exception is carried into the new Exception; its
            ' type is not kept.
            Throw New Exception(ex.Message)
        End Try
        Return ret
    End Function

    '##ModelId=4564E6500361
    Public Shared Sub Save(ByVal BillPay As BillPay, ByVal newHdlr As HWSCommon.IDBHandler)
        ' Writes one BillPay row through BILL_PAY_INSERT on the caller's handler. It neither
        ' borrows nor frees a handler and catches nothing, so errors reach the caller. A Nothing
        ' argument does nothing.
        If BillPay Is Nothing Then
            Exit Sub
        End If
        Dim strCmd As String
        strCmd = "EXECUTE PROCEDURE BILL_PAY_INSERT("
        strCmd += BillPay.PaymentID & ","
        strCmd += BillPay.PaymentSequence & ","
        strCmd += BillPay.BillID & ","
        strCmd += BillPay.Amount & ","
        strCmd += BillPay.DoctorID & ","
        strCmd += DBFunction.StringToDB(BillPay.DoctorTitle, throwex:=False) & ","
        strCmd += DBFunction.StringToDB(BillPay.DoctorLastName, throwex:=False) & ","
        strCmd += DBFunction.StringToDB(BillPay.DoctorFirstName, throwex:=False) & ","
        strCmd += DBFunction.StringToDB(BillPay.DoctorMI, throwex:=False)
        strCmd += ")"
        newHdlr.executeCmd(strCmd)

    End Sub

    '##ModelId=4564E6500371
    Public Shared Sub Save(ByVal BillItemPay As BillItemPay, ByVal newHdlr As HWSCommon.IDBHandler)
        ' Writes one allocation on the caller's handler, with the same ownership and error rules
        ' as Save(BillPay).
        If BillItemPay Is Nothing Then
            Exit Sub
        End If
        Dim strCmd As String
        ' SetGst has to run first, because it fills GST, the last argument of
        ' BILL_ITEM_PAYMENT_INSERT, from the service line's current totals.
        SetGst(BillItemPay, newHdlr)
        strCmd = "EXECUTE PROCEDURE BILL_ITEM_PAYMENT_INSERT("
        strCmd += BillItemPay.BillID & ","
        strCmd += BillItemPay.ServiceID & ","
        strCmd += BillItemPay.BillLineID & ","
        strCmd += BillItemPay.PaymentID & ","
        strCmd += BillItemPay.PaymentSequence & ","
        strCmd += BillItemPay.Amount & ","
        strCmd &= BillItemPay.GST

        strCmd += ")"
        newHdlr.executeCmd(strCmd)


    End Sub

    ''' <summary>
    ''' The UPDATE sets payment_id to its own value, so no data changes. The database still records
    ''' an update on that payment row, so any logic it runs on updates of that row fires. Handler
    ''' ownership follows the same rule as in Save(Payment).
    ''' </summary>
    Public Shared Sub DummyUpdateToTriggerBanking(ByVal payId As Integer, Optional ByVal newHdlr As IDBHandler = Nothing)
        Dim strCmd As String
        Dim isStandalone As Boolean = True
        Try
            If newHdlr Is Nothing Then
                isStandalone = False
                newHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            End If
            ' When no payment has this ID, the statement affects no rows and does not fail.
            strCmd = "update payment set payment.payment_id = payment.payment_id where payment_id = " & payId
            newHdlr.executeCmd(strCmd)
            If Not isStandalone Then
                DBPoolHandlerFactory.getInstance().freeDBHandler(newHdlr, False)
            End If
        Catch ex As Exception
            If Not isStandalone Then
                DBPoolHandlerFactory.getInstance().freeDBHandler(newHdlr, True)
            End If
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: Save " & ex.Message)
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the paid part of a service line its share of the line's GST: GST = paid amount × line
    ''' GST ÷ line total. Paying 50 of a line totalling 110 with 10 GST gives 50 × 10 / 110 ≈
    ''' 4.5455. The query runs on the caller's handler.
    ''' </summary>
    Private Shared Sub SetGst(ByVal bp As BillItemPay, ByVal hdlr As IDBHandler)
        Dim qry As String = "SELECT BILL_ITEM_TOTAL, BILL_ITEM_GST"
        qry += " FROM SERVICE_BILL_ITEM WHERE SERVICE_BILL_ITEM.BILL_LINE_ID = " & bp.BillLineID
        Dim vReader As IDataReader = hdlr.executeQry(qry)
        Dim gst As Decimal
        Dim totalAmount As Decimal
        ' The lookup uses BILL_LINE_ID alone, so BillLineID must be set before the save. If
        ' several rows matched, the last one read supplies both values.
        While vReader.Read()
            totalAmount = DBFunction.DBToSng(vReader("BILL_ITEM_TOTAL"), True)
            gst = DBFunction.DBToSng(vReader("BILL_ITEM_GST"), True)
        End While

        ' When no row matched, or the line's GST or total is zero, GST is set to 0. This also
        ' keeps the division from running with a zero total.
        If gst <> 0 AndAlso totalAmount <> 0 Then
            bp.GST = (bp.Amount * gst) / totalAmount
        Else
            bp.GST = 0
        End If
    End Sub


    '##ModelId=4564E650036B
    Public Shared Function canUpdate(ByVal pay As Payment) As Boolean
        ' Counts the banking rows for this payment's ID and sequence that are marked reconciled
        ' ('1'). True means there are none, so the payment may still be changed. COUNT(*) always
        ' returns a row, so the Read branch is the normal path.
        Dim strQry As String = ""
        Dim dbHand As IDBHandler = Nothing
        Try

            dbHand = DBPoolHandlerFactory.getInstance.getNewHandler

            ' Both PaymentID and PaymentSequence identify the payment in banking; a payment with
            ' the same ID but another sequence is not counted.
            strQry = "SELECT COUNT(*) FROM BANKING_DETAILS WHERE BANKING_DETAILS.PAYMENT_ID = {0} AND BANKING_DETAILS.PAYMENT_SEQUENCE = {1} AND BANKING_DETAILS.BKD_ISRECON = '1'"
            Dim strCmd As String = String.Format(strQry, pay.PaymentID, pay.PaymentSequence)

            Dim returnValue As Integer
            Dim dRead As IDataReader = dbHand.executeQry(strCmd)
            If dRead.Read Then
                returnValue = DBFunction.DBToInt(dRead.Item(0))
                DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand)
                Return returnValue = 0 ' add condition = 0 for october release
            End If
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: delete " & ex.Message)
            Throw ex
        End Try
    End Function

    '##ModelId=4564E6510002
    Public Shared Sub delete(ByVal pay As Payment)
        ' Deletion is left entirely to the PAYMENT_DELETE procedure. The payment is identified by
        ' both ID and sequence, the same pair canUpdate checks.
        Dim strCmd As String = ""
        Dim dbHand As IDBHandler = Nothing
        Try
            dbHand = DBPoolHandlerFactory.getInstance.getNewHandler
            ' Callers can use canUpdate before this call to find out whether reconciled banking
            ' rows exist; delete itself does not check.
            strCmd = String.Format("EXECUTE PROCEDURE PAYMENT_DELETE({0},{1})", pay.PaymentID, pay.PaymentSequence)
            dbHand.executeCmd(strCmd)
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: delete " & ex.Message)
            Throw ex
        End Try
    End Sub

    '##ModelId=4564E65100AF
    Public Shared Function getPaymentsByBillID(ByVal id As Integer) As Payments
        ' Returns every payment on the bill, or an empty collection when there are none.
        ' Allocations are not loaded, so call loadPayItems before relying on ItemPays.
        Dim ret As Payments
        Dim strCmd As String
        ret = New Payments

        strCmd = "select * from payment where BILL_ID = {0}"
        strCmd = String.Format(strCmd, id)

        Dim dbHand As IDBHandler = Nothing
        Try
            dbHand = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim dRead As IDataReader = dbHand.executeQry(strCmd)
            Dim pay As Payment
            ' setPayment already clears the dirty and new flags, so the two calls after it leave
            ' the payment in the same state.
            While dRead.Read
                pay = New Payment
                Call setPayment(pay, dRead)
                pay.ClearDirty()
                pay.ClearNew()
                ret.Add(pay)

            End While
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: getPaymentsByBillID " & ex.Message)
            Throw ex
        End Try

        Return ret
    End Function

    '##ModelId=4564E651008B
    Public Shared Function getPaymentsByBillToPatID(ByVal id As Integer) As Payments
        Dim ret As Payments
        Dim strCmd As String
        ret = New Payments

        ' Collects payments for every bill addressed to this bill-to ID, except bills whose
        ' BILL_IND_FAMILY_AGENCY is 'A'. As in getPaymentsByBillID, allocations are not loaded.
        strCmd = "select * from payment where BILL_ID in (SELECT BILL_ID from BILL where BILL_TO_ID = {0} and BILL_IND_FAMILY_AGENCY <> 'A')"
        strCmd = String.Format(strCmd, id)

        Dim dbHand As IDBHandler = Nothing
        Try
            dbHand = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim dRead As IDataReader = dbHand.executeQry(strCmd)
            Dim pay As Payment
            While dRead.Read
                pay = New Payment
                Call setPayment(pay, dRead)
                pay.ClearDirty()
                pay.ClearNew()
                ret.Add(pay)

            End While
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(dbHand)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: getPaymentsByBillToPatID " & ex.Message)
            Throw ex
        End Try

        Return ret
    End Function

    '##ModelId=4564E6510263
    Public Shared Function getPaymentById(ByVal id As Integer) As Payment
        ' Loads one payment and, on the same handler, its allocations, reusing objReader for the
        ' second query. Returns Nothing when no payment has this ID.
        Dim strCmd As String
        strCmd = "select * from payment where "
        strCmd += "PAYMENT_ID = " & id

        Dim objHdlr As HWSCommon.IDBHandler = Nothing
        Dim ret As Payment = Nothing
        Dim objReader As IDataReader
        Dim objItemPay As BillItemPay
        Try
            objHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            objReader = objHdlr.executeQry(strCmd)
            If objReader.Read() Then
                ret = New Payment
                setPayment(ret, objReader)
                ret.ClearDirty()
                ret.ClearNew()

                ' The allocation query selects exactly the four columns setItemPay reads. If
                ' setItemPay reads more, this list has to grow too, and so do the same queries in
                ' loadPayItems, getPayments and search.
                strCmd = "select bill_id,service_id,bill_line_id,bill_item_payment_amount "
                strCmd += " from bill_item_payment where payment_id = " & ret.PaymentID
                objReader = objHdlr.executeQry(strCmd)
                While objReader.Read()
                    objItemPay = New BillItemPay
                    setItemPay(objItemPay, objReader)
                    objItemPay.PaymentID = ret.PaymentID
                    objItemPay.ClearDirty()
                    objItemPay.ClearNew()
                    ret.ItemPays.Add(objItemPay)
                End While

            End If

            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: getpaymentbyid " & ex.Message)
            Throw ex
        End Try

        Return ret
    End Function

    '##ModelId=4564E65100D5
    Public Shared Function getPaymentByReceiptNo(ByVal rcptNo As String)
        Dim ret As Object = Nothing
        ' The payment with that receipt number, with its allocations; Nothing when there is none.
        Dim cmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select * from payment where PAYMENT_RECEIPT_NO = @PAYMENT_RECEIPT_NO")
        ' The receipt number goes in as a command parameter rather than as text in the query.
        ' getPayments is asked to read allocations, so ItemPays is filled. If several payments
        ' share the number, only the first one added is returned.
        cmd.Parameters.Add("@PAYMENT_RECEIPT_NO", FBDBFunction.StringToDBParam(rcptNo, False))
        Dim pays As Payments = getPayments(Nothing, True, cmd)
        If pays.Count > 0 Then ret = pays(0)
        Return ret
    End Function

    '##ModelId=4564E65100C4
    Private Shared Sub setBillPay(ByVal bp As BillPay, ByVal reader As IDataReader)
        ' Copies one row's bill_pay columns onto a BillPay. The name parts go through ToString
        ' before DBtoString, so a DBNull first becomes an empty string. The ID and amount columns
        ' are assigned directly.
        If bp Is Nothing Then Exit Sub
        bp.BillID = reader("bill_id")
        bp.Amount = reader("bill_pay_amount")
        bp.DoctorID = reader("bill_pay_doctor_id")
        bp.DoctorTitle = DBFunction.DBtoString(reader("bill_pay_doctor_title").ToString)
        bp.DoctorLastName = DBFunction.DBtoString(reader("bill_pay_doctor_lname").ToString)
        bp.DoctorFirstName = DBFunction.DBtoString(reader("bill_pay_doctor_fname").ToString)
        bp.DoctorMI = DBFunction.DBtoString(reader("bill_pay_doctor_mi").ToString)

    End Sub

    Private Shared Sub setItemPay(ByVal ip As BillItemPay, ByVal reader As IDataReader)
        ' Reads the four allocation columns by name with implicit conversion. PaymentID is not
        ' among them, so each caller sets it from the owning payment afterwards. A DBNull in any
        ' of these columns makes the assignment throw, and the loaders turn that into their own
        ' exceptions.
        If ip Is Nothing Then Exit Sub
        ip.BillID = reader("bill_id")
        ip.BillLineID = reader("bill_line_id")
        ip.Amount = reader("bill_item_payment_amount")
        ip.ServiceID = reader("service_id")

    End Sub

    '##ModelId=4564E651030D
    Private Shared Sub setPayment(ByVal pay As Payment, ByVal reader As IDataReader)
        ' Maps a payment row onto pay between BeginEdit and EndEdit. Columns guarded by IsDBNull
        ' keep the property's current value when null. The amount is set through setAmount instead
        ' of a property. The new and dirty flags are cleared before EndEdit, so a loaded payment
        ' reports no pending changes.
        If pay Is Nothing Then Exit Sub

        pay.BeginEdit()

        pay.PaymentID = reader.Item("payment_id")
        pay.BillID = DBFunction.DBToInt(reader, "BILL_ID")
        pay.InvoiceNo = DBFunction.DBtoString(reader.Item("BILL_INVOICE_NO"))

        ' A null tender amount leaves the property as it was, which on a new Payment is its
        ' default value.
        If Not reader.IsDBNull(reader.GetOrdinal("payment_cash_amount")) Then pay.CashAmount = reader("payment_cash_amount")
        If Not reader.IsDBNull(reader.GetOrdinal("payment_cheque_amount")) Then pay.ChequeAmount = reader("payment_cheque_amount")
        pay.ChequeNo = reader("payment_cheque_no").ToString
        If Not reader.IsDBNull(reader.GetOrdinal("payment_eftpos_amount")) Then pay.EFTPOSAmount = reader("payment_eftpos_amount")
        ' payment_sequence, together with the ID, is what canUpdate and delete use to find the
        ' payment, so a null here leaves the default in that key.
        If Not reader.IsDBNull(reader.GetOrdinal("payment_sequence")) Then pay.PaymentSequence = reader("payment_sequence")
        pay.ReceiptNo = reader("payment_receipt_no").ToString

        pay.ChequeAmount2 = DBFunction.DBToSng(reader, "payment_cheque2_amount", True)
        pay.ChequeNo2 = reader("payment_cheque2_number").ToString
        pay.ChequeAmount3 = DBFunction.DBToSng(reader, "payment_cheque3_amount", True)
        pay.ChequeNo3 = reader("payment_cheque3_number").ToString

        If Not reader.IsDBNull(reader.GetOrdinal("payment_credit_card_amount")) Then
            pay.CreditCardAmount = reader("payment_credit_card_amount")
        End If

        pay.ReceivedStaffMI = DBFunction.DBtoString(reader("payment_received_staff_mi").ToString)
        pay.CreditCardAuth = DBFunction.DBtoString(reader("payment_credit_card_auth_no").ToString)

        pay.OnlineBankingAmount = DBFunction.DBToSng(reader, "PAYMENT_ONLINE_BANKING_AMOUNT", True)
        pay.OtherAmount = DBFunction.DBToSng(reader, "PAYMENT_OTHER_AMOUNT", True)

        If Not reader.IsDBNull(reader.GetOrdinal("payment_received_staff_id")) Then pay.ReceivedStaffID = reader("payment_received_staff_id")
        pay.ReceivedStaffTitle = DBFunction.DBtoString(reader("payment_received_staff_title").ToString)
        pay.ReceivedStaffLastName = DBFunction.DBtoString(reader("payment_received_staff_lname").ToString)
        pay.ReceivedStaffFirstName = DBFunction.DBtoString(reader("payment_received_staff_fname").ToString)

        pay.PaidByTitle = DBFunction.DBtoString(reader("payment_paid_by_title").ToString)
        pay.PaidByLastName = DBFunction.DBtoString(reader("payment_paid_by_lname").ToString)
        pay.PaidByFirstName = DBFunction.DBtoString(reader("payment_paid_by_fname").ToString)
        pay.PaidByMI = DBFunction.DBtoString(reader("payment_paid_by_mi").ToString)

        pay.PaymentDate = DBFunction.DBToDate(reader.Item("payment_date"))
        pay.PaymentRcvdDate = DBFunction.DBToDate(reader.Item("PAYMENT_RCVD_DATE"))
        pay.PaymentTime = DBFunction.DBToTime(reader.Item("payment_time"))
        ' The total comes from PAYMENT_AMOUNT through setAmount; getPayments may set it again from
        ' the same column on its readItems False path.
        pay.setAmount(DBFunction.DBToSng(reader, "PAYMENT_AMOUNT", True))
        If Not reader.IsDBNull(reader.GetOrdinal("payment_written_off_amount")) Then
            pay.WriteOffAmount = reader("payment_written_off_amount")
        End If
        ' Flags are cleared while the edit is still open, before EndEdit closes it.
        pay.ClearNew()
        pay.ClearDirty()

        pay.EndEdit()

    End Sub

    '##ModelId=4564E651031D
    Public Shared Sub loadPayItems(ByVal pay As Payment)
        ' Appends the stored allocations to ItemPays without clearing the list first, so call it
        ' once per payment object; a second call adds the same allocations again. After the loop,
        ' setHasItems marks the items as loaded.
        Dim strCmd As String
        Dim objHdlr As IDBHandler = Nothing
        Try
            strCmd = "select bill_id,service_id,bill_line_id,bill_item_payment_amount "
            strCmd += " from bill_item_payment where payment_id = " & pay.PaymentID
            objHdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim objReader As IDataReader = objHdlr.executeQry(strCmd)
            Dim objItemPay As BillItemPay
            While objReader.Read()
                objItemPay = New BillItemPay
                setItemPay(objItemPay, objReader)
                objItemPay.PaymentID = pay.PaymentID
                objItemPay.ClearDirty()
                objItemPay.ClearNew()
                pay.ItemPays.Add(objItemPay)
            End While
            ' setHasItems runs even when no allocation rows exist, so an empty list still counts
            ' as loaded.
            pay.setHasItems()
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: loadPayitems " & ex.Message)
            Throw New Exception("Could not read payment items")
        End Try
    End Sub

    '##ModelId=4564E6510120
    Private Shared Function getPayments(ByVal qry As String, Optional ByVal readItems As Boolean = True, Optional ByVal cmd As IDbCommand = Nothing) As Payments
        ' Runs the query text, or the prepared command when cmd is given, and builds one Payment
        ' per row. With readItems, each payment's allocations are read as well. Without it, the
        ' amount is set again from payment_amount, with null giving 0. Any failure surfaces as the
        ' generic exception "Could not read payment".
        Dim item As BillItemPay
        Dim ret As Payments
        Dim strCmd As String
        ret = New Payments
        strCmd = qry
        Dim objHdlr As IDBHandler = Nothing
        Dim objHdlr2 As IDBHandler = Nothing
        Try
            objHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            ' When cmd is supplied, qry is not used, so getPaymentByReceiptNo passes Nothing for
            ' it.
            Dim objReader As IDataReader = If(cmd Is Nothing, objHdlr.executeQry(strCmd), objHdlr.executeQry(cmd))
            Dim pay As Payment
            While objReader.Read()
                pay = New Payment
                setPayment(pay, objReader)
                ' The allocation query runs on a second handler, objHdlr2, leaving objReader on
                ' objHdlr open for the next payment row.
                If readItems Then
                    pay.ClearDirty()
                    pay.ClearNew()
                    Try
                        strCmd = "select bill_id,service_id,bill_line_id,bill_item_payment_amount "
                        strCmd += " from bill_item_payment where payment_id = " & pay.PaymentID
                        objHdlr2 = DBPoolHandlerFactory.getInstance().getNewHandler
                        Dim objReader2 As IDataReader = objHdlr2.executeQry(strCmd)
                        While objReader2.Read()
                            item = New BillItemPay
                            setItemPay(item, objReader2)
                            item.PaymentID = pay.PaymentID
                            item.ClearDirty()
                            item.ClearNew()
                            pay.ItemPays.Add(item)
                        End While
                        ret.Add(pay)
                        DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr2, False)
                        ' The payment has already been added above. Continue While skips the
                        ' amount and flag handling below, which only the readItems False path
                        ' reaches.
                        Continue While
                    Catch ex As Exception
                        DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr2, False)
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: getpayments " & ex.Message)
                        Throw New Exception("Could not read payment items")
                    End Try

                End If

                ' On this path a null payment_amount becomes an explicit amount of 0.
                If Not objReader.IsDBNull(objReader.GetOrdinal("payment_amount")) Then
                    pay.setAmount(objReader("payment_amount"))
                Else
                    pay.setAmount(0)
                End If

                pay.ClearDirty()
                pay.ClearNew()
                ret.Add(pay)
            End While
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: getpayments " & ex.Message)
            Throw New Exception("Could not read payment")
        End Try
        Return ret
    End Function

    '##ModelId=4564E6500332
    Public Shared Function search(ByVal condition() As PaymentDBLayer.PaymentSearchCondition) As Collection
        ' Builds a WHERE clause from the conditions. A ReceiptNo containing * or _ is matched with
        ' LIKE, after * is changed to %; any other value uses =. R12*, for example, becomes
        ' payment_receipt_no like R12%, quoted by StringToDB. A missing or empty array selects
        ' every payment.
        Dim item As BillItemPay
        Dim ret As New Collection
        Dim strCmd As String
        strCmd = "select * from payment "
        If Not condition Is Nothing AndAlso condition.Length <> 0 Then
            strCmd += "where "

            For Each vCond As PaymentDBLayer.PaymentSearchCondition In condition
                Select Case vCond.type
                    Case PaymentSearchFields.ReceiptNo
                        If vCond.value IsNot Nothing Then
                            ' _ is passed to LIKE unchanged, where it matches any single
                            ' character, and the replacement writes back into the caller's
                            ' condition object.
                            If vCond.value.IndexOf("*") >= 0 OrElse vCond.value.IndexOf("_") > -1 Then
                                vCond.value = vCond.value.Replace("*", "%")
                                strCmd += "payment_receipt_no like " & DBFunction.StringToDB(vCond.value)
                            Else
                                strCmd += "payment_receipt_no = " & DBFunction.StringToDB(vCond.value)
                            End If
                        Else
                            strCmd += "payment_receipt_no = " & DBFunction.StringToDB(vCond.value)
                        End If

                    Case Else

                End Select

                strCmd += "and "
            Next

            ' Every condition appends "and ", so the last four characters, that word and its
            ' trailing space, are cut off.
            strCmd = strCmd.Substring(0, strCmd.Length - 4)
        End If


        Dim objHdlr, objHdlr2 As IDBHandler
        Dim pay As Payment

        Try
            ' Every payment is loaded with its allocations, as in getPayments with readItems True.
            objHdlr = DBPoolHandlerFactory.getInstance().getNewHandler
            Dim objReader As IDataReader = objHdlr.executeQry(strCmd)
            While objReader.Read()
                pay = New Payment
                setPayment(pay, objReader)
                pay.ClearDirty()
                pay.ClearNew()
                Try
                    strCmd = "select bill_id,service_id,bill_line_id,bill_item_payment_amount "
                    strCmd += "from bill_item_payment where payment_id = " & pay.PaymentID
                    ' Each payment's allocations use a fresh handler that is released after that
                    ' row, while objHdlr stays busy with the outer reader.
                    objHdlr2 = DBPoolHandlerFactory.getInstance().getNewHandler
                    Dim objReader2 As IDataReader = objHdlr2.executeQry(strCmd)
                    While objReader2.Read()
                        item = New BillItemPay
                        setItemPay(item, objReader2)
                        item.PaymentID = pay.PaymentID
                        item.ClearDirty()
                        item.ClearNew()
                        pay.ItemPays.Add(item)
                    End While
                    ret.Add(pay)
                    DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr2, False)
                Catch ex As Exception
                    DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr2, False)
                    Debug.WriteLine(ex.Message)
                    Throw New Exception("Could not read payment items")
                End Try
            End While
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
        Catch ex As Exception
            ' Unlike the other loaders, this one reports a failure to the user through
            ' showExclamation and returns Nothing instead of throwing, so callers must check for
            ' Nothing.
            DBPoolHandlerFactory.getInstance().freeDBHandler(objHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PaymentDBLayer Method: search " & ex.Message)
            HWSCommon.MdlCommon.showExclamation("Error: Payment could not be retrieved!")
            Return Nothing
        End Try
        Return ret
    End Function

    Public Shared Function getVoucherByPayment(ByVal pay As Payment) As Voucher
        ' The voucher is looked up by the payment's BillID; what happens when none exists is up to
        ' VoucherDBLayer.GetByID.
        Dim vret As Voucher = VoucherDBLayer.GetByID(pay.BillID)

        Return vret
    End Function

    ''' <summary>
    ''' For each voucher, finds the allocations of pay that carry this voucher's ID and that point
    ''' to one of its service lines. Each match is stored as the line's old and current agency pay
    ''' and added to the voucher's OldPayAmount. With updatePaidAmt it is also taken off
    ''' ItemPaidAmount. Allocations of 30 and 20 on two lines give OldPayAmount 50, and a line paid
    ''' 80 drops to 50 after its 30.
    ''' </summary>
    Public Shared Sub setBillsPayFromPayment(ByVal bills As GPC.Application.Common.HList(Of Voucher), ByVal pay As Payment, Optional ByVal updatePaidAmt As Boolean = True)
        Dim vBill As Voucher
        Dim vCostAmt As Decimal = 0
        Dim vserviceItem As VoucherService
        Dim vItemPay As BillItemPay
        For Each vBill In bills
            vCostAmt = 0
            For Each vItemPay In pay.ItemPays
                ' GetValueOrDefault turns a voucher without an ID into 0, so such a voucher
                ' matches only allocations whose BillID is 0; service lines without an ID work the
                ' same way.
                If vItemPay.BillID = vBill.ID.GetValueOrDefault Then
                    For Each vserviceItem In vBill.Services
                        If vItemPay.BillLineID = vserviceItem.ID.GetValueOrDefault Then
                            vserviceItem.AgencyOldPayAmount = vItemPay.Amount
                            vserviceItem.setAgencyPayAmount(vItemPay.Amount)
                            vCostAmt += vItemPay.Amount
                            If updatePaidAmt Then vserviceItem.ItemPaidAmount -= vItemPay.Amount
                        End If
                    Next
                End If
            Next
            ' OldPayAmount is set for every voucher in the list, so vouchers with no matching
            ' allocation end at 0.
            vBill.OldPayAmount = vCostAmt
        Next


    End Sub


    ''' <summary>
    ''' Turns generic SearchConditions into one PAYMENT query. Patient and bill-to name conditions
    ''' go into a BILL subquery linked through BILL_ID, and the others filter PAYMENT directly.
    ''' Fields the Select Case does not list are ignored. Results come from getPayments without
    ''' allocations.
    ''' </summary>
    Public Shared Function search(ByVal c As Collection, ByVal opr As String, ByVal username As String) As Payments
        Dim billlistFilter As String = ""
        Dim billClause As String = ""
        Dim filterByBill As Boolean = False

        ' filterByBill is set only by the four name cases, so the subquery is attached only when
        ' at least one of them appears.
        billClause = "SELECT BILL_ID from BILL WHERE "

        Dim SC As SearchCondition
        For Each SC In c
            Select Case SC.Field
                Case "PATIENTLNAME"
                    filterByBill = True
                    billClause += "BILL_FOR_LNAME "
                    billClause += SC.Operator.ToString
                    billClause += " " & DBFunction.StringToDB(SC.Value1) & " AND "
                Case "PATIENTFNAME"
                    filterByBill = True
                    billClause += "BILL_FOR_FNAME "
                    billClause += SC.Operator.ToString
                    billClause += " " & DBFunction.StringToDB(SC.Value1) & " AND "
                Case "BILLTOLNAME"
                    filterByBill = True
                    billClause += "BILL_TO_LNAME "
                    billClause += SC.Operator.ToString
                    billClause += " " & DBFunction.StringToDB(SC.Value1) & " AND "
                Case "BILLTOFNAME"
                    filterByBill = True
                    billClause += "BILL_TO_FNAME "
                    billClause += SC.Operator.ToString
                    billClause += " " & DBFunction.StringToDB(SC.Value1) & " AND "
                ' An AMOUNT condition carries its own operator in the value, such as ">= 10",
                ' which makeAmountCondition checks. A second value is joined by the text of
                ' SC.Association, and the two comparisons are wrapped in parentheses.
                Case "AMOUNT"
                    billlistFilter += "("
                    billlistFilter += "PAYMENT.PAYMENT_AMOUNT "
                    billlistFilter &= makeAmountCondition(SC.Value1)
                    If Not isBlank(SC.Value2) Then
                        billlistFilter += " " & SC.Association.ToString & " "
                        billlistFilter += "PAYMENT.PAYMENT_AMOUNT "
                        billlistFilter &= makeAmountCondition(SC.Value2)
                    End If
                    billlistFilter += ")" + " AND "

                Case "DATE"
                    billlistFilter += "PAYMENT_DATE "
                    billlistFilter += SC.Operator.ToString
                    ' The date value goes through CDate, so it must parse under the current
                    ' culture before DateToDB formats it for the query.
                    billlistFilter += " " & DBFunction.DateToDB(CDate(SC.Value1)) & " AND "
                Case "RECEIVEDBYLNAME"
                    billlistFilter += "PAYMENT_RECEIVED_STAFF_LNAME "
                    billlistFilter += SC.Operator.ToString
                    billlistFilter += " " & DBFunction.StringToDB(SC.Value1) & " AND "
                Case "RECEIVEDBYFNAME"
                    billlistFilter += "PAYMENT_RECEIVED_STAFF_FNAME "
                    billlistFilter += SC.Operator.ToString
                    billlistFilter += " " & DBFunction.StringToDB(SC.Value1) & " AND "
                Case "RECEIPTNO"
                    billlistFilter += "PAYMENT_RECEIPT_NO "
                    billlistFilter += SC.Operator.ToString
                    billlistFilter += " " & DBFunction.StringToDB(SC.Value1) & " AND "
                Case "BILL_ID"
                    billlistFilter += "BILL_ID"
                    billlistFilter += SC.Operator.ToString
                    billlistFilter += " " & DBFunction.StringToDB(SC.Value1) & " AND "
            End Select
        Next

        ' Trim removes the space after the last AND so that EndsWith can see it. Dropping three
        ' characters then leaves a single trailing space, so "X = 1 AND" becomes "X = 1 ".
        billClause = Trim(billClause)
        If billClause.EndsWith("AND") Then
            billClause = billClause.Substring(0, billClause.Length - 3)
        End If

        billlistFilter = Trim(billlistFilter)
        If billlistFilter.EndsWith("AND") Then
            billlistFilter = billlistFilter.Substring(0, billlistFilter.Length - 3)
        End If

        ' With name filters, the BILL subquery becomes the last clause and is joined by AND to any
        ' payment filters, giving for example WHERE PAYMENT_DATE >= … AND PAYMENT.BILL_ID IN
        ' (SELECT BILL_ID from BILL WHERE BILL_FOR_LNAME …).
        If filterByBill Then
            If Not Trim(billlistFilter) = "" Then
                billlistFilter += " AND "
            End If
            billlistFilter = "SELECT * FROM PAYMENT WHERE " & _
                            billlistFilter & " PAYMENT.BILL_ID IN (" & billClause & ")"
        Else
            billlistFilter = "SELECT * FROM PAYMENT WHERE " & _
                               billlistFilter
        End If

        ' readItems False means ItemPays stays empty on every returned payment.
        Return getPayments(billlistFilter, False)

    End Function

    ' builds a comparison such as ">= 10.5" from an operator followed by an amount
    Private Shared Function makeAmountCondition(ByVal value As String) As String
        Dim text As String = Trim(value)
        Dim opLength As Integer = 0
        ' The leading characters drawn from <, >, = and ! form the operator, which must be one of
        ' the seven listed. The rest must be a number in invariant format. ">=10.50" gives ">=
        ' 10.50" and "< 1,000" gives "< 1000", while "10" (empty operator), "=>5" or ">= abc"
        ' throw ArgumentException.
        While opLength < text.Length AndAlso "<>=!".IndexOf(text.Chars(opLength)) >= 0
            opLength += 1
        End While
        Dim op As String = text.Substring(0, opLength)
        Dim amount As Decimal
        ' NumberStyles.Number accepts a sign, a decimal point, thousands separators and
        ' surrounding spaces. Decimal keeps the scale it was given, so trailing zeros such as
        ' 10.50 survive into the output.
        If Array.IndexOf(New String() {"=", "<", ">", "<=", ">=", "<>", "!="}, op) < 0 OrElse _
           Not Decimal.TryParse(text.Substring(opLength).Trim(), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, amount) Then
            Throw New ArgumentException("Invalid amount condition: " & value)
        End If
        Return op & " " & amount.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    'Remove trailing AND clause
    Private Shared Function RemoveTrailingAND(ByVal qry As String) As String
        ' Uppercases the whole query before checking it, so any literal values inside are
        ' uppercased as well. Only an AND at the very end is removed; a trailing space after it
        ' leaves the text unchanged apart from the case.
        Try
            qry = UCase(qry)
            If qry.EndsWith("AND") Then
                Return qry.Substring(0, qry.Length - 3)
            Else
                Return qry
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "PaymentDBLayer:RemoveTrailingAND: " & ex.Message)
            Throw ex
        End Try
    End Function

    ' caters for full name , name without a comma, name with a comma and name with a comma after a first name e.g. "john," etc..
    Private Shared Function makeName(ByVal name As String) As String
        ' Uppercases and trims the input, builds last-name and first-name clauses, and places "
        ' AND " between them only when both exist. They are then passed to compileCollection
        ' inside a PATIENT subquery matched on BILL_PATIENT_ID. "Brown, J*" gives a PATIENT_LNAME
        ' = clause for BROWN and a PATIENT_FNAME LIKE clause for J%.
        Try
            Dim FirstName, LastName As String
            Dim name_clause As New Collection

            ' Uppercasing here makes every comparison built below work on uppercase text.
            name = UCase(LTrim(RTrim(name)))
            LastName = getLastName(name)
            If Not isBlank(LastName) Then name_clause.Add(LastName)
            FirstName = getFirstName(name)
            If Not isBlank(FirstName) Then
                If name_clause.Count > 0 Then name_clause.Add(" AND ")
                name_clause.Add(FirstName)
            End If

            Dim nameqry As String = "BILL_PATIENT_ID IN (SELECT PATIENT_ID FROM PATIENT WHERE" & _
                                    compileCollection(name_clause) & ")"
            Return nameqry
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BillDBLayer:makeName: " & ex.Message)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Matches a doctor by STAFF_CODE through a STAFF subquery. LIKE is used when the code contains
    ''' * or _, and * is turned into %, so "dr*" becomes a STAFF_CODE LIKE comparison with DR%.
    ''' </summary>
    Private Shared Function makeDocQry(ByVal param As String) As String
        Try
            param = LTrim(RTrim(UCase(param)))
            makeDocQry = " BILL_DOCTOR_ID IN (SELECT STAFF_ID FROM STAFF WHERE "
            makeDocQry += "STAFF_CODE" & getOperator(param) & DBFunction.StringToDB(param.Replace("*", "%")) & ")"
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "PaymentDBLayer:makeDocQry: " & ex.Message)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns " LIKE " when the text contains * or _, and " = " otherwise. Callers must pass the
    ''' text before they replace * with %, or a * pattern would get " = ".
    ''' </summary>
    Private Shared Function getOperator(ByVal param As String) As String
        Dim operand_startswith As String = " LIKE "
        Dim operand As String = " = "

        Try
            If (param.IndexOf("*") > -1 OrElse param.IndexOf("_") > -1) Then
                Return operand_startswith
            Else
                Return operand
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "PaymentDBLayer:getOperator: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes the text before the first comma, or all of it when there is none. "BROWN, JOHN" and
    ''' "BROWN" both give BROWN. A leading comma or an empty input gives an empty string, and
    ''' makeName then leaves out the last-name clause.
    ''' </summary>
    Private Shared Function getLastName(ByVal name As String) As String
        Try
            Dim comma As Integer = name.IndexOf(",")
            Dim vLastName As String
            If comma > 0 Then
                vLastName = RTrim(name.Substring(0, comma))
                getLastName = "PATIENT_LNAME " & getOperator(vLastName) & _
                        DBFunction.StringToDB(vLastName.Replace("*", "%"))
            ElseIf comma = -1 AndAlso name.Length > 0 Then
                vLastName = RTrim(name.Substring(0, name.Length))
                getLastName = "PATIENT_LNAME " & getOperator(vLastName) & _
                        DBFunction.StringToDB(vLastName.Replace("*", "%"))
            Else
                getLastName = String.Empty
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "PaymentDBLayer:getLastName: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes the text after the first comma, left-trimmed, up to any further comma. "BROWN, JOHN"
    ''' and "BROWN, JOHN, X" both give JOHN, while "BROWN," or text without a comma gives an empty
    ''' string.
    ''' </summary>
    Private Shared Function getFirstName(ByVal name As String) As String
        Try
            Dim comma As Integer = name.IndexOf(",")
            If comma > -1 Then
                comma += 1
                Dim vFirstName As String = name.Substring(comma, name.Length - comma)
                vFirstName = LTrim(vFirstName)
                If vFirstName <> String.Empty Then
                    vFirstName = vFirstName.Split(","c)(0)
                    Return "PATIENT_FNAME " & getOperator(vFirstName) & _
                            DBFunction.StringToDB(vFirstName.Replace("*", "%"))

                End If
            End If
            Return String.Empty
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "PaymentDBLayer:getFirstName: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the tender breakdown from vPTypes. Every amount, every cheque number and the
    ''' write-off are zeroed first, so types missing from the list end at 0. Each entry then
    ''' overwrites its own field. A Nothing payment returns True and nothing changes.
    ''' </summary>
    Public Shared Function shUpdateAmount(ByVal vPayment As Payment, ByVal vPTypes As PaymentTypes) As Boolean
        Dim ret As Boolean = True
        If vPayment IsNot Nothing Then
            vPayment.CashAmount = 0
            vPayment.ChequeAmount = 0
            vPayment.ChequeAmount2 = 0
            vPayment.ChequeAmount3 = 0
            vPayment.ChequeNo = ""
            vPayment.ChequeNo2 = ""
            vPayment.ChequeNo3 = ""
            vPayment.CreditCardAmount = 0
            vPayment.EFTPOSAmount = 0
            vPayment.OnlineBankingAmount = 0
            vPayment.OtherAmount = 0
            vPayment.WriteOffAmount = 0
            ' Entries are applied in list order, so a second entry of the same type replaces the
            ' first instead of being added to it.
            For Each vPType As PaymentType In vPTypes
                Select Case vPType.Type
                    Case TypesOfPayment.Cash
                        vPayment.CashAmount = vPType.Amount
                    Case TypesOfPayment.Cheque
                        vPayment.ChequeAmount = vPType.Amount
                        vPayment.ChequeNo = vPType.Details
                    Case TypesOfPayment.Cheque2
                        vPayment.ChequeAmount2 = vPType.Amount
                        vPayment.ChequeNo2 = vPType.Details
                    Case TypesOfPayment.Cheque3
                        vPayment.ChequeAmount3 = vPType.Amount
                        vPayment.ChequeNo3 = vPType.Details
                    Case TypesOfPayment.Creditcard
                        vPayment.CreditCardAmount = vPType.Amount
                    Case TypesOfPayment.Eftpos
                        vPayment.EFTPOSAmount = vPType.Amount
                    Case TypesOfPayment.Online
                        vPayment.OnlineBankingAmount = vPType.Amount
                    Case TypesOfPayment.Other
                        vPayment.OtherAmount = vPType.Amount
                    Case TypesOfPayment.WriteOff
                        vPayment.WriteOffAmount = vPType.Amount
                    ' A None entry makes the result False but does not stop the loop; the
                    ' remaining entries are still applied.
                    Case TypesOfPayment.None
                        ret = False
                End Select
            Next
        End If
        Return ret
    End Function

#Region "SearchableObject Implementation"
    ''' <summary>
    ''' Every field below takes its XmlTableName from this value, and so does the TableName of every
    ''' PAYMENT field; only the child relations set their own TableName.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "PAYMENT"
        End Get
    End Property

    ''' <summary>
    ''' Tells the search engine which business type a PAYMENT row stands for.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Payment)
        End Get
    End Property

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Payment"
        End Get
    End Property


    ''' <summary>
    ''' PAYMENT_ID alone is the key. GetMandatoryFields starts from this list, so any change here
    ''' carries over to it.
    ''' </summary>
    Public Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim ret As Fields = New Fields
        Dim f As SearchObject.Field
        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_ID"
        f.DisplayName = "PaymentID"
        f.DefaultHeaderName = "PaymentID"
        f.FieldType = FieldType.IntegerField
        f.TableName = TableName
        f.XmlName = "PAYMENT_ID"
        f.XmlTableName = TableName
        ret.Add(f)
        Return ret
    End Function

    ''' <summary>
    ''' The mandatory fields are the key plus the received staff ID and the bill ID. These are the
    ''' same columns the child relations in GetSearchableFields join on, so they must stay
    ''' selectable.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim ret As Fields = GetPkFields()
        Dim f As SearchObject.Field

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_RECEIVED_STAFF_ID"
        f.DisplayName = "ReceivedStaffID"
        f.DefaultHeaderName = "ReceivedStaffID"
        f.FieldType = FieldType.IntegerField
        f.TableName = TableName
        f.XmlName = "PAYMENT_RECEIVED_STAFF_ID"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_ID"
        f.DisplayName = "PAYBILLID"
        f.DefaultHeaderName = "PAYBILLID"
        f.FieldType = FieldType.IntegerField
        f.TableName = TableName
        f.XmlName = "PAYMENT_BILL_ID"
        f.XmlTableName = TableName
        ret.Add(f)

        Return ret
    End Function

    ''' <summary>
    ''' Lists the PAYMENT columns the search engine may filter on and show. Each entry gives the
    ''' database column, display labels, field type and XML name, and DBFieldName must match the
    ''' real column. With getChildren, three relations are added: one voucher per payment by
    ''' BILL_ID, many allocations by PAYMENT_ID, and one staff member by received staff ID.
    ''' </summary>
    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim ret As Fields = New Fields
        Dim f As SearchObject.Field

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_RECEIPT_NO"
        f.DisplayName = "Receipt No"
        f.DefaultHeaderName = "Receipt No"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_RECEIPT_NO"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_INVOICE_NO"
        f.DisplayName = "Invoice No"
        f.DefaultHeaderName = "Invoice No"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "BILL_INVOICE_NO"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_DATE"
        f.DisplayName = "Date"
        f.DefaultHeaderName = "Date"
        f.FieldType = FieldType.DateTimeField
        f.TableName = TableName
        f.XmlName = "PAYMENT_DATE"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_TIME"
        f.DisplayName = "Time"
        f.DefaultHeaderName = "Time"
        f.FieldType = FieldType.TimeField
        f.TableName = TableName
        f.XmlName = "PAYMENT_TIME"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_AMOUNT"
        f.DisplayName = "Amount"
        f.DefaultHeaderName = "Amount"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CASH_AMOUNT"
        f.DisplayName = "Cash"
        f.DefaultHeaderName = "Cash"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CASH_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_EFTPOS_AMOUNT"
        f.DisplayName = "Eftpos"
        f.DefaultHeaderName = "Eftpos"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_EFTPOS_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CHEQUE_AMOUNT"
        f.DisplayName = "Cheque Amt"
        f.DefaultHeaderName = "Cheque Amt"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CHEQUE1_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CHEQUE_NO"
        f.DisplayName = "Cheque No"
        f.DefaultHeaderName = "Cheque No"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CHEQUE1_NO"
        f.XmlTableName = TableName
        ret.Add(f)


        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CHEQUE2_AMOUNT"
        f.DisplayName = "Cheque2 Amt"
        f.DefaultHeaderName = "Cheque2 Amt"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CHEQUE2_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CHEQUE2_NUMBER"
        f.DisplayName = "Cheque2 No"
        f.DefaultHeaderName = "Cheque2 No"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CHEQUE2_NUMBER"
        f.XmlTableName = TableName
        ret.Add(f)


        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CHEQUE3_AMOUNT"
        f.DisplayName = "Cheque3 Amt"
        f.DefaultHeaderName = "Cheque3 Amt"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CHEQUE3_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CHEQUE3_NUMBER"
        f.DisplayName = "Cheque3 No"
        f.DefaultHeaderName = "Cheque3 No"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CHEQUE3_NUMBER"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_CREDIT_CARD_AMOUNT"
        f.DisplayName = "Credit Card"
        f.DefaultHeaderName = "Credit Card"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_CREDIT_CARD_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_ONLINE_BANKING_AMOUNT"
        f.DisplayName = "Online Banking"
        f.DefaultHeaderName = "Online B."
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_ONLINE_BANKING_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_OTHER_AMOUNT"
        f.DisplayName = "Other Amt."
        f.DefaultHeaderName = "Other Amt."
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_OTHER_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_WRITTEN_OFF_AMOUNT"
        f.DisplayName = "Written Off"
        f.DefaultHeaderName = "Written Off"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_WRITTEN_OFF_AMOUNT"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_TOTAL_GST"
        f.DisplayName = "GST"
        f.DefaultHeaderName = "GST"
        f.FieldType = FieldType.DecimalField
        f.TableName = TableName
        f.XmlName = "PAYMENT_TOTAL_GST"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_RECEIVED_STAFF_TITLE"
        f.DisplayName = "Received Staff Title"
        f.DefaultHeaderName = "Received Staff Title"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_RECEIVED_STAFF_TITLE"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_RECEIVED_STAFF_LNAME"
        f.DisplayName = "Received Staff Last Name"
        f.DefaultHeaderName = "Received Staff Last Name"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_RECEIVED_STAFF_LNAME"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_RECEIVED_STAFF_FNAME"
        f.DisplayName = "Received Staff First Name"
        f.DefaultHeaderName = "Received Staff First Name"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "RECEIVED_STAFF_FNAME"
        f.XmlTableName = TableName
        ret.Add(f)


        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_RECEIVED_STAFF_MI"
        f.DisplayName = "Received Staff Middle Name"
        f.DefaultHeaderName = "Received Staff Mame"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_RECEIVED_STAFF_MI"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_PAID_BY_TITLE"
        f.DisplayName = "Paid By Title"
        f.DefaultHeaderName = "Paid By Title"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_PAID_BY_TITLE"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_PAID_BY_LNAME"
        f.DisplayName = "Paid By Last Name"
        f.DefaultHeaderName = "Paid By Last Name"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_PAID_BY_LNAME"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_PAID_BY_FNAME"
        f.DisplayName = "Paid By First Name"
        f.DefaultHeaderName = "Paid By First Name"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_PAID_BY_FNAME"
        f.XmlTableName = TableName
        ret.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "PAYMENT_PAID_BY_MI"
        f.DisplayName = "Paid By Midlle Name"
        f.DefaultHeaderName = "Paid By Middle Name"
        f.FieldType = FieldType.StringField
        f.TableName = TableName
        f.XmlName = "PAYMENT_PAID_BY_MI"
        f.XmlTableName = TableName
        ret.Add(f)

        ' Relation fields have an empty DBFieldName; the join pairs in MyJoinFields and
        ' RelJoinFields tell the engine which columns link the two tables.
        If getChildren Then

            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DisplayName = "Bill"
            f.FieldType = FieldType.ObjectField
            f.RelationName = "PayBill"
            f.MyJoinFields = New String() {"BILL_ID"}
            f.RelJoinFields = New String() {"BILL_ID"}
            ' Each related object supplies its own searchable description through
            ' ISearchableObjectProvider, created from a new instance of that type.
            Dim vBill As SearchObject.ISearchableObjectProvider = New Voucher
            f.SearchableObject = vBill.getSearchableObject(GetType(Voucher))
            f.SubItemType = SubItemType.OneToOne
            f.TableName = "BILL"
            f.XmlName = "PAYBILL"
            f.XmlTableName = TableName
            ret.Add(f)

            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DisplayName = "Bill Item Pay"
            f.FieldType = FieldType.ObjectField
            f.RelationName = "PayBillItemPay"
            f.MyJoinFields = New String() {"PAYMENT_ID"}
            f.RelJoinFields = New String() {"PAYMENT_ID"}
            Dim vBillItemPay As SearchObject.ISearchableObjectProvider = New BillItemPay
            f.SearchableObject = vBillItemPay.getSearchableObject(GetType(BillItemPay))
            f.SubItemType = SubItemType.OneToMany
            f.TableName = "BILL_ITEM_PAYMENT"
            f.XmlName = "PAYBILL"
            f.XmlTableName = TableName
            ret.Add(f)


            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DisplayName = "Received By Staff"
            f.FieldType = FieldType.ObjectField
            f.RelationName = "PAYSTAFF"
            f.MyJoinFields = New String() {"PAYMENT_RECEIVED_STAFF_ID"}
            f.RelJoinFields = New String() {"STAFF_ID"}
            Dim vstaff As SearchObject.ISearchableObjectProvider = New Staff
            f.SearchableObject = vstaff.getSearchableObject(GetType(Staff))
            f.SubItemType = SubItemType.OneToOne
            f.TableName = "STAFF"
            f.XmlName = "PAYSTAFF"
            f.XmlTableName = TableName
            ret.Add(f)
        End If

        Return ret
    End Function


    ''' <summary>
    ''' The selectable fields are the same set as the searchable ones, with children included when
    ''' asked for.
    ''' </summary>
    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields

        Return GetSearchableFields(getChildren)

    End Function

    ''' <summary>
    ''' Building the where clause is left to a new DataSetCreator, which receives this object's
    ''' table name.
    ''' </summary>
    Public Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim vCreator As DataSetCreator = New DataSetCreator


        Return vCreator.getWhereCond(rpt, TableName)

    End Function

    ''' <summary>
    ''' Building the dataset is also left to a new DataSetCreator; the report alone decides what is
    ''' loaded.
    ''' </summary>
    Public Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim vCreator As DataSetCreator = New DataSetCreator

        Return vCreator.GetDataSet(rpt)

    End Function

#End Region

End Class
