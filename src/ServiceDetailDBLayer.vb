Imports FirebirdSql.Data.FirebirdClient
Imports SearchObject

''' <summary>
''' The fee schedule: one SERVICE_DETAIL row per service item (Medicare/DVA item or practice item)
''' with its descriptions, rules and fee levels. The shared methods read items by code or key; an
''' instance describes the table to the search and report tool (ServiceDetail.getSearchableObject).
''' </summary>
Public Class ServiceDetailDBLayer
    Implements ISearchableObject

    Private Const TABLE_NAME As String = "SERVICE_DETAIL"

    ''' <summary>
    ''' The item with this code, or Nothing. Deleted items are found too, so old bills still show
    ''' their items.
    ''' </summary>
    Public Shared Function GetByCode(ByVal code As String) As ServiceDetail
        ' The code is bound as a VarChar parameter rather than joined into the SQL text. If
        ' several rows share a code, GetSingle turns only the first row the reader returns into
        ' the item.
        Return GetSingle("select * from " & TABLE_NAME & " where SERVICE_CODE = @VALUE", code, FbDbType.VarChar)
    End Function

    ''' <summary>
    ''' The item with this key, or Nothing.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer) As ServiceDetail
        ' The key is bound as an Integer parameter, the same way GetByCode binds its code.
        Return GetSingle("select * from " & TABLE_NAME & " where SERVICE_ID = @VALUE", id, FbDbType.Integer)
    End Function

    Private Shared Function GetSingle(ByVal sql As String, ByVal value As Object, ByVal valueType As FbDbType) As ServiceDetail
        Dim item As ServiceDetail = Nothing
        Dim hdlr As HWSCommon.IDBHandler = Nothing
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim cmd As FbCommand = hdlr.getCommand
            ' Clearing first makes @VALUE the only parameter on the handler's command, whatever
            ' was left on it before, so the single Add below is all the query sees.
            cmd.Parameters.Clear()
            cmd.CommandText = sql
            cmd.Parameters.Add("@VALUE", valueType).Value = value
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            ' When the query returns no rows, item stays Nothing. GetByCode and GetByID pass that
            ' on for an unknown code or key.
            If reader.Read Then
                item = New ServiceDetail
                SetData(item, reader)
            End If
            ' The reader is closed before the handler goes back to the pool with False.
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Throw
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Copies one row into item inside an edit and accepts it, so the loaded values are not
    ''' pending changes. The fee setters also fill the item's cost table.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As ServiceDetail, ByVal reader As IDataReader)
        ' The converters come in two forms. DBToNullInt and DBToNullDecimal take the reader and a
        ' column name, so the item can hold no value. DBtoString, DBToBool, DBToNullDate and
        ' DBToNullTimestamp take the raw column value. A new column must follow the same form as
        ' its neighbours, and every name must exist in the select * result, or the reader's
        ' indexer fails.
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "SERVICE_ID")
        item.Code = FBDBFunction.DBtoString(reader("SERVICE_CODE"))
        item.HName = FBDBFunction.DBtoString(reader("SERVICE_H_NAME"))
        item.HIsMBS = FBDBFunction.DBToBool(reader("SERVICE_H_IS_M_B_S"))
        item.HIsDVA = FBDBFunction.DBToBool(reader("SERVICE_H_IS_D_V_A"))
        item.HIsDVAAllied = FBDBFunction.DBToBool(reader("SERVICE_H_IS_D_V_A_ALLIED"))
        item.HBillDesc = FBDBFunction.DBtoString(reader("SERVICE_H_BILL_DESC"))
        item.MSubItemNum = FBDBFunction.DBtoString(reader("SERVICE_M_SUB_ITEM_NUM"))
        item.MStartDate = FBDBFunction.DBToNullDate(reader("SERVICE_M_START_DATE"))
        item.MEndDate = FBDBFunction.DBToNullDate(reader("SERVICE_M_END_DATE"))
        item.MCategory = FBDBFunction.DBtoString(reader("SERVICE_M_CATEGORY"))
        item.MGroup = FBDBFunction.DBtoString(reader("SERVICE_M_GROUP"))
        item.MSubGroup = FBDBFunction.DBtoString(reader("SERVICE_M_SUB_GROUP"))
        item.MItemType = FBDBFunction.DBtoString(reader("SERVICE_M_ITEM_TYPE"))
        item.MFeeType = FBDBFunction.DBtoString(reader("SERVICE_M_FEE_TYPE"))
        item.MProviderType = FBDBFunction.DBtoString(reader("SERVICE_M_PROVIDER_TYPE"))
        item.MIsNewItem = FBDBFunction.DBToBool(reader("SERVICE_M_IS_NEW_ITEM"))
        item.MIsItemChanged = FBDBFunction.DBToBool(reader("SERVICE_M_IS_ITEM_CHANGED"))
        item.MIsAnaesChanged = FBDBFunction.DBToBool(reader("SERVICE_M_IS_ANAES_CHANGED"))
        item.MIsDescChanged = FBDBFunction.DBToBool(reader("SERVICE_M_IS_DESC_CHANGED"))
        item.MIsFeeChanged = FBDBFunction.DBToBool(reader("SERVICE_M_IS_FEE_CHANGED"))
        item.MBenefitType = FBDBFunction.DBtoString(reader("SERVICE_M_BENEFIT_TYPE"))
        ' Properties are matched to columns by name as they stand, not by prefix. MScheduleFee
        ' reads SERVICE_SCHEDULE_FEE, and WorkCoverFee below reads SERVICE_D_WORKCOVER.
        item.MScheduleFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_SCHEDULE_FEE")
        item.MBenefitFee75 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_M_BENEFIT_FEE75")
        item.MBenefitFee85 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_M_BENEFIT_FEE85")
        item.MBenefitFee100 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_M_BENEFIT_FEE100")
        item.MDerivedFeeDesc = FBDBFunction.DBtoString(reader("SERVICE_M_DERIVED_FEE_DESC"))
        item.MAnaesInd = FBDBFunction.DBtoString(reader("SERVICE_M_ANAES_IND"))
        item.MDescription = FBDBFunction.DBtoString(reader("SERVICE_M_DESCRIPTION"))
        item.MRequestType = FBDBFunction.DBtoString(reader("SERVICE_M_REQUEST_TYPE"))
        item.DDVAFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_D_V_A_FEE")
        item.DLMOFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_L_M_O_FEE")
        item.DLMORuralFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_L_M_O_RURAL_FEE")
        item.DDVARuralFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_D_V_A_RURAL_FEE")
        item.DDVAInHospital = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_D_V_A_IN_HOSPITAL")
        item.DDVAOutHospital = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_D_V_A_OUT_HOSPITAL")
        item.DIsRMFS = FBDBFunction.DBToBool(reader("SERVICE_D_IS_R_M_F_S"))
        item.DIsRVG = FBDBFunction.DBToBool(reader("SERVICE_D_IS_R_V_G"))
        item.DIsVAPIncentive = FBDBFunction.DBToBool(reader("SERVICE_D_IS_V_A_P_INCENTIVE"))
        item.MIsMBSIncentive = FBDBFunction.DBToBool(reader("SERVICE_M_IS_M_B_S_INCENTIVE"))
        item.HDerivedItemBase = FBDBFunction.DBtoString(reader("SERVICE_H_DERIVED_ITEM_BASE"))
        item.HDerivedFeeBase = FBDBFunction.DBToNullDecimal(reader, "SERVICE_H_DERIVED_FEE_BASE")
        item.HDerivedTmBase = FBDBFunction.DBToNullInt(reader, "SERVICE_H_DERIVED_TM_BASE")
        item.HDerivedTmInterval = FBDBFunction.DBToNullInt(reader, "SERVICE_H_DERIVED_TM_INTERVAL")
        item.HDerivedTmUnitCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_H_DERIVED_TM_UNIT_COST")
        item.HDerivedFldQtyCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_H_DERIVED_FLD_QTY_COST")
        item.HDerivedFldQtyMax = FBDBFunction.DBToNullInt(reader, "SERVICE_H_DERIVED_FLD_QTY_MAX")
        item.HDerivedPPCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_H_DERIVED_P_P_COST")
        item.HDerivedPPMax = FBDBFunction.DBToNullInt(reader, "SERVICE_H_DERIVED_P_P_MAX")
        item.HDerivedPPMaxCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_H_DERIVED_P_P_MAX_COST")
        item.HIsMultiAttend = FBDBFunction.DBToBool(reader("SERVICE_H_IS_MULTI_ATTEND"))
        item.HIsReferralReq = FBDBFunction.DBToBool(reader("SERVICE_H_IS_REFERRAL_REQ"))
        item.HIsRequestReq = FBDBFunction.DBToBool(reader("SERVICE_H_IS_REQUEST_REQ"))
        item.HIsLSPNReq = FBDBFunction.DBToBool(reader("SERVICE_H_IS_L_S_P_N_REQ"))
        item.HIsMultiProcedure = FBDBFunction.DBToBool(reader("SERVICE_H_IS_MULTI_PROCEDURE"))
        item.HIsMCRP = FBDBFunction.DBToBool(reader("SERVICE_H_IS_M_C_R_P"))
        item.HIsModifyingItem = FBDBFunction.DBToBool(reader("SERVICE_H_IS_MODIFYING_ITEM"))
        item.HIsMRIItem = FBDBFunction.DBToBool(reader("SERVICE_H_IS_M_R_I_ITEM"))
        item.HBbServiceType = FBDBFunction.DBtoString(reader("SERVICE_H_BB_SERVICE_TYPE"))
        item.HDvaServiceType = FBDBFunction.DBtoString(reader("SERVICE_H_DVA_SERVICE_TYPE"))
        item.DDerivedFeeDesc = FBDBFunction.DBtoString(reader("SERVICE_D_DERIVED_FEE_DESC"))
        item.DDerivedItemBase = FBDBFunction.DBtoString(reader("SERVICE_D_DERIVED_ITEM_BASE"))
        item.DDerivedHPPCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_H_P_P_COST")
        item.DDerivedPPCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_P_P_COST")
        item.DDerivedPPMax = FBDBFunction.DBToNullInt(reader, "SERVICE_D_DERIVED_P_P_MAX")
        item.DDerivedHPPMaxCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_HPP_MAX_COST")
        item.DDerivedPPMaxCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_P_P_MAX_COST")
        item.DDerivedTmBase = FBDBFunction.DBToNullInt(reader, "SERVICE_D_DERIVED_TM_BASE")
        item.DDerivedTmInterval = FBDBFunction.DBToNullInt(reader, "SERVICE_D_DERIVED_TM_INTERVAL")
        item.DDerivedHTmUnitCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_HTM_UNIT_COST")
        item.DDerivedTmUnitCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_TM_UNIT_COST")
        item.DDerivedHFldQtyCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_HFLD_QTY_COST")
        item.DDerivedFldQtyCost = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_DERIVED_FLD_QTY_COST")
        item.DDerivedFldQtyMax = FBDBFunction.DBToNullInt(reader, "SERVICE_D_DERIVED_FLD_QTY_MAX")
        item.ServiceType = FBDBFunction.DBtoString(reader("SERVICE_SERVICE_TYPE"))
        item.AmaFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_AMA_FEE")
        item.DiscountFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_DISCOUNT_FEE")
        item.HccFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_HCC_FEE")
        item.PensionFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_PENSION_FEE")
        item.StandardFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_STANDARD_FEE")
        item.ReportFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_REPORT_FEE")
        item.WorkCoverFee = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_WORKCOVER")
        item.Custom1 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM1")
        item.Custom2 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM2")
        item.Custom3 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM3")
        item.Custom4 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM4")
        item.Custom5 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM5")
        item.Custom6 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM6")
        item.Custom7 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM7")
        item.Custom8 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM8")
        item.Custom9 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM9")
        item.Custom10 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM10")
        item.Custom11 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM11")
        item.Custom12 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM12")
        item.Custom13 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM13")
        item.Custom14 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM14")
        item.Custom15 = FBDBFunction.DBToNullDecimal(reader, "SERVICE_D_CUSTOM15")
        item.GstApplicable = FBDBFunction.DBToBool(reader("SERVICE_GST_APPLICABLE"))
        item.GstRate = FBDBFunction.DBToNullDecimal(reader, "SERVICE_GST_RATE")
        item.CostDefault = FBDBFunction.DBToNullDecimal(reader, "SERVICE_COST_DEFAULT")
        item.IsPip = FBDBFunction.DBToBool(reader("SERVICE_IS_PIP"))
        item.IsNurse = FBDBFunction.DBToBool(reader("SERVICE_IS_NURSE"))
        item.IsDeleted = FBDBFunction.DBToBool(reader("SERVICE_IS_DELETED"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP"))
        ' AcceptChanges runs only after the last column is set, so every value read above is
        ' covered by it, and EndEdit then closes the edit opened by BeginEdit.
        item.AcceptChanges()
        item.EndEdit()
    End Sub

#Region "ISearchableObject"

    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            ' Returns the fixed label the search tool shows for this object.
            Return "Service Item"
        End Get
    End Property

    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            ' Search results map to ServiceDetail, the same type GetSingle builds.
            Return GetType(ServiceDetail)
        End Get
    End Property

    Public ReadOnly Property TableName() As String Implements ISearchableObject.TableName
        Get
            ' Uses the same constant as the shared queries, so the search fields and the lookups
            ' name one table.
            Return TABLE_NAME
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new DataSetCreator. Everything it needs beyond the table name, including
    ''' the root table, chosen fields and conditions, travels in rpt.
    ''' </summary>
    Public Function GetDataSet(ByVal rpt As Report) As System.Data.DataSet Implements ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator()
        Return dsc.GetDataSet(rpt)
    End Function

    ''' <summary>
    ''' The mandatory fields are just the key list from GetPkFields, a new Fields holding only
    ''' SERVICE_ID.
    ''' </summary>
    Public Function GetMandatoryFields() As Fields Implements ISearchableObject.GetMandatoryFields
        Return GetPkFields()
    End Function

    Public Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        Dim flds As New Fields
        ' The key is typed IntegerField here, while StaffFactory types its STAFF_ID key as NoType.
        flds.Add(makeField("SERVICE_ID", "ServiceID", FieldType.IntegerField))
        Return flds
    End Function

    ''' <summary>
    ''' getChildren is not read, so the same five root fields come back whatever is passed and none
    ''' of them is a sub-item. The two fee columns are typed NoType, and the three text columns
    ''' String.
    ''' </summary>
    Public Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSearchableFields
        Dim flds As New Fields
        flds.Add(makeField("SERVICE_CODE", "Item", FieldType.String))
        flds.Add(makeField("SERVICE_H_NAME", "Name", FieldType.String))
        flds.Add(makeField("SERVICE_M_DESCRIPTION", "Description", FieldType.String))
        flds.Add(makeField("SERVICE_SCHEDULE_FEE", "Schedule Fee", FieldType.NoType))
        flds.Add(makeField("SERVICE_STANDARD_FEE", "Standard Fee", FieldType.NoType))
        Return flds
    End Function

    Public Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As Fields Implements ISearchableObject.GetSelectableFields
        ' Selectable and searchable fields are one list, built new on each call. A caller that
        ' changes the returned Fields does not change what the next call returns.
        Return GetSearchableFields(getChildren)
    End Function

    Public Function GetWhereCond(ByVal rpt As Report) As String Implements ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator()
        ' The where condition is built by DataSetCreator with SERVICE_DETAIL passed as the table.
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    ''' <summary>
    ''' Each field uses the column name as both DBFieldName and XmlName, and the display text as
    ''' both DisplayName and DefaultHeaderName. TableName and XmlTableName are both set to
    ''' SERVICE_DETAIL, so a field from this list always points at the root table.
    ''' </summary>
    Private Function makeField(ByVal dbName As String, ByVal display As String, ByVal typ As FieldType) As Field
        Dim fld As New Field
        fld.DBFieldName = dbName
        fld.DisplayName = display
        fld.DefaultHeaderName = display
        fld.FieldType = typ
        fld.TableName = TableName
        fld.XmlName = dbName
        fld.XmlTableName = TableName
        Return fld
    End Function

#End Region
End Class
