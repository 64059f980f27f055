' Loads bank code rows into a BankCodes collection and writes new or changed items back through
' database functions, taking a pooled handler from HWSCommon for each call and freeing it in
' Finally. GetBankCodes runs a select and hands the reader to Make, which fills each BankCode
' inside a BeginEdit/EndEdit pair and then clears its dirty flag so that freshly loaded items do
' not look changed. Save walks the collection, inserting new items and updating dirty ones, and
' turns database errors that mention IBKC_CODE into a duplicate-code message. Option Compare Text
' makes those InStr checks case-insensitive.
Option Compare Text
Imports System
Imports System.Data
Imports System.Diagnostics
Imports HWSCommon.ErrorHandler

Public Class BankCodeDBLayer

    Public Shared Function GetBankCodes(ByVal getstaff As Boolean, ByVal showdel As Boolean) As BankCodes
        Dim dbh As HWSCommon.IDBHandler
        Dim qry As String
        Dim mybankcodes As New BankCodes

        qry = "select * from bankcode"
        ' With showdel True the filter keeps only rows whose bkc_isdel is null or '0'; with False
        ' every row is returned.
        If showdel = True Then
            qry &= " where bkc_isdel is null or bkc_isdel = '0'"
        End If
        Try
            dbh = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rs As IDataReader
            rs = dbh.executeQry(qry)
            ' Make is always given True here, so each bank code also loads its staff from
            ' StaffFactory by its Code.
            mybankcodes = Make(rs, True)
        Catch ex As System.Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: BankCodeDBLayer Method: GetBankCodes " & ex.Message)
            Throw New System.Exception("Could not retrieve bank codes! (GetBankCodes)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
        End Try
        Return mybankcodes
    End Function

    Public Shared Function Save(ByVal col As BankCodes) As Boolean
        Dim qry As String
        Dim result As Integer
        Dim faclass As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
        Try

            For Each mybankcode As BankCode In col

                ' IsNew is tested first, so an item with an ID of 0 or -1 (the default for a new
                ' BankCode) is inserted whatever its dirty flag; an existing item is written only
                ' when dirty, and clean ones are skipped.
                If mybankcode.IsNew Then
                    qry = "select * from bkc_ins("
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankName, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankBSB, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankACCNo, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankAccName, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.Code, False, True, True)
                    qry &= ")"
                    Try
                        Dim rs As System.Data.IDataReader = faclass.executeQry(qry)
                        If rs.Read Then
                            ' Setting ID from the first column marks the item dirty and makes
                            ' IsNew false, so ClearDirty must follow; for example, an item at -1
                            ' that gets 12 back ends up neither new nor dirty.
                            mybankcode.ID = HWSCommon.DBFunction.DBToInt(rs(0).ToString, False)
                            mybankcode.ClearDirty()
                            rs.Close()
                        End If
                    Catch ex As Exception
                        ' Any error text containing IBKC_CODE, in any letter case, is reported as
                        ' a duplicate of this item's Code.
                        If InStr(ex.Message, "IBKC_CODE") > 0 Then
                            Trace.WriteLineIf(TraceBS.Enabled, "Class: BankCodeDBLayer Method: save " & ex.Message)
                            Dim duplicate As String = String.Format("Bank Code: {0} already exists.", mybankcode.Code)
                            Throw New Exception(duplicate)
                        Else
                            Trace.WriteLineIf(TraceBS.Enabled, "Class: BankCodeDBLayer Method: save " & ex.Message)
                            Throw ex
                        End If
                    End Try

                ElseIf mybankcode.IsDirty Then
                    qry = "select * from bkc_upd("
                    qry &= HWSCommon.DBFunction.IntToDB(mybankcode.ID) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankName, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankBSB, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankACCNo, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.BankAccName, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.StringToDB(mybankcode.Code, False, True, True) & ","
                    qry &= HWSCommon.DBFunction.BoolToDB(CStr(mybankcode.IsDel))
                    qry &= ")"
                    Try
                        Dim rs As IDataReader = faclass.executeQry(qry)
                        If (rs.Read) Then
                            result = HWSCommon.DBFunction.DBToInt(rs(0).ToString, False)
                            ' A result of 0 means success and clears the dirty flag; 100 means
                            ' staff still use the code and throws, which the catch below rethrows;
                            ' any other value leaves the item dirty.
                            Select Case result
                                Case 0
                                    mybankcode.ClearDirty()
                                Case 100
                                    Throw New Exception(String.Format("Bank Code {0} cannot be deleted as it is currently in use by a staff.", mybankcode.Code))
                            End Select
                            rs.Close()
                        End If
                    Catch ex As Exception
                        If InStr(ex.Message, "IBKC_CODE") > 0 Then
                            Trace.WriteLineIf(TraceBS.Enabled, "Class: BankCodeDBLayer Method: save " & ex.Message)
                            Dim duplicate As String = String.Format("Bank Code: {0} already exists.", mybankcode.Code)
                            Throw New Exception(duplicate)
                        Else
                            Trace.WriteLineIf(TraceBS.Enabled, "Class: BankCodeDBLayer Method: save " & ex.Message)
                            Throw ex
                        End If
                    End Try
                End If

            Next

        Catch ex As Exception
            ' A failure stops the loop, so items handled before it keep their new IDs and cleared
            ' flags in memory while later items are untouched.
            faclass.rollbackTransaction(False)
            Throw ex
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(faclass, False)
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Builds the collection from every row of the reader. A row that fails to convert stops the
    ''' build and the error is passed to the caller.
    ''' </summary>
    Private Shared Function Make(ByVal r As System.Data.IDataReader, Optional ByVal GetStaff As Boolean = False) As BankCodes
        Dim col As New BankCodes
        While r.Read()
            Try
                Dim mybankcode As New BankCode
                With mybankcode
                    ' BeginEdit makes each setter record a pending change instead of raising
                    ' PropertyChanged; the item is not in the collection yet, so nothing is
                    ' listening anyway.
                    .BeginEdit()
                    .ID = HWSCommon.DBFunction.DBToInt(r("BKC_ID"), False)
                    .Code = HWSCommon.DBFunction.DBtoString(r("BKC_CODE"))
                    .BankName = HWSCommon.DBFunction.DBtoString(r("BKC_NAME"))
                    .BankAccName = HWSCommon.DBFunction.DBtoString(r("BKC_ACCNAME"))
                    .BankACCNo = HWSCommon.DBFunction.DBtoString(r("BKC_ACCNO"))
                    .BankBSB = HWSCommon.DBFunction.DBtoString(r("BKC_BSB"))
                    .IsDel = HWSCommon.DBFunction.DBToBool(r("BKC_ISDEL"))
                    If GetStaff Then
                        .StaffCol = StaffFactory.getStaffByBankCode(.Code)
                    End If
                    ' The setters above marked the item dirty, so ClearDirty runs after EndEdit to
                    ' leave a loaded row clean.
                    .EndEdit()
                    .ClearDirty()
                End With
                col.Add(mybankcode)

            Catch ex As Exception
                Throw
            End Try
        End While
        ' Add set the collection's IsChanged, so the next IsDirty or IsError read still rescans
        ' the items; this only resets the cached flag.
        col.ClearDirty()
        Return col
    End Function
End Class
