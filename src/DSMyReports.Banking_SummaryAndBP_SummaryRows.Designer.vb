Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Banking_ListRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKD_GSTNull()
            Me(Me.tableBanking_List.BKD_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_CODENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKC_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_CODENull()
            Me(Me.tableBanking_List.BKC_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDT_OPENNull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.DT_OPENColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDT_OPENNull()
            Me(Me.tableBanking_List.DT_OPENColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDT_CLOSENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.DT_CLOSEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDT_CLOSENull()
            Me(Me.tableBanking_List.DT_CLOSEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBANK_CLOSENONull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BANK_CLOSENOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBANK_CLOSENONull()
            Me(Me.tableBanking_List.BANK_CLOSENOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_NAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKC_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_NAMENull()
            Me(Me.tableBanking_List.BKC_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_BSBNull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKC_BSBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_BSBNull()
            Me(Me.tableBanking_List.BKC_BSBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_ACCNONull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKC_ACCNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_ACCNONull()
            Me(Me.tableBanking_List.BKC_ACCNOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_ACCNAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_List.BKC_ACCNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_ACCNAMENull()
            Me(Me.tableBanking_List.BKC_ACCNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Banking_SummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableBanking_Summary As Banking_SummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBanking_Summary = CType(Me.Table,Banking_SummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property EFTPOS() As Decimal
            Get
                If Me.IsEFTPOSNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking_Summary.EFTPOSColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking_Summary.EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Cash() As Decimal
            Get
                If Me.IsCashNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking_Summary.CashColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking_Summary.CashColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CreditCard() As Decimal
            Get
                If Me.IsCreditCardNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking_Summary.CreditCardColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking_Summary.CreditCardColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Cheque() As Decimal
            Get
                If Me.IsChequeNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking_Summary.ChequeColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking_Summary.ChequeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Online() As Decimal
            Get
                If Me.IsOnlineNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking_Summary.OnlineColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking_Summary.OnlineColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Other() As Decimal
            Get
                If Me.IsOtherNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBanking_Summary.OtherColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBanking_Summary.OtherColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DocName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.DocNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DocName' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.DocNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Total() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.TotalColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Total' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.TotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GST' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.BKC_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_CODE' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.BKC_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DT_CLOSE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.DT_CLOSEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DT_CLOSE' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.DT_CLOSEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BANK_CLOSENO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.BANK_CLOSENOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANK_CLOSENO' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.BANK_CLOSENOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.BKC_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_NAME' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.BKC_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BKC_ACCNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBanking_Summary.BKC_ACCNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BKC_ACCNAME' in table 'Banking_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBanking_Summary.BKC_ACCNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsEFTPOSNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetEFTPOSNull()
            Me(Me.tableBanking_Summary.EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCashNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.CashColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCashNull()
            Me(Me.tableBanking_Summary.CashColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCreditCardNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.CreditCardColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCreditCardNull()
            Me(Me.tableBanking_Summary.CreditCardColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsChequeNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.ChequeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetChequeNull()
            Me(Me.tableBanking_Summary.ChequeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOnlineNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.OnlineColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOnlineNull()
            Me(Me.tableBanking_Summary.OnlineColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOtherNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.OtherColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOtherNull()
            Me(Me.tableBanking_Summary.OtherColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDocNameNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.DocNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDocNameNull()
            Me(Me.tableBanking_Summary.DocNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.TotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalNull()
            Me(Me.tableBanking_Summary.TotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGSTNull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGSTNull()
            Me(Me.tableBanking_Summary.GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_CODENull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.BKC_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_CODENull()
            Me(Me.tableBanking_Summary.BKC_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDT_CLOSENull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.DT_CLOSEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDT_CLOSENull()
            Me(Me.tableBanking_Summary.DT_CLOSEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBANK_CLOSENONull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.BANK_CLOSENOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBANK_CLOSENONull()
            Me(Me.tableBanking_Summary.BANK_CLOSENOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_NAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.BKC_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_NAMENull()
            Me(Me.tableBanking_Summary.BKC_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBKC_ACCNAMENull() As Boolean
            Return Me.IsNull(Me.tableBanking_Summary.BKC_ACCNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBKC_ACCNAMENull()
            Me(Me.tableBanking_Summary.BKC_ACCNAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class BP_SummaryRow
        Inherits Global.System.Data.DataRow
        
        Private tableBP_Summary As BP_SummaryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBP_Summary = CType(Me.Table,BP_SummaryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Code() As String
            Get
                Return CType(Me(Me.tableBP_Summary.CodeColumn),String)
            End Get
            Set
                Me(Me.tableBP_Summary.CodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Provider() As String
            Get
                Return CType(Me(Me.tableBP_Summary.ProviderColumn),String)
            End Get
            Set
                Me(Me.tableBP_Summary.ProviderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Pvt() As Decimal
            Get
                If Me.IsPvtNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.PvtColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.PvtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BB() As Decimal
            Get
                If Me.IsBBNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.BBColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.BBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DVA() As Decimal
            Get
                If Me.IsDVANull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.DVAColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.DVAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property [Type]() As String
            Get
                Return CType(Me(Me.tableBP_Summary.TypeColumn),String)
            End Get
            Set
                Me(Me.tableBP_Summary.TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MFees() As Decimal
            Get
                If Me.IsMFeesNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.MFeesColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.MFeesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Total() As Decimal
            Get
                If Me.IsTotalNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.TotalColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.TotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SubTotal() As Decimal
            Get
                If Me.IsSubTotalNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.SubTotalColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.SubTotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GST() As Decimal
            Get
                If Me.IsGSTNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.GSTColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IMC() As Decimal
            Get
                If Me.IsIMCNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.IMCColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.IMCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Agency() As Decimal
            Get
                If Me.IsAgencyNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.AgencyColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.AgencyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HICAdj() As Decimal
            Get
                If Me.IsHICAdjNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.HICAdjColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.HICAdjColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Workcover() As Decimal
            Get
                If Me.IsWorkcoverNull Then
                    Return CType(0,Decimal)
                Else
                    Return CType(Me(Me.tableBP_Summary.WorkcoverColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableBP_Summary.WorkcoverColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MedicareTotal() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBP_Summary.MedicareTotalColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MedicareTotal' in table 'BP_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_Summary.MedicareTotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PatientCount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBP_Summary.PatientCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PatientCount' in table 'BP_Summary' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_Summary.PatientCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPvtNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.PvtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPvtNull()
            Me(Me.tableBP_Summary.PvtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBBNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.BBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBBNull()
            Me(Me.tableBP_Summary.BBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDVANull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.DVAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDVANull()
            Me(Me.tableBP_Summary.DVAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMFeesNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.MFeesColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMFeesNull()
            Me(Me.tableBP_Summary.MFeesColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.TotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalNull()
            Me(Me.tableBP_Summary.TotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSubTotalNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.SubTotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSubTotalNull()
            Me(Me.tableBP_Summary.SubTotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGSTNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGSTNull()
            Me(Me.tableBP_Summary.GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIMCNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.IMCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIMCNull()
            Me(Me.tableBP_Summary.IMCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAgencyNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.AgencyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAgencyNull()
            Me(Me.tableBP_Summary.AgencyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHICAdjNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.HICAdjColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHICAdjNull()
            Me(Me.tableBP_Summary.HICAdjColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsWorkcoverNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.WorkcoverColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetWorkcoverNull()
            Me(Me.tableBP_Summary.WorkcoverColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMedicareTotalNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.MedicareTotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMedicareTotalNull()
            Me(Me.tableBP_Summary.MedicareTotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPatientCountNull() As Boolean
            Return Me.IsNull(Me.tableBP_Summary.PatientCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPatientCountNull()
            Me(Me.tableBP_Summary.PatientCountColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
