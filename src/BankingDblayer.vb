Imports HWSCommon
''' <summary>
''' Shared data-access routines for banking periods. Apart from DeleteRecord, which uses the
''' caller's handler, each public routine takes a handler from the pool and frees it in Finally.
''' Failures are traced and rethrown, most as a new Exception with a fixed message.
''' </summary>
Public Class BankingDBLayer
    ''' <summary>
    ''' Builds a query over BANKING from two control collections: c holds text criteria picked out
    ''' by control Name, and cDt holds a from/to date pair. Conditions on the banking row collect in
    ''' fld. Conditions on detail rows collect in entity and become a BK_ID IN subquery on
    ''' BANKING_DETAILS. Results are loaded without their detail lists.
    ''' </summary>
    Public Shared Function search(ByVal c As CustomControls.CustomControlCollection, ByVal cDt As CustomControls.CustomControlCollection, ByVal IsByOpenDt As Boolean) As Bankings
        Dim sql As String
        Dim entity As String
        Dim retobj As Bankings
        Dim i As Integer
        Dim ctl As CustomControls.ICustomControl
        Dim count As Integer = 0
        Dim qrystr As String
        Dim hdlr As IDBHandler
        Dim fld, tbl, pflds As String
        Dim subquery As String

        For i = 0 To c.count - 1
            ctl = c.item(i)
            pflds = ctl.Text
            ' Join detail conditions with AND before the next one. The EndsWith check stops a
            ' doubled AND when the previous control added nothing.
            If Not MdlCommon.IsBlank(entity) AndAlso Not entity.EndsWith(" AND ") Then
                entity = entity & " AND "
            End If
            If count > 0 Then
                fld = fld & " AND "
            End If
            ' Control names are compared case-insensitively, and an unrecognised name adds no
            ' condition.
            If StrComp(ctl.Name, "txtBkCode", CompareMethod.Text) = 0 Then
                ' Only the bank code filters BANKING directly. getOperator sees the raw text, then
                ' the value is upper-cased and '*' becomes '%', so "ab*" yields BKC_CODE LIKE
                ' 'AB%'.
                tbl = " BKC_CODE " & getOperator(pflds) & _
                    DBFunction.StringToDB(UCase(pflds.Replace("*", "%")))
                count = count + 1
            ElseIf StrComp(ctl.Name, "txtPatient", CompareMethod.Text) = 0 Then
                ' Patient name and reference are always substring matches. Single quotes are
                ' doubled so a value containing an apostrophe stays a valid literal.
                entity = entity & String.Format(" PATIENT_NAME LIKE '%{0}%' ", Replace(ctl.Text, "'", "''")).Replace("*", "%")
            ElseIf StrComp(ctl.Name, "txtInvoiceNo", CompareMethod.Text) = 0 Then
                ' getOperator chooses an exact or pattern match. Invoice text 12* becomes
                ' BILL_INVOICE_NO LIKE '12%', while 123 becomes BILL_INVOICE_NO = '123'. The '*'
                ' replacement runs over the whole formatted fragment.
                entity = entity & String.Format(" BILL_INVOICE_NO {0} '{1}' ", getOperator(ctl.Text), Replace(ctl.Text, "'", "''")).Replace("*", "%")
            ElseIf StrComp(ctl.Name, "txtRcptNo", CompareMethod.Text) = 0 Then
                entity = entity & String.Format(" PAYMENT_RECEIPT_NO {0} '{1}' ", getOperator(ctl.Text), Replace(ctl.Text, "'", "''")).Replace("*", "%")
            ElseIf StrComp(ctl.Name, "txtRef", CompareMethod.Text) = 0 Then
                entity = entity & String.Format(" BKD_GENRMSG LIKE '%{0}%' ", Replace(ctl.Text, "'", "''")).Replace("*", "%")
            ElseIf StrComp(ctl.Name, "txttype", CompareMethod.Text) = 0 Then
                entity = entity & String.Format(" BKD_PAYTYPE {0} '{1}' ", getOperator(ctl.Text), Replace(ctl.Text, "'", "''")).Replace("*", "%")
            End If
            fld = fld & tbl
        Next
        If cDt.Count > 0 Then
            ' IsByOpenDt picks which date column the range applies to.
            Dim debit As String = IIf(IsByOpenDt, " DT_OPEN ", " DT_CLOSE ")
            If count > 0 Then
                fld = fld & " AND "
            End If

            ' Whenever cDt is non-empty it must hold the from box at index 0 and the to box at
            ' index 1. The lower bound is always applied.
            Dim dt_from As CustomControls.CDateTextBox = cDt.item(0)
            Dim qryFrom As String = debit & " >=" & DBFunction.DateToDB(dt_from.Value)
            Dim qryTo As CustomControls.CDateTextBox = cDt.item(1)
            Dim qrybettw As String
            ' The upper bound is added only when the to box shows something other than its default
            ' text, so an untouched to box gives an open-ended range.
            If StrComp(qryTo.Text, qryTo.defaultText, CompareMethod.Text) <> 0 Then
                qrybettw = " AND " & debit & " <=" & DBFunction.DateToDB(qryTo.Value)
            End If
            subquery = qryFrom & qrybettw
            fld = fld & subquery
            count = count + 1
        End If

        ' RemoveTrailingAND also upper-cases the whole fragment, including quoted search values.
        fld = RemoveTrailingAND(Trim(fld))
        entity = RemoveTrailingAND(Trim(entity))

        sql = " SELECT * FROM BANKING "
        ' There are four outcomes. Both parts give WHERE fld AND BK_ID IN (...), and detail
        ' criteria alone give WHERE BK_ID IN (...). Banking criteria alone give WHERE fld, and no
        ' criteria returns every banking.
        If Not MdlCommon.IsBlank(entity) Then
            sql = sql & " WHERE " & fld
            If Not MdlCommon.IsBlank(fld) Then
                sql = sql & " AND BANKING.BK_ID IN (SELECT  BANKING_DETAILS.BK_ID FROM BANKING_DETAILS WHERE " & entity & ")"
            Else
                sql = sql & " BANKING.BK_ID IN (SELECT  BANKING_DETAILS.BK_ID FROM BANKING_DETAILS WHERE " & entity & ")"
            End If
        ElseIf Not MdlCommon.IsBlank(fld) Then
            sql = sql & " WHERE " & fld
        End If
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            qrystr = sql
            Dim r As IDataReader = hdlr.executeQry(qrystr)
            retobj = Make(r, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BankingDBLayer:search: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try

        Return retobj


    End Function
    ''' <summary>
    ''' Upper-cases the text and, if it ends in AND, cuts those three letters, so "X = 1 AND"
    ''' becomes "X = 1 ". Callers trim first so a trailing space does not hide the AND.
    ''' </summary>
    Private Shared Function RemoveTrailingAND(ByVal qry As String) As String
        Dim query As String
        Try
            qry = UCase(qry)
            If Not qry.EndsWith("AND") Then
                Return qry
            Else
                query = qry.Substring(0, qry.Length - 3)
            End If
            Return query
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BankingDBLayer:RemoveTrailingAND: " & ex.Message)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Any '*' or '_' in the user text makes the comparison LIKE; otherwise it is an equality. '_'
    ''' is already an SQL single-character wildcard, so it passes through unchanged.
    ''' </summary>
    Private Shared Function getOperator(ByVal param As String) As String
        Try
            Dim pos As Integer
            pos = param.IndexOf("*")

            If pos > -1 OrElse param.IndexOf("_") > -1 Then
                Return " LIKE "
            Else
                Return " = "
            End If
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BillDBLayer:getOperator: " & ex.Message)
            Throw ex
        End Try
    End Function

    Public Shared Function GetBankingByID(ByVal id As String) As Bankings
        Dim sql As String
        sql = "select * from banking where bk_id = {0}"
        ' A non-numeric id becomes NULL, and in SQL bk_id = NULL matches no row, so the result is
        ' an empty collection rather than a syntax error.
        If Not IsNumeric(id) Then id = "NULL"
        sql = String.Format(sql, id)
        Dim hdlr As IDBHandler
        Dim retobj As Bankings
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As IDataReader = hdlr.executeQry(sql)
            ' getFull True also loads each banking's detail list.
            retobj = Make(r, True)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: GetBankingByID " & ex.Message)
            Throw New Exception("Could not retrieve Banking for the given id. (GetBankingByID)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return retobj
    End Function
    Public Shared Function GetOpenBanking() As Bankings
        Dim sql As String
        ' Open periods are those with no close date. Any number of rows may come back, each with
        ' its details.
        sql = "select * from banking where dt_close is null"
        Dim hdlr As IDBHandler
        Dim retobj As Bankings
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As IDataReader = hdlr.executeQry(sql)
            retobj = Make(r, True)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: GetOpenBanking " & ex.Message)
            Throw New Exception("Could not retrieve Banking which is currently open. (GetOpenBanking)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return retobj
    End Function

    ''' <summary>
    ''' Runs on the caller's handler and does not free it, so the delete takes part in whatever the
    ''' caller is doing on that connection. It passes the payment's ID and sequence to
    ''' banking_delete.
    ''' </summary>
    Public Shared Function DeleteRecord(ByVal hdlr As IDBHandler, ByVal pay As Payment) As Boolean
        Dim qry As String = "execute procedure banking_delete({0},{1})"
        Try
            hdlr.executeCmd(String.Format(qry, DBFunction.IntToDB(pay.PaymentID), DBFunction.IntToDB(pay.PaymentSequence)))
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: DeleteRecord " & ex.Message)
            Throw New Exception("Could not delete the banking detail record. (DeleteRecord)")
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Closes through one banking_closeall call with the closing staff code. The first column of
    ''' the returned row is the close number, which is copied onto every banking in bks. If no row
    ''' comes back, each banking gets 0, the Integer default.
    ''' </summary>
    Public Shared Function ProcessBankingAll(ByVal bks As Bankings, ByVal cd As String) As Boolean
        Dim closeNumber As Integer
        Dim qry As String = "select * from banking_closeall('{0}')"
        Dim hdlr As IDBHandler
        qry = String.Format(qry, Replace(cd, "'", "''"))
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As IDataReader = hdlr.executeQry(qry)
            If r.Read Then
                closeNumber = DBFunction.DBToInt(r(0))
            End If
            For Each bk As Banking In bks
                bk.BkgCloseNo = closeNumber
            Next
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: ProcessBankingAll " & ex.Message)
            Throw New Exception("Could not close Banking. (ProcessBankingAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return True
    End Function

    Public Shared Function ReverseBankingDetail(ByVal bkds As BankingDetails) As Boolean
        Dim hdlr As IDBHandler
        Dim pid As Integer = -1
        Dim qry As String = "select * from BANKINGDETAIL_REOPEN({0})"
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            For Each b As BankingDetail In bkds
                ' Reopens detail rows one call at a time on the same handler, so a failure
                ' part-way leaves the earlier calls already sent.
                Dim qry1 As String = String.Format(qry, DBFunction.DBToInt(b.ID))
                hdlr.executeCmd(qry1)
            Next
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: ReverseBankingDetail " & ex.Message)
            Throw New Exception("Could not reverse BankingDetail. (ReverseBankingDetail)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return True
    End Function

    Public Shared Function ProcessBanking(ByVal bks As Bankings, ByVal cd As String) As Boolean
        Dim closeNumber As Integer = -1
        ' Closes each banking in turn and passes along the close number from the previous call.
        ' The first call sends -1, and if it returns 57 the next call sends 57. A banking whose
        ' call returns no row keeps its old BkgCloseNo, and the last known number is passed on.
        Dim qry As String = "select * from BANKING_CLOSE({0}, '{1}', '{2}', '{3}')"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            For Each b As Banking In bks
                Dim qry1 As String = String.Format(qry, b.ID, Replace(b.BankCode, "'", "''"), Replace(cd, "'", "''"), DBFunction.DBToInt(closeNumber))
                Dim r As IDataReader = hdlr.executeQry(qry1)
                If r.Read Then
                    closeNumber = DBFunction.DBToInt(r(0))
                    b.BkgCloseNo = closeNumber
                End If
            Next
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: ProcessBanking " & ex.Message)
            Throw New Exception("Could not close Banking. (ProcessBanking)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return True
    End Function

    Public Shared Function ReverseBankingAll(ByVal bks As Bankings) As Boolean
        Dim qry As String = "execute procedure banking_reopenall({0})"
        Dim hdlr As IDBHandler
        ' Only the first banking's close number is sent, so bks must not be empty and its other
        ' items are not read.
        qry = String.Format(qry, bks(0).BkgCloseNo)
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr.executeCmd(qry)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: ReverseBankingAll " & ex.Message)
            Throw New Exception("Could not reopen Banking. (ReverseBankingAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return True
    End Function
    Public Shared Function ReverseBanking(ByVal bks As Bankings) As Boolean
        Dim qry As String = "execute procedure banking_reopen({0})"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            For Each b As Banking In bks
                ' Reopens each banking by its own ID, one call per item on a shared handler.
                Dim qry1 As String = String.Format(qry, b.ID)
                hdlr.executeCmd(qry1)
            Next
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: BankingDBLayer Method: ReverseBanking " & ex.Message)
            Throw New Exception("Could not reopen Banking. (ReverseBanking)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Turns every reader row into a Banking and closes the reader in Finally, whether loading
    ''' succeeds or not. Values go through the property setters, so negative cash, EFTPOS, credit
    ''' and online totals are stored as zero. A failing row is traced and rethrown with Throw,
    ''' keeping its stack trace, and no partial collection is returned.
    ''' </summary>
    Private Shared Function Make(ByVal r As IDataReader, ByVal getFull As Boolean) As Bankings
        Dim col As Bankings
        col = New Bankings
        Try
        Do While r.Read
            Try
                Dim bk As Banking
                bk = New Banking
                With bk
                    .ID = DBFunction.DBToInt(r("BK_ID"))
                    .BankCode = DBFunction.DBtoString(r("BKC_CODE"))
                    .CloseByStaffCode = DBFunction.DBtoString(r("STAFFCODE_CLOSE"))
                    .DateClose = DBFunction.DBToDate(r("DT_CLOSE"))
                    .DateLastBkg = DBFunction.DBToDate(r("DT_LASTBKG"))
                    .DateOpen = DBFunction.DBToDate(r("DT_OPEN"))
                    .DBCash = DBFunction.DBToDecimal(r("TOTAL_CASH"), True)
                    .DBCheque = DBFunction.DBToDecimal(r("TOTAL_CHEQUE"), True)
                    .DBGST = DBFunction.DBToDecimal(r("TOTAL_GST"), True)
                    .DBcr = DBFunction.DBToDecimal(r("TOTAL_CR"), True)
                    .DBeft = DBFunction.DBToDecimal(r("TOTAL_EFTPOS"), True)
                    .DBonline = DBFunction.DBToDecimal(r("TOTAL_ONLINEBK"), True)
                    .DBOthers = DBFunction.DBToDecimal(r("TOTAL_OTHERS"), True)
                    .IDLastBanking = DBFunction.DBToInt(r("LAST_BKID"))
                    .BkgCloseNo = DBFunction.DBToInt(r("BANK_CLOSENO"))
                    If getFull Then
                        ' Assigning through the property replaces the constructor's empty list and
                        ' moves the ListChanged handler onto the loaded one.
                        .BankingDetails = BankingDetailDBLayer.GetBankingDetail(bk)
                    End If
                End With
                col.Add(bk)
            Catch ex As Exception
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BankingDBLayer:Make: " & ex.Message)
                Throw
            End Try
        Loop
        Finally
            r.Close()
        End Try
        Return col
    End Function

End Class
