Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' The interaction data of one product and formulation from the drug tables: its generics
''' (Australian and non-Australian formulations alike) and the interaction class of each. The
''' generics are read on first use of IADatas; GetInteractions compares the classes of two products
''' through MIMSInteractionDBLayer.
''' </summary>
Public Class IAObject
    Implements IInteraction

    ''' <summary>
    ''' Both codes are fixed by the constructor and are the only inputs to GENERIC_SQL, so one
    ''' object always describes the same product and formulation.
    ''' </summary>
    Private mvarProductCode As Integer
    Private mvarFormulationCode As Integer
    ''' <summary>
    ''' Nothing until IADatas is first read; it then holds the loaded list, which later reads return
    ''' instead of querying again.
    ''' </summary>
    Private mvarIADatas As IADatas

    ''' <summary>
    ''' Each generic is joined to its interaction classes through mims_gencla, so a generic in two
    ''' classes gives two rows and a generic with no class gives none. A generic listed in both
    ''' formulation tables still appears once per class, because the rows come from mims_generic
    ''' filtered by the two IN tests. The order by generic, then class code, is the order of the
    ''' entries in IADatas.
    ''' </summary>
    Private Const GENERIC_SQL As String = "select g.MIMS_GENERIC_CODE, g.MIMS_GENERIC_NAME, c.MIMS_CLACODE, c.MIMS_CLADESC" & _
        " from mims_generic g join mims_gencla gc on gc.MIMS_GENERIC_CODE = g.MIMS_GENERIC_CODE" & _
        " join mims_cla c on c.MIMS_CLACODE = gc.MIMS_CLACODE" & _
        " where g.MIMS_GENERIC_CODE in (select MIMS_GENERIC_CODE from mims_generic_formulation" & _
        " where MIMS_PRODUCT_CODE = @PRODUCT_CODE and MIMS_FORMULATION_CODE = @FORMULATION_CODE)" & _
        " or g.MIMS_GENERIC_CODE in (select MIMS_GENERIC_CODE from mims_non_au_generic_formulation" & _
        " where MIMS_PRODUCT_CODE = @PRODUCT_CODE and MIMS_FORMULATION_CODE = @FORMULATION_CODE)" & _
        " order by g.MIMS_GENERIC_CODE, c.MIMS_CLACODE"

    Public Sub New(ByVal productCode As Integer, ByVal formulationCode As Integer)
        mvarProductCode = productCode
        mvarFormulationCode = formulationCode
    End Sub

    ''' <summary>
    ''' The interaction object of a product and formulation; its data is read when first needed.
    ''' </summary>
    Public Shared Function getIInteraction(ByVal productCode As Integer, ByVal formulationCode As Integer) As IInteraction
        Return New IAObject(productCode, formulationCode)
    End Function

    Public ReadOnly Property ProductCode() As Integer
        Get
            Return mvarProductCode
        End Get
    End Property

    Public ReadOnly Property FormulationID() As Integer Implements IInteraction.FormulationID
        Get
            Return mvarFormulationCode
        End Get
    End Property

    Public ReadOnly Property IADatas() As IADatas Implements IInteraction.IADatas
        Get
            ' If LoadIADatas throws, the field stays Nothing and the next read queries again.
            If mvarIADatas Is Nothing Then mvarIADatas = LoadIADatas()
            Return mvarIADatas
        End Get
    End Property

    Public Function GetInteractions(ByVal I2 As IInteraction) As MIMSInteractions Implements IInteraction.GetInteractions
        Return MIMSInteractionDBLayer.GetInteractions(Me, I2)
    End Function

    ''' <summary>
    ''' One entry per generic and interaction class of the product.
    ''' </summary>
    Private Function LoadIADatas() As IADatas
        Dim ias As New IADatas
        Dim nhdlr As IDBHandler
        Dim reader As IDataReader
        Try
            nhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FbCommand = nhdlr.getCommand
            cmd.CommandText = GENERIC_SQL
            ' Each parameter name occurs twice in GENERIC_SQL, once for each formulation table.
            cmd.Parameters.Add("@PRODUCT_CODE", mvarProductCode)
            cmd.Parameters.Add("@FORMULATION_CODE", mvarFormulationCode)
            reader = cmd.ExecuteReader()
            While reader.Read
                Dim ia As New IAData
                ia.BeginEdit()
                ia.GenericCode = DBFunction.DBToInt(reader, "MIMS_GENERIC_CODE", False)
                ia.GenericName = DBFunction.DBtoString(reader("MIMS_GENERIC_NAME"))
                ia.ClassCode = DBFunction.DBToInt(reader, "MIMS_CLACODE", False)
                ia.ClassName = DBFunction.DBtoString(reader("MIMS_CLADESC"))
                ia.clearDirty()
                ia.clearNew()
                ia.EndEdit()
                ' Add goes through List.Add, so OnInsertComplete in IADatas attaches the entry's
                ' PropertyChanged and RemoveMe handlers.
                ias.Add(ia)
            End While
            reader.Close()
        Catch ex As Exception
            ' The message is traced only when ErrorHandler.TraceBS is enabled; the exception then
            ' propagates to the caller of IADatas.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader IAObject method LoadIADatas:" & ex.Message)
            Throw ex
        Finally
            ' Runs on success and on failure, returning the handler to the pool.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(nhdlr, False)
        End Try
        Return ias
    End Function
End Class
