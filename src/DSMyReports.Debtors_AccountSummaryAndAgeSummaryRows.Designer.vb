Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Debtors_ListRow
        Inherits Global.System.Data.DataRow
        
        Private tableDebtors_List As Debtors_ListDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_IND_FAMILY_AGENCYNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_IND_FAMILY_AGENCYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_IND_FAMILY_AGENCYNull()
            Me(Me.tableDebtors_List.BILL_IND_FAMILY_AGENCYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CODENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.STAFF_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CODENull()
            Me(Me.tableDebtors_List.STAFF_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DRAWN_BY_CODENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_DRAWN_BY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DRAWN_BY_CODENull()
            Me(Me.tableDebtors_List.BILL_DRAWN_BY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TO_AGENCY_ORDER_NONull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_TO_AGENCY_ORDER_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TO_AGENCY_ORDER_NONull()
            Me(Me.tableDebtors_List.BILL_TO_AGENCY_ORDER_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_GSTNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_GSTNull()
            Me(Me.tableDebtors_List.BILL_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TOTALNull()
            Me(Me.tableDebtors_List.BILL_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_PAID_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_PAID_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_PAID_AMOUNTNull()
            Me(Me.tableDebtors_List.BILL_PAID_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_AGENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_AGEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_AGENull()
            Me(Me.tableDebtors_List.BILL_AGEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_NAMENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.STAFF_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_NAMENull()
            Me(Me.tableDebtors_List.STAFF_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TO_IDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_TO_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TO_IDNull()
            Me(Me.tableDebtors_List.BILL_TO_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_PMS_CLAIM_IDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.HCLMD_PMS_CLAIM_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_PMS_CLAIM_IDNull()
            Me(Me.tableDebtors_List.HCLMD_PMS_CLAIM_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_REJECTIONIDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.HCLMD_REJECTIONIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_REJECTIONIDNull()
            Me(Me.tableDebtors_List.HCLMD_REJECTIONIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FEETYPENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_FEETYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FEETYPENull()
            Me(Me.tableDebtors_List.BILL_FEETYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_IS_ADJNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_IS_ADJColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_IS_ADJNull()
            Me(Me.tableDebtors_List.BILL_IS_ADJColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_IS_RESUBMITNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_IS_RESUBMITColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_IS_RESUBMITNull()
            Me(Me.tableDebtors_List.BILL_IS_RESUBMITColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TO_FNAMENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_TO_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TO_FNAMENull()
            Me(Me.tableDebtors_List.BILL_TO_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TO_LNAMENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_TO_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TO_LNAMENull()
            Me(Me.tableDebtors_List.BILL_TO_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOSCurrentNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.OSCurrentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOSCurrentNull()
            Me(Me.tableDebtors_List.OSCurrentColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOSGreaterThan30Null() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.OSGreaterThan30Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOSGreaterThan30Null()
            Me(Me.tableDebtors_List.OSGreaterThan30Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOSGreaterThan60Null() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.OSGreaterThan60Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOSGreaterThan60Null()
            Me(Me.tableDebtors_List.OSGreaterThan60Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOSGreaterThan90Null() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.OSGreaterThan90Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOSGreaterThan90Null()
            Me(Me.tableDebtors_List.OSGreaterThan90Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DATEOFSERVICENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_DATEOFSERVICEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DATEOFSERVICENull()
            Me(Me.tableDebtors_List.BILL_DATEOFSERVICEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Debtors_AccountSummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableDebtors_AccountSummary As Debtors_AccountSummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDebtors_AccountSummary = CType(Me.Table,Debtors_AccountSummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Code() As String
            Get
                Return CType(Me(Me.tableDebtors_AccountSummary.CodeColumn),String)
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Provider() As String
            Get
                Return CType(Me(Me.tableDebtors_AccountSummary.ProviderColumn),String)
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.ProviderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Pvt() As Decimal
            Get
                If Me.IsPvtNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.PvtColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.PvtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BB() As Decimal
            Get
                If Me.IsBBNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.BBColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.BBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DVA() As Decimal
            Get
                If Me.IsDVANull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.DVAColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.DVAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Total() As Decimal
            Get
                If Me.IsTotalNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.TotalColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.TotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SubTotal() As Decimal
            Get
                If Me.IsSubTotalNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.SubTotalColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.SubTotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GST() As Decimal
            Get
                If Me.IsGSTNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.GSTColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IMC() As Decimal
            Get
                If Me.IsIMCNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.IMCColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.IMCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Agency() As Decimal
            Get
                If Me.IsAgencyNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.AgencyColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.AgencyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Workcover() As Decimal
            Get
                If Me.IsWorkcoverNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AccountSummary.WorkcoverColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.WorkcoverColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MedicareTotal() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_AccountSummary.MedicareTotalColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MedicareTotal' in table 'Debtors_AccountSummary' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_AccountSummary.MedicareTotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPvtNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.PvtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPvtNull()
            Me(Me.tableDebtors_AccountSummary.PvtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBBNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.BBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBBNull()
            Me(Me.tableDebtors_AccountSummary.BBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDVANull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.DVAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDVANull()
            Me(Me.tableDebtors_AccountSummary.DVAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.TotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalNull()
            Me(Me.tableDebtors_AccountSummary.TotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSubTotalNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.SubTotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSubTotalNull()
            Me(Me.tableDebtors_AccountSummary.SubTotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGSTNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGSTNull()
            Me(Me.tableDebtors_AccountSummary.GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIMCNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.IMCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIMCNull()
            Me(Me.tableDebtors_AccountSummary.IMCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAgencyNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.AgencyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAgencyNull()
            Me(Me.tableDebtors_AccountSummary.AgencyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsWorkcoverNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.WorkcoverColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetWorkcoverNull()
            Me(Me.tableDebtors_AccountSummary.WorkcoverColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMedicareTotalNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AccountSummary.MedicareTotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMedicareTotalNull()
            Me(Me.tableDebtors_AccountSummary.MedicareTotalColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Debtors_AgeSummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableDebtors_AgeSummary As Debtors_AgeSummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDebtors_AgeSummary = CType(Me.Table,Debtors_AgeSummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DocName() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_AgeSummary.DocNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DocName' in table 'Debtors_AgeSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_AgeSummary.DocNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Current() As Decimal
            Get
                If Me.IsCurrentNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AgeSummary.CurrentColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AgeSummary.CurrentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ThirtyD() As Decimal
            Get
                If Me.IsThirtyDNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AgeSummary.ThirtyDColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AgeSummary.ThirtyDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SixtyD() As Decimal
            Get
                If Me.IsSixtyDNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AgeSummary.SixtyDColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AgeSummary.SixtyDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property NinetyD() As Decimal
            Get
                If Me.IsNinetyDNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AgeSummary.NinetyDColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AgeSummary.NinetyDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Total() As Decimal
            Get
                If Me.IsTotalNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableDebtors_AgeSummary.TotalColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableDebtors_AgeSummary.TotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDocNameNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AgeSummary.DocNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDocNameNull()
            Me(Me.tableDebtors_AgeSummary.DocNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCurrentNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AgeSummary.CurrentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCurrentNull()
            Me(Me.tableDebtors_AgeSummary.CurrentColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsThirtyDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AgeSummary.ThirtyDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetThirtyDNull()
            Me(Me.tableDebtors_AgeSummary.ThirtyDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSixtyDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AgeSummary.SixtyDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSixtyDNull()
            Me(Me.tableDebtors_AgeSummary.SixtyDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsNinetyDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AgeSummary.NinetyDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetNinetyDNull()
            Me(Me.tableDebtors_AgeSummary.NinetyDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_AgeSummary.TotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalNull()
            Me(Me.tableDebtors_AgeSummary.TotalColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PracticeSummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tablePracticeSummary As PracticeSummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePracticeSummary = CType(Me.Table,PracticeSummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Code() As String
            Get
                Try 
                    Return CType(Me(Me.tablePracticeSummary.CodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Code' in table 'PracticeSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePracticeSummary.CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePracticeSummary.IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'PracticeSummary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePracticeSummary.IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppSeen() As Integer
            Get
                If Me.IsAppSeenNull Then
                    Return CType(0,Integer)
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppSeenColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppSeenColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppCancelled() As Integer
            Get
                If Me.IsAppCancelledNull Then
                    Return CType(0,Integer)
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppCancelledColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppCancelledColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppDNA() As Integer
            Get
                If Me.IsAppDNANull Then
                    Return CType(0,Integer)
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppDNAColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppDNAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppNextDay() As Integer
            Get
                If Me.IsAppNextDayNull Then
                    Return CType(0,Integer)
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppNextDayColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppNextDayColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AppMale() As Integer
            Get
                If Me.IsAppMaleNull Then
                    Return CType(0,Integer)
                Else
                    Return CType(Me(Me.tablePracticeSummary.AppMaleColumn),Integer)
                End If
            End Get
            Set
                Me(Me.tablePracticeSummary.AppMaleColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
