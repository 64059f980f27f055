' Static methods read and write the vaccine master and vaccine category tables through a pooled
' database handler. Each method borrows a handler from DBPoolHandlerFactory, runs one query, and
' hands the handler back in a Finally block. That way the handler is released whether the query
' succeeds or throws. No state is kept between calls, so the methods can be called in any order.
Imports HWSCommon
Imports GPC.HIC.Interfaces

Public Class VaccineMasterDBLayer
    Implements IVaccineProvider


#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

    ''' <summary>
    ''' Gets the active vaccines that are reported to ACIR from DB and returns a data table.
    ''' </summary>
    Public Shared Function GetActiveAcirVaccineList() As DataTable
        Dim strQry As String
        Dim dbHand As IDBHandler
        ' The comma join keeps only vaccines whose HVACC_ID matches a category row. The ISDEL and
        ' ISNOTACIR flags count as unset when they are '0' or null, so a row with null in both
        ' columns is returned.
        strQry = "select HVACCINE_MASTER.*,HVAC_CATEGORY.HVACC_CAT_NAME from  " & _
                "HVACCINE_MASTER, HVAC_CATEGORY where HVAC_CATEGORY.HVACC_ID = " & _
                "HVACCINE_MASTER.HVACC_ID and (HVACCINE_MASTER.HVACM_ISDEL = '0' or HVACCINE_MASTER.HVACM_ISDEL is null) and (HVACCINE_MASTER.HVACM_ISNOTACIR = '0' or HVACCINE_MASTER.HVACM_ISNOTACIR is null)"
        dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            Return dbHand.getDataTable(strQry)
        Catch excp As Exception
            Throw
        Finally
            ' This runs after the Return above, releasing the handler once the table has been
            ' built.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Function

    ''' <summary>
    ''' Gets the Vaccine list from DB and returns a data table
    ''' </summary>
    Public Shared Function GetVaccineList() As DataTable
        Dim strQry As String
        Dim dbHand As IDBHandler
        ' This is the same join without the flag filters, so deleted and non-ACIR vaccines are
        ' included, but vaccines without a matching category are still left out.
        strQry = "select HVACCINE_MASTER.*,HVAC_CATEGORY.HVACC_CAT_NAME from  " & _
                 "HVACCINE_MASTER, HVAC_CATEGORY where HVAC_CATEGORY.HVACC_ID = " & _
                 "HVACCINE_MASTER.HVACC_ID"
        dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            Return dbHand.getDataTable(strQry)
        Catch excp As Exception
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Function

    ''' <summary>
    ''' Gets the next id from the vaccine sequence
    ''' </summary>
    Public Shared Function GetNextVaccineID() As Integer
        Dim strQry As String
        Dim dbHand As IDBHandler
        Dim dr As IDataReader
        ' GEN_ID advances the SEQ_HVACM_ID_PK generator by 1 and returns the new value from the
        ' single-row rdb$database table. The value is consumed even if no row is ever saved with
        ' it.
        strQry = "select GEN_ID(SEQ_HVACM_ID_PK,1) from rdb$database"
        dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            dr = dbHand.executeQry(strQry)
            If dr.Read Then
                Return CInt(dr.Item(0))
            End If
        Catch excp As Exception
            Throw
        Finally
            ' dr stays Nothing if executeQry throws, so this check avoids a null reference during
            ' cleanup.
            If dr IsNot Nothing Then dr.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Function

    Public Shared Sub SaveVaccineList(ByVal dt As DataTable)
        Dim strQry As String
        Dim dbHand As IDBHandler
        ' The select names every column of HVACCINE_MASTER and is passed to saveDataTable together
        ' with the table.
        strQry = "select * from HVACCINE_MASTER"

        dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            dbHand.saveDataTable(dt, strQry)
        Catch excp As Exception
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Sub

    Public Shared Function GetCategoryList() As DataTable
        Dim strQry As String
        Dim dbHand As IDBHandler

        strQry = "select * from HVAC_CATEGORY"
        dbHand = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            Return dbHand.getDataTable(strQry)
        Catch excp As Exception
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbHand, False)
        End Try
    End Function

#Region " IVaccineProvider "

    Public Function GetByCode(ByVal code As String) As GPC.HIC.Interfaces.IVaccine Implements GPC.HIC.Interfaces.IVaccineProvider.GetByCode
        Return Nothing
    End Function

#End Region

End Class
