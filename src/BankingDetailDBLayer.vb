Imports HWSCommon
Imports HWSCOMMON.DBFunction
Imports HWSCOMMON.MdlCommon

''' <summary>
''' Builds SQL text for banking_details and runs it through a pooled handler. Each public method
''' borrows a handler from DBPoolHandlerFactory and frees it in its Finally block.
''' </summary>
Public Class BankingDetailDBLayer
    ''' <summary>
    ''' Caps how many IDs go into one IN list. For example, 120 matching IDs become three statements
    ''' of 50, 50 and 20.
    ''' </summary>
    Private Const MAX_IN_QRY As Integer = 50

    ''' <summary>
    ''' Placeholders are the value, the operator and the target. cmdBKD targets single detail rows
    ''' by BKD_ID, and cmdBK targets all details of one banking by BK_ID.
    ''' </summary>
    Private Shared cmdBKD As String = "update banking_details set BKD_ISRECON = {0} where BKD_ID {1} {2}"
    Private Shared cmdBK As String = "update banking_details set BKD_ISRECON = {0} where BK_ID {1} {2}"

    ''' <summary>
    ''' Controls in c are matched by Name. The bank code filter goes with the date filters into the
    ''' join on BANKING, and the other fields filter BANKING_DETAILS columns. cDt holds the from box
    ''' at item 0 and the to box at item 1. IsByOpenDt picks DT_OPEN or DT_CLOSE.
    ''' </summary>
    Public Shared Function search(ByVal c As CustomControls.CustomControlCollection, ByVal cDt As CustomControls.CustomControlCollection, ByVal IsByOpenDt As Boolean) As BankingDetails
        Dim i As Integer = 0
        Dim qry As String, whrclause As String, j As Integer
        Dim newHdlr As HWSCOMMON.IDBHandler
        Dim oprWhere As String, innerWhere As String

        Dim ctrl As CustomControls.ICustomControl
        For j = 0 To c.Count - 1
            ctrl = c.item(j)
            Dim cr As CustomControls.ICustomControl = ctrl
            Dim val As String = cr.Text

            ' Once the clause has text, an AND joins each further field except the bank code,
            ' which goes to the separate join condition.
            If Not IsBlank(whrclause) AndAlso StrComp(ctrl.Name, "txtBkCode", CompareMethod.Text) <> 0 Then
                whrclause = whrclause & " AND "
            End If
            If i > 0 Then
                oprWhere = oprWhere & " AND "
            End If
            'Bank code
            If StrComp(ctrl.Name, "txtBkCode", CompareMethod.Text) = 0 Then

                ' The bank code is upper-cased with * turned into %. The operator becomes LIKE
                ' when the text holds * or _, so "AB*" gives BKC_CODE LIKE 'AB%'.
                innerWhere = " BKC_CODE " & getOperator(val) & StringToDB(UCase(val.Replace("*", "%")), False, True, True)
                i = i + 1
            Else

                If StrComp(ctrl.Name, "txtPatient", CompareMethod.Text) = 0 Then
                    ' Patient name and reference are always substring matches, with % on both
                    ' sides. Quotes are doubled, and * becomes % across the whole formatted
                    ' fragment.
                    whrclause = whrclause & String.Format(" PATIENT_NAME LIKE '%{0}%' ", ctrl.Text.Replace("'", "''")).Replace("*", "%")
                ElseIf StrComp(ctrl.Name, "txtInvoiceNo", CompareMethod.Text) = 0 Then
                    ' For example, "12*" gives BILL_INVOICE_NO LIKE '12%', while "123" gives
                    ' BILL_INVOICE_NO = '123'.
                    whrclause = whrclause & String.Format(" BILL_INVOICE_NO {0} '{1}' ", getOperator(ctrl.Text), ctrl.Text.Replace("'", "''")).Replace("*", "%")
                ElseIf StrComp(ctrl.Name, "txtRcptNo", CompareMethod.Text) = 0 Then
                    whrclause = whrclause & String.Format(" PAYMENT_RECEIPT_NO {0} '{1}' ", getOperator(ctrl.Text), ctrl.Text.Replace("'", "''")).Replace("*", "%")
                ElseIf StrComp(ctrl.Name, "txtRef", CompareMethod.Text) = 0 Then
                    whrclause = whrclause & String.Format(" BKD_CHEQUEACCNO LIKE '%{0}%' ", ctrl.Text.Replace("'", "''")).Replace("*", "%")
                ElseIf StrComp(ctrl.Name, "txttype", CompareMethod.Text) = 0 Then
                    whrclause = whrclause & String.Format(" BKD_PAYTYPE {0} '{1}' ", getOperator(ctrl.Text), ctrl.Text.Replace("'", "''")).Replace("*", "%")
                End If
            End If
            oprWhere = oprWhere & innerWhere
        Next j

        If cDt.Count > 0 Then
            Dim dt As String = IIf(IsByOpenDt, " DT_OPEN ", " DT_CLOSE ")
            If i > 0 Then
                oprWhere = oprWhere & " AND "
            End If
            Dim dtOpen As CustomControls.CDateTextBox = CType(cDt.item(0), CustomControls.CDateTextBox)
            ' The lower date bound is always applied. The upper bound is added only when the to
            ' box text differs from its defaultText, so a from date with an untouched to box gives
            ' just ">=".
            Dim inner As String = dt & " >=" & DateToDB(dtOpen.Value)

            Dim dtClose As CustomControls.CDateTextBox = CType(cDt.item(1), CustomControls.CDateTextBox)
            Dim inner2 As String
            If StrComp(dtClose.Text, dtClose.defaultText, CompareMethod.Text) <> 0 Then
                inner2 = " AND " & dt & " <=" & DateToDB(dtClose.Value)
            End If

            Dim full As String = inner & inner2
            oprWhere = oprWhere & full
            i = i + 1
        End If

        ' Strips a trailing AND left by the field loops before the pieces are joined into the
        ' query.
        oprWhere = RemoveTrailingAND(Trim(oprWhere))
        whrclause = RemoveTrailingAND(Trim(whrclause))

        qry = " SELECT * FROM BANKING_DETAILS "
        If Not IsBlank(oprWhere) Then
            ' All filters land in the JOIN's ON condition. For this inner join, that selects the
            ' same rows as a WHERE clause would.
            qry += " JOIN BANKING ON BANKING.BK_ID = BANKING_DETAILS.BK_ID AND " & oprWhere
            If Not IsBlank(whrclause) AndAlso Not Trim(qry).EndsWith("AND") Then
                qry += " AND "
            End If
            qry += whrclause
        ElseIf Not IsBlank(whrclause) Then
            qry += " WHERE " & whrclause
        End If

        Try
            newHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As IDataReader
            r = newHdlr.executeQry(qry)
            ' Make reads and closes the reader before Finally returns the handler to the pool.
            Dim bds As BankingDetails = Make(r)
            Return bds
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled(), "BankingDetailDBLayer:search: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
        End Try
    End Function
    ''' <summary>
    ''' Returns the text upper-cased in every case, and drops the last three characters only when it
    ''' ends in AND. For example, "a = 1 and" becomes "A = 1 ".
    ''' </summary>
    Private Shared Function RemoveTrailingAND(ByVal qry As String) As String
        Try
            qry = UCase(qry)
            If Not qry.EndsWith("AND") Then
                Return qry
            End If
            Return qry.Substring(0, qry.Length - 3)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled(), "BankingDBLayer:RemoveTrailingAND: " & ex.Message)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Both * and _ switch to LIKE; _ is passed to SQL unchanged, where it matches any one
    ''' character.
    ''' </summary>
    Private Shared Function getOperator(ByVal param As String) As String
        Try
            If param.IndexOf("*") > -1 OrElse param.IndexOf("_") > -1 Then
                Return " LIKE "
            End If
            Return " = "
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled(), "BankingDetailDBLayer:getOperator: " & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Loads every detail row of one banking, with the ID formatted into the query as a number.
    ''' </summary>
    Public Shared Function GetBankingDetail(ByVal bk As Banking) As BankingDetails
        Dim qry As String = "select * from banking_details where bk_id = {0}"
        qry = String.Format(qry, bk.ID)
        Dim newHdlr As HWSCOMMON.IDBHandler
        Try
            newHdlr = HWSCOMMON.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim r As IDataReader = newHdlr.executeQry(qry)
            Dim bds As BankingDetails = Make(r)
            Return bds
        Catch ex As Exception
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled(), "Class: BankingDetailDBLayer Method: ReconcileBankingDetail " & ex.Message)
            Throw New Exception("Could not reconcile BankingDetail. (ReconcileBankingDetail)")
        Finally
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
        End Try

    End Function
    ''' <summary>
    ''' Formats one of the command templates and executes it. It returns True on success, and
    ''' failures surface as exceptions from executeCmd. The row's dirty flag is cleared only when a
    ''' row is passed.
    ''' </summary>
    Private Shared Function RunQuery(ByVal cm As String, ByVal bk As BankingDetail, ByVal newHdlr As HWSCOMMON.IDBHandler, ByVal val As String, ByVal opr As String, ByVal id As String) As Boolean
        Dim qry As String = String.Format(cm, val, opr, id)
        newHdlr.executeCmd(qry)
        If Not bk Is Nothing Then
            bk.ClearDirty()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs one statement per banking through a single handler, marking all its detail rows
    ''' reconciled by BK_ID. Afterwards only the collection's flag is cleared, not the flags of
    ''' individual rows.
    ''' </summary>
    Public Shared Function ReconcileBankingAll(ByVal bks As Bankings) As Boolean
        Dim newHdlr As HWSCOMMON.IDBHandler
        Try
            newHdlr = HWSCOMMON.DBPoolHandlerFactory.GetInstance().getNewHandler()
            For Each bk As Banking In bks
                RunQuery(cmdBK, Nothing, newHdlr, HWSCOMMON.DBFunction.BoolToDB(True), "=", CType(bk.ID, String))
            Next
            bks.ClearDirty()
        Catch ex As Exception
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled(), "Class: BankingDetailDBLayer Method: ReconcileBanking " & ex.Message)
            Throw New Exception("Could not reconcile Banking. (ReconcileBanking)")
        Finally
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Mirrors ReconcileBankingAll, writing False to every detail row of each banking.
    ''' </summary>
    Public Shared Function DeReconcileBankingAll(ByVal bks As Bankings) As Boolean
        Dim newHdlr As HWSCOMMON.IDBHandler
        Try
            newHdlr = HWSCOMMON.DBPoolHandlerFactory.GetInstance().getNewHandler()

            For Each bk As Banking In bks
                RunQuery(cmdBK, Nothing, newHdlr, HWSCOMMON.DBFunction.BoolToDB(False), "=", CType(bk.ID, String))
            Next

            bks.ClearDirty()
        Catch ex As Exception
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled(), "Class: BankingDetailDBLayer Method: DeReconcileBanking " & ex.Message)
            Throw New Exception("Could not dereconcile Banking. (DeReconcileBanking)")
        Finally
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
        End Try
        Return True
    End Function


    ''' <summary>
    ''' For each dirty banking, this writes only dirty detail rows. It first runs batched IN
    ''' statements that un-reconcile rows whose flag is False, then runs those that reconcile rows
    ''' whose flag is True.
    ''' </summary>
    Public Shared Function Save(ByVal bks As Bankings) As Boolean
        Dim i As Integer
        Dim whrClause As System.Collections.ArrayList
        Dim t As String

        Dim newHdlr As HWSCOMMON.IDBHandler
        Try
            newHdlr = HWSCOMMON.DBPoolHandlerFactory.GetInstance().getNewHandler()

            For Each bk As Banking In bks
                If bk.IsDirty Then

                    i = 0
                    whrClause = GetWhereQry(bk.BankingDetails, False, i)
                    For Each t In whrClause
                        RunQuery(cmdBKD, Nothing, newHdlr, HWSCOMMON.DBFunction.BoolToDB(False), "IN", t)
                    Next
                    i = 0
                    whrClause = GetWhereQry(bk.BankingDetails, True, i)
                    For Each t In whrClause
                        RunQuery(cmdBKD, Nothing, newHdlr, HWSCOMMON.DBFunction.BoolToDB(True), "IN", t)
                    Next

                End If
            Next
            bks.ClearDirty()
        Catch ex As Exception
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled(), "Class: BankingDetailDBLayer Method: Save " & ex.Message)
            Throw New Exception("Could not Save Banking. (Save)")
        Finally
            HWSCOMMON.DBPoolHandlerFactory.GetInstance().freeDBHandler(newHdlr, False)
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Returns IN lists such as "(7, 9, 12)" for dirty rows whose reconcile flag equals condition.
    ''' Those IDs first build "7, 9, 12, ", which is trimmed before the last comma is removed. i
    ''' accumulates the match count for the caller.
    ''' </summary>
    Private Shared Function GetWhereQry(ByVal col As BankingDetails, ByVal condition As Boolean, ByRef i As Integer) As System.Collections.ArrayList
        Dim qry As String = ""
        Dim j As Integer = 0
        Dim whrClause As New System.Collections.ArrayList
        Dim bd As BankingDetail
        For Each bd In col
            ' A full chunk is flushed only when the loop reaches a further row. The check after
            ' the loop catches a final chunk, including one of exactly 50.
            If j >= BankingDetailDBLayer.MAX_IN_QRY Then
                whrClause.Add("(" & Trim(qry).TrimEnd(","c) & ")")
                qry = ""
                j = 0
            End If
            If bd.IsDirty AndAlso bd.IsReconciled = condition Then
                qry = qry & bd.ID & ", "
                i = i + 1
                j = j + 1
            End If
        Next
        ' With no matching rows, the list stays empty and the caller runs no statement.
        If Trim(qry) <> "" Then
            whrClause.Add("(" & Trim(qry).TrimEnd(","c) & ")")
        End If
        Return whrClause
    End Function
    ''' <summary>
    ''' Fills each row between BeginEdit and EndEdit. The reader is closed both after the last row
    ''' and before any error is rethrown.
    ''' </summary>
    Private Shared Function Make(ByVal r As IDataReader) As BankingDetails
        Dim col As New BankingDetails
        While r.Read
            Try
                Dim bk As New BankingDetail
                With bk
                    .BeginEdit()
                    .ID = DBFunction.DBToInt(r("BKD_ID"), False)
                    .Amt = DBFunction.DBToDecimal(r("BKD_PAYMENT"), True)
                    .PaymentGST = DBFunction.DBToDecimal(r("PAYMENTGST"), True)
                    .AmtType = DBFunction.DBtoString(r("BKD_PAYTYPE"))
                    .BankCode = DBFunction.DBtoString(r("BK_CODE"))
                    .BankingID = DBFunction.DBToInt(r("BK_ID"), False)
                    .BillID = DBFunction.DBToInt(r("BILL_ID"), False)
                    ' Goes through the IsReconciled setter, so the change events fire here. No
                    ' list handler is attached yet, because the row is added to col only after
                    ' EndEdit.
                    .IsReconciled = DBFunction.DBToBool(r("BKD_ISRECON"))
                    .Msg = DBFunction.DBtoString(r("BKD_GENRMSG"))
                    .PaymentDate = DBFunction.DBToDate(r("PAYMENT_DATE"))
                    .PaymentID = DBFunction.DBToInt(r("PAYMENT_ID"), False)
                    .RcvdByStaffCode = DBFunction.DBtoString(r("BKD_STAFFCODE"))
                    .PaySequence = DBFunction.DBToInt(r("PAYMENT_SEQUENCE"), False)
                    ' Invoice and receipt numbers are read as integers and then turned into text.
                    .BillInvno = CStr(DBFunction.DBToInt(r("BILL_INVOICE_NO"), False))
                    .PatName = DBFunction.DBtoString(r("PATIENT_NAME"))
                    .PayRecpNo = CStr(DBFunction.DBToInt(r("PAYMENT_RECEIPT_NO"), False))
                    .EndEdit()
                End With
                col.Add(bk)
            Catch ex As Exception
                r.Close()
                Throw
            End Try
        End While
        r.Close()
        Return col
    End Function

End Class
