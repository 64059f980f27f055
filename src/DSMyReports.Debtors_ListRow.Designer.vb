Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class Debtors_ListRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build a row, and only with a DataRowBuilder.
        ''' In practice the owning table's row factory creates rows and hands over the builder.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The cast throws InvalidCastException if the builder belongs to a table of any other
            ' type. So a constructed row of this class always sits in a Debtors_ListDataTable,
            ' which every property below relies on.
            Me.tableDebtors_List = CType(Me.Table,Debtors_ListDataTable)
        End Sub
        
        ''' <summary>
        ''' Reading this column when it holds DBNull throws StrongTypingException. It does not
        ''' return Nothing or an empty string, so call IsHCLMD_TBL_REFNull first wherever the value
        ''' may be absent.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_TBL_REF() As String
            Get
                Try 
                    ' Converting DBNull.Value to String raises InvalidCastException, which the
                    ' Catch below turns into the typed error. The message there assumes DBNull is
                    ' the cause of any cast failure.
                    Return CType(Me(Me.tableDebtors_List.HCLMD_TBL_REFColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' Wraps the cast failure so the caller sees the column and table named. The
                    ' original exception is kept as InnerException.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_TBL_REF' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                ' Assignment goes through the DataRow indexer, so the table's column-change events
                ' fire. A row that was Unchanged becomes Modified.
                Me(Me.tableDebtors_List.HCLMD_TBL_REFColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer cannot hold null, so a missing ID can only surface as an exception on read. Test
        ''' IsIDNull first, and use SetIDNull rather than this setter to clear the value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property INVOICE_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.INVOICE_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICE_NO' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.INVOICE_NOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date is a value type, so a DBNull cell throws here instead of yielding Date.MinValue or
        ''' any default. Check IsBILL_DATENull before reading.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DATE' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_DATEColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as ID: a DBNull cell throws on read, and only SetHCLMD_IDNull can clear it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.HCLMD_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_ID' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.HCLMD_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_STATUS' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_TO_AGENCY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_TO_AGENCY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_TO_AGENCY_CODE' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_TO_AGENCY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_AGENCY_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_AGENCY_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_AGENCY_NAME' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_AGENCY_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FOR_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_FOR_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FOR_LNAME' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_FOR_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FOR_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_FOR_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FOR_FNAME' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_FOR_FNAMEColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Patient and doctor ids are plain Integers. A row with no patient or doctor recorded
        ''' throws here rather than reading as 0, so check IsBILL_PATIENT_IDNull or
        ''' IsBILL_DOCTOR_IDNull first.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_PATIENT_ID' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DOCTOR_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_DOCTOR_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DOCTOR_ID' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_DOCTOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_IND_FAMILY_AGENCY() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_IND_FAMILY_AGENCYColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' The two string literals are joined into one message, so splitting the line
                    ' has no effect at run time.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_IND_FAMILY_AGENCY' in table 'Debtors_List' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_IND_FAMILY_AGENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.STAFF_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_CODE' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.STAFF_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DRAWN_BY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_DRAWN_BY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DRAWN_BY_CODE' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_DRAWN_BY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_TO_AGENCY_ORDER_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_TO_AGENCY_ORDER_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_TO_AGENCY_ORDER_NO' in table 'Debtors_List' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_TO_AGENCY_ORDER_NOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' GST, total and paid amount are stored exactly as assigned. This row computes nothing
        ''' from them, so any relation between them, such as balance equals total minus paid, is up
        ''' to whatever fills the table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_GST() As Decimal
            Get
                Try 
                    ' Decimal keeps cash amounts exact, with no binary rounding. A DBNull cell
                    ' still throws rather than reading as zero.
                    Return CType(Me(Me.tableDebtors_List.BILL_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_GST' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_TOTAL' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_PAID_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_PAID_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_PAID_AMOUNT' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_PAID_AMOUNTColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as an Integer and not derived from BILL_DATE or BILL_DATEOFSERVICE here. It holds
        ''' whatever value was loaded or assigned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_AGE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_AGEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_AGE' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_AGEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFF_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.STAFF_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFF_NAME' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.STAFF_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_TO_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_TO_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_TO_ID' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_TO_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_PMS_CLAIM_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.HCLMD_PMS_CLAIM_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_PMS_CLAIM_ID' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.HCLMD_PMS_CLAIM_IDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same DBNull rule as the other Integer columns. A row with no rejection recorded throws
        ''' on read rather than returning 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_REJECTIONID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.HCLMD_REJECTIONIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_REJECTIONID' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.HCLMD_REJECTIONIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_FEETYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_FEETYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_FEETYPE' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_FEETYPEColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as a String, not a Boolean. Compare against the exact text the data uses, because
        ''' no conversion happens here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_IS_ADJ() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_IS_ADJColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_IS_ADJ' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_IS_ADJColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_IS_RESUBMIT() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_IS_RESUBMITColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_IS_RESUBMIT' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_IS_RESUBMITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_TO_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_TO_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_TO_FNAME' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_TO_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_TO_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_TO_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_TO_LNAME' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_TO_LNAMEColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Current, over 30, over 60 and over 90 days are four independent columns. Nothing in this
        ''' row keeps their sum equal to BILL_TOTAL minus BILL_PAID_AMOUNT or moves amounts between
        ''' buckets as time passes.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OSCurrent() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.OSCurrentColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OSCurrent' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.OSCurrentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OSGreaterThan30() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.OSGreaterThan30Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OSGreaterThan30' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.OSGreaterThan30Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OSGreaterThan60() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.OSGreaterThan60Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OSGreaterThan60' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.OSGreaterThan60Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OSGreaterThan90() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.OSGreaterThan90Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OSGreaterThan90' in table 'Debtors_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.OSGreaterThan90Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Service date is a separate column from BILL_DATE, with the same rule: a DBNull cell
        ''' throws on read.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILL_DATEOFSERVICE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDebtors_List.BILL_DATEOFSERVICEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILL_DATEOFSERVICE' in table 'Debtors_List' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableDebtors_List.BILL_DATEOFSERVICEColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' True only when the cell holds DBNull. An empty string is a value, so a blank reference
        ''' returns False here, and the getter then returns "" without throwing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_TBL_REFNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.HCLMD_TBL_REFColumn)
        End Function
        
        ''' <summary>
        ''' Clears the cell by storing DBNull.Value, after which the getter throws until a value is
        ''' assigned again. If the column is defined with AllowDBNull False, ADO.NET rejects this
        ''' with NoNullAllowedException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_TBL_REFNull()
            Me(Me.tableDebtors_List.HCLMD_TBL_REFColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Pair with the ID getter: call this first, read ID only when it returns False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.IDColumn)
        End Function
        
        ''' <summary>
        ''' The only way to empty an Integer column, because the ID setter cannot take a null. The
        ''' row is marked Modified like any other assignment.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIDNull()
            Me(Me.tableDebtors_List.IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsINVOICE_NONull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.INVOICE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetINVOICE_NONull()
            Me(Me.tableDebtors_List.INVOICE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guards the BILL_DATE getter. Aging or date arithmetic on a row without a bill date must
        ''' branch on this, or it will hit StrongTypingException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DATENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DATENull()
            Me(Me.tableDebtors_List.BILL_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Each Is...Null and Set...Null pair below follows the same rule: check before reading a
        ''' column that may be empty, and clear with the Set form rather than with the property.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsHCLMD_IDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.HCLMD_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetHCLMD_IDNull()
            Me(Me.tableDebtors_List.HCLMD_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_STATUSNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_STATUSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_STATUSNull()
            Me(Me.tableDebtors_List.BILL_STATUSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_TO_AGENCY_CODENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_TO_AGENCY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_TO_AGENCY_CODENull()
            Me(Me.tableDebtors_List.BILL_TO_AGENCY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_AGENCY_NAMENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_AGENCY_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_AGENCY_NAMENull()
            Me(Me.tableDebtors_List.BILL_AGENCY_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FOR_LNAMENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_FOR_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FOR_LNAMENull()
            Me(Me.tableDebtors_List.BILL_FOR_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_FOR_FNAMENull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_FOR_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_FOR_FNAMENull()
            Me(Me.tableDebtors_List.BILL_FOR_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Patient id may be absent on a row, for example one billed to an agency. Test this before
        ''' reading BILL_PATIENT_ID.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_PATIENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_PATIENT_IDColumn)
        End Function
        
        ''' <summary>
        ''' Storing DBNull here counts as a change to the row. A later update through the owning
        ''' table's adapter will carry the cleared value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_PATIENT_IDNull()
            Me(Me.tableDebtors_List.BILL_PATIENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guards BILL_DOCTOR_ID in the same way. A report grouped by doctor must handle True here,
        ''' or reading the id throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBILL_DOCTOR_IDNull() As Boolean
            Return Me.IsNull(Me.tableDebtors_List.BILL_DOCTOR_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBILL_DOCTOR_IDNull()
            Me(Me.tableDebtors_List.BILL_DOCTOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
