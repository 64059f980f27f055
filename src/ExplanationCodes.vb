' Looks up the description for an explanation code, from HEXPLANATION_CODE through GetText or from
' HDV_EXPLANATION_CODE through GetDVAText. Each function returns an empty string when no row
' matches. Both follow one pattern: build the query with quotes doubled, borrow a pooled handler,
' read at most the first row, then free the handler. The handler is freed with False after
' success, or with True on failure before the error is rethrown.
Imports HWSCommon
Public Class ExplanationCodes
    Public Shared Function GetText(ByVal code As String) As String
        ' Doubling quotes keeps a code such as A'B inside the literal as 'A''B'; a Nothing code
        ' throws here before any handler is borrowed.
        Dim sql As String = "select * from HEXPLANATION_CODE where HEXPL_CODE = '" & code.Replace("'", "''") & "'"
        Dim ret As String = ""
        Dim dbHander2 As IDBHandler = Nothing
        dbHander2 = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            Dim ds As System.Data.IDataReader = dbHander2.executeQry(sql)
            If ds.Read Then
                ret = ds("HEXPL_DESC").ToString
            End If
            ds.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHander2, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHander2, True)
            Throw
        End Try
        Return ret
    End Function

    Public Shared Function GetDVAText(ByVal code As String) As String
        Dim sql As String = "select * from HDV_EXPLANATION_CODE where HDV_EXPL_CODE = '" & code.Replace("'", "''") & "'"
        Dim ret As String = ""
        Dim dbHander2 As IDBHandler = Nothing
        dbHander2 = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            Dim ds As System.Data.IDataReader = dbHander2.executeQry(sql)
            If ds.Read Then
                ret = ds("HDV_EXPL_DESC").ToString
            End If
            ds.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHander2, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHander2, True)
            Throw
        End Try
        Return ret
    End Function
End Class
