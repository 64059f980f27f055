' Loads and stores SMSPayment records through pooled database handlers. GetAll runs a plain select
' and turns the rows into an SMSPayments collection through Make. Save walks a collection,
' inserting new records through SMSPAYMENT_INS and updating dirty existing ones through
' SMSPAYMENT_UPD. Both public methods trace failures and rethrow them as a generic exception, and
' both return the handler to the pool in their Finally block.
Option Strict Off
Option Explicit On

Imports HWSCommon
Imports System

Public Class SMSPaymentDBLayer

 Public Shared Function GetAll() As SMSPayments
   Dim dbh As IDBHandler
   Dim sql As String
   Dim col As SMSPayments = New SMSPayments
   Dim r As System.Data.IDataReader

   sql = "select * from smspayment"

   Try
     ' The handler and reader are released in Finally, with the reader closed before the handler
     ' goes back to the pool.
     dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
     r = dbh.executeQry(sql)
     col = Make(r)

   Catch ex As Exception
     Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: SmspaymentDBLayer Method: GetAll(): " + ex.Message)
     ' The original exception is only written to the trace; callers receive a fixed message.
     Throw New Exception("Could not retrieve all ! (GetAll)")
   Finally
     If r IsNot Nothing Then r.Close()
     DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
   End Try
   Return col
 End Function

   Public Shared Function Save(ByVal col As SMSPayments) As Boolean
       Dim e As IEnumerator
       Dim payment As SMSPayment
       Dim r As System.Data.IDataReader
       Dim sql As String
       Dim dbh As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler

       Try
           'construct the insert/update sql
           e = col.GetEnumerator
           While e.MoveNext
               payment = CType(e.Current, SMSPayment)
               ' IsNew (Smpid <= 0) selects the insert. Existing records are written only when
               ' dirty, so unchanged rows cost no round trip.
               Select Case payment.IsNew
                   Case True
                       sql = "select * from SMSPAYMENT_INS("
                       sql = sql & DBFunction.DecimalToDB(payment.Smpamt) & ","
                       sql = sql & DBFunction.DecimalToDB(payment.Smpoldcredit) & ","
                       sql = sql & DBFunction.DecimalToDB(payment.Smpnewcredit) & ","
                       sql = sql & DBFunction.StringToDB(payment.Smpvoucherno, False, True, True) & ","
                       sql = sql & DBFunction.TimeStampToDB(payment.Smppaiddt, DBFunction.TimeRange.None)
                       sql = sql & ")"
                       Try
                           r = dbh.executeQry(sql)
                           If r.Read Then
                               ' The first column of the insert result is taken as the new key,
                               ' and assigning it makes the record no longer new. IsDirty is
                               ' cleared afterwards because that setter marks the record dirty
                               ' again. If no row comes back, the record stays new and dirty.
                               payment.Smpid = DBFunction.DBToInt(r.Item(0).ToString(), False)
                               payment.IsDirty = False
                           End If
                       Catch ex As Exception
                           Throw (ex)
                       Finally
                           If r IsNot Nothing Then r.Close()
                       End Try

                   Case Else
                       If payment.IsDirty Then
                           sql = "select * from SMSPAYMENT_UPD("
                           sql = sql & DBFunction.IntToDB(payment.Smpid) & ","
                           sql = sql & DBFunction.DecimalToDB(payment.Smpamt) & ","
                           sql = sql & DBFunction.DecimalToDB(payment.Smpoldcredit) & ","
                           sql = sql & DBFunction.DecimalToDB(payment.Smpnewcredit) & ","
                           sql = sql & DBFunction.StringToDB(payment.Smpvoucherno, False, True, True) & ","
                           sql = sql & DBFunction.TimeStampToDB(payment.Smppaiddt, DBFunction.TimeRange.None)
                           sql = sql & ")"
                           Try
                               dbh.executeCmd(sql)
                               payment.IsDirty = False
                               If r IsNot Nothing Then r.Close()
                           Catch ex As Exception
                               Throw (ex)
                           End Try
                       End If
               End Select
           End While
       Catch ex As Exception
           ' Any failure stops the remaining records. Those already written keep their new Smpid
           ' and cleared dirty flag in memory.
           dbh.rollbackTransaction(False)
           Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: SmspaymentDBLayer Method: Save(): " + ex.Message)
           Throw New Exception("Could not save ! (Save)")
       Finally
           DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
       End Try
       Return True
   End Function

 Private Shared Function Make(ByVal r As System.Data.IDataReader) As SMSPayments

   Dim col As New SMSPayments

   While r.Read
     ' A row whose conversion throws is left out of the result, and reading continues with the
     ' next row.
     Try
       Dim payment As New SMSPayment
       With payment
         ' Loading between BeginEdit and EndEdit holds back the per-field PropertyChanged
         ' notifications, leaving at most one "All" notification. IsDirty is reset afterwards
         ' because each setter marks the record dirty.
         .BeginEdit()
         .Smpid = DBFunction.DBToInt(r.Item("smp_id"), False)
         .Smpamt = DBFunction.DBToDecimal(r.Item("smp_amt"), True)
         .Smpoldcredit = DBFunction.DBToDecimal(r.Item("smp_oldcredit"), True)
         .Smpnewcredit = DBFunction.DBToDecimal(r.Item("smp_newcredit"), True)
         .Smpvoucherno = DBFunction.DBtoString(r.Item("smp_voucherno"))
         .Smppaiddt = DBFunction.DBToTimeStamp(r.Item("smp_paiddt"))
         .EndEdit()
         .IsDirty = False
       End With
       col.Add(payment)
     Catch ex As Exception

     End Try
   End While
   Return col
 End Function

End Class
