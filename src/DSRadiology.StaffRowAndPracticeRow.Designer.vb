Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class staffRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Clearing writes DBNull, not Nothing. Afterwards the matching Is...Null test returns
        ''' True, and a typed read of the column fails until a value is set again.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IS_LOCUMNull()
            Me(Me.tablestaff.STAFF_IS_LOCUMColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The Is...Null tests only inspect the cell and do not throw for DBNull. That makes them
        ''' the way to probe optional staff fields, such as the locum link, before reading them.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IS_LOCUM_FOR_IDNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_IS_LOCUM_FOR_IDColumn)
        End Function
        
        ''' <summary>
        ''' Clearing the locum-for link leaves STAFF_IS_LOCUM unchanged. The two columns are
        ''' independent, so a row can hold either one without the other.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IS_LOCUM_FOR_IDNull()
            Me(Me.tablestaff.STAFF_IS_LOCUM_FOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_BILLING_CODENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_BILLING_CODEColumn)
        End Function
        
        ''' <summary>
        ''' Only the billing code cell is cleared. The payee and locum provider columns keep their
        ''' values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_BILLING_CODENull()
            Me(Me.tablestaff.STAFF_BILLING_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The away-from and away-to dates are separate cells. Testing or clearing one never
        ''' touches the other, so a row may carry a start with no end.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CURRENT_AWAY_FROMNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_CURRENT_AWAY_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CURRENT_AWAY_FROMNull()
            Me(Me.tablestaff.STAFF_CURRENT_AWAY_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CURRENT_AWAY_TONull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_CURRENT_AWAY_TOColumn)
        End Function
        
        ''' <summary>
        ''' Clearing the end date leaves STAFF_CURRENT_AWAY_FROM in place. Clear both cells to
        ''' remove the whole absence.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CURRENT_AWAY_TONull()
            Me(Me.tablestaff.STAFF_CURRENT_AWAY_TOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_QUALIFICATIONNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_QUALIFICATIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_QUALIFICATIONNull()
            Me(Me.tablestaff.STAFF_QUALIFICATIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_DONT_SHOW_RESULTSNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_DONT_SHOW_RESULTSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_DONT_SHOW_RESULTSNull()
            Me(Me.tablestaff.STAFF_DONT_SHOW_RESULTSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IS_SIGNED_MANDATORYNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_IS_SIGNED_MANDATORYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IS_SIGNED_MANDATORYNull()
            Me(Me.tablestaff.STAFF_IS_SIGNED_MANDATORYColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' STAFF_IKEY is treated like any other optional column here, and nothing in this row stops
        ''' it from being cleared.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IKEYNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_IKEYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IKEYNull()
            Me(Me.tablestaff.STAFF_IKEYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PROVIDER_TYPENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PROVIDER_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PROVIDER_TYPENull()
            Me(Me.tablestaff.STAFF_PROVIDER_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IS_AGREEMENT_SIGNEDNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_IS_AGREEMENT_SIGNEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IS_AGREEMENT_SIGNEDNull()
            Me(Me.tablestaff.STAFF_IS_AGREEMENT_SIGNEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The locum provider number and the payee provider columns are tested and cleared one at a
        ''' time, with no link enforced between them in this row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_LOCUM_PROVNONull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_LOCUM_PROVNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_LOCUM_PROVNONull()
            Me(Me.tablestaff.STAFF_LOCUM_PROVNOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PAYEE_PROV_IDNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PAYEE_PROV_IDColumn)
        End Function
        
        ''' <summary>
        ''' Clearing the payee ID does not clear STAFF_PAYEE_PROVNO. Callers that treat the pair as
        ''' one value must clear both.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PAYEE_PROV_IDNull()
            Me(Me.tablestaff.STAFF_PAYEE_PROV_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PAYEE_PROVNONull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PAYEE_PROVNOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PAYEE_PROVNONull()
            Me(Me.tablestaff.STAFF_PAYEE_PROVNOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IS_LMONull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_IS_LMOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IS_LMONull()
            Me(Me.tablestaff.STAFF_IS_LMOColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Each preference column is cleared on its own. Clearing the service ID leaves the service
        ''' item and vaccine columns untouched, so a row can hold a name with no ID.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PREF_MODULENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PREF_MODULEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PREF_MODULENull()
            Me(Me.tablestaff.STAFF_PREF_MODULEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PREF_TRANS_MODENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PREF_TRANS_MODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PREF_TRANS_MODENull()
            Me(Me.tablestaff.STAFF_PREF_TRANS_MODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PREF_SERVICE_IDNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PREF_SERVICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PREF_SERVICE_IDNull()
            Me(Me.tablestaff.STAFF_PREF_SERVICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PREF_SERVICE_ITEMNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PREF_SERVICE_ITEMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PREF_SERVICE_ITEMNull()
            Me(Me.tablestaff.STAFF_PREF_SERVICE_ITEMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PREF_VACCINE_IDNull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PREF_VACCINE_IDColumn)
        End Function
        
        ''' <summary>
        ''' Clearing the vaccine ID leaves STAFF_PREF_VACCINE_NAME as stored. The name is cleared
        ''' only by its own call below.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PREF_VACCINE_IDNull()
            Me(Me.tablestaff.STAFF_PREF_VACCINE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_PREF_VACCINE_NAMENull() As Boolean
            Return Me.IsNull(Me.tablestaff.STAFF_PREF_VACCINE_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_PREF_VACCINE_NAMENull()
            Me(Me.tablestaff.STAFF_PREF_VACCINE_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class practiceRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Only the owning table can supply a DataRowBuilder, so rows come from that table's row
        ''' factory and cannot be created directly from outside this assembly.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The table is cast once and cached, so every accessor below reuses the same typed
            ' table for its column lookups. The cast succeeds only when a practiceDataTable builds
            ' the row.
            Me.tablepractice = CType(Me.Table,practiceDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ID() As Integer
            Get
                ' The getter has no null path. A DBNull cell cannot be cast to Integer, so the
                ' cast throws and the catch below turns that into a StrongTypingException. Callers
                ' that may meet an empty ID should test IsPRACTICE_IDNull first.
                Try 
                    ' Integer is a value type, so the property cannot return Nothing for an empty
                    ' ID; DBNull always ends in the exception below.
                    Return CType(Me(Me.tablepractice.PRACTICE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    ' Any InvalidCastException from the cast is rethrown with this fixed text
                    ' naming DBNull as the cause. The first exception is kept as the inner
                    ' exception, so the real detail is still available there.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ID' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                ' Writing through the row indexer raises the table's column change events. The
                ' DataColumn checks the value against its data type, so a value that cannot be
                ' stored is refused here, at write time, rather than later on read.
                Me(Me.tablepractice.PRACTICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ABN() As String
            Get
                Try 
                    ' ABN is kept as String, so leading zeros and spacing come back exactly as
                    ' stored. The same DBNull rule as PRACTICE_ID applies.
                    Return CType(Me(Me.tablepractice.PRACTICE_ABNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ABN' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_ABNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_NAME() As String
            Get
                Try 
                    ' The name follows the same DBNull rule as every other getter here. An empty
                    ' string is returned as is; only DBNull throws.
                    Return CType(Me(Me.tablepractice.PRACTICE_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_NAME' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_MANAGER() As String
            Get
                Try 
                    Return CType(Me(Me.tablepractice.PRACTICE_MANAGERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_MANAGER' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_MANAGERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ADDRESS1() As String
            Get
                Try 
                    ' The address lines are independent columns. An empty ADDRESS1 is not filled
                    ' from ADDRESS2 by this property.
                    Return CType(Me(Me.tablepractice.PRACTICE_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ADDRESS1' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablepractice.PRACTICE_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ADDRESS2' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablepractice.PRACTICE_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_SUBURB' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablepractice.PRACTICE_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_STATE' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PCODE() As String
            Get
                Try 
                    ' The postcode is kept as String, so any leading zeros are preserved.
                    Return CType(Me(Me.tablepractice.PRACTICE_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PCODE' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablepractice.PRACTICE_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_COUNTRY' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PHONE1() As String
            Get
                Try 
                    ' PHONE1 and PHONE2 are separate columns. An empty PHONE1 does not fall back
                    ' to PHONE2 here.
                    Return CType(Me(Me.tablepractice.PRACTICE_PHONE1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PHONE1' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_PHONE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PHONE2() As String
            Get
                Try 
                    Return CType(Me(Me.tablepractice.PRACTICE_PHONE2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PHONE2' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_PHONE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_FAX() As String
            Get
                Try 
                    Return CType(Me(Me.tablepractice.PRACTICE_FAXColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_FAX' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_FAXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_EMAIL() As String
            Get
                Try 
                    ' The email is stored and returned as plain text, with no format check in this
                    ' property.
                    Return CType(Me(Me.tablepractice.PRACTICE_EMAILColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_EMAIL' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_EMAILColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_WEB() As String
            Get
                Try 
                    ' The web address is returned exactly as stored; this property does no parsing
                    ' or validation.
                    Return CType(Me(Me.tablepractice.PRACTICE_WEBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_WEB' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_WEBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_DEFAULT() As String
            Get
                Try 
                    ' This is also a String column. The property returns the stored text unchanged
                    ' and makes no judgement about which value means default.
                    Return CType(Me(Me.tablepractice.PRACTICE_DEFAULTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_DEFAULT' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_DEFAULTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_IS_DELETED() As String
            Get
                Try 
                    ' The deleted flag is held as text, not Boolean, so the getter returns
                    ' whatever string was stored and callers must compare it themselves. It is
                    ' separate from the row's own RowState, so a row marked here still counts as
                    ' an ordinary row to the DataTable.
                    Return CType(Me(Me.tablepractice.PRACTICE_IS_DELETEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_IS_DELETED' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_IS_DELETEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_CREATE_DATE() As Date
            Get
                Try 
                    ' A missing create date throws instead of falling back to Date.MinValue. Check
                    ' the cell with Me.IsNull on this column before reading when the date may be
                    ' absent.
                    Return CType(Me(Me.tablepractice.PRACTICE_CREATE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_CREATE_DATE' in table 'practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablepractice.PRACTICE_CREATE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_IDNull() As Boolean
            ' DataRow.IsNull is True only for DBNull in the cell. An empty string or a zero counts
            ' as a present value and reads back normally.
            Return Me.IsNull(Me.tablepractice.PRACTICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_IDNull()
            ' After this call the PRACTICE_ID getter throws until a new Integer is assigned.
            ' Whether DBNull is accepted at all depends on the column's AllowDBNull setting; if
            ' nulls are not allowed, this write is refused with an exception.
            Me(Me.tablepractice.PRACTICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ABNNull() As Boolean
            ' Use this test as the guard before reading PRACTICE_ABN, whose getter throws when the
            ' cell holds DBNull.
            Return Me.IsNull(Me.tablepractice.PRACTICE_ABNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ABNNull()
            Me(Me.tablepractice.PRACTICE_ABNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_NAMENull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_NAMENull()
            ' Clearing the name makes the PRACTICE_NAME getter throw until a new name is assigned,
            ' so code that displays the practice should test IsPRACTICE_NAMENull first.
            Me(Me.tablepractice.PRACTICE_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_MANAGERNull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_MANAGERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_MANAGERNull()
            Me(Me.tablepractice.PRACTICE_MANAGERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ADDRESS1Null()
            Me(Me.tablepractice.PRACTICE_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ADDRESS2Null()
            Me(Me.tablepractice.PRACTICE_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_SUBURBNull()
            Me(Me.tablepractice.PRACTICE_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_STATENull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_STATENull()
            Me(Me.tablepractice.PRACTICE_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PCODENull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PCODENull()
            Me(Me.tablepractice.PRACTICE_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_COUNTRYNull()
            Me(Me.tablepractice.PRACTICE_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PHONE1Null() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_PHONE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PHONE1Null()
            Me(Me.tablepractice.PRACTICE_PHONE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PHONE2Null() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_PHONE2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PHONE2Null()
            Me(Me.tablepractice.PRACTICE_PHONE2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_FAXNull() As Boolean
            ' Test the fax cell before reading PRACTICE_FAX, since many practices may leave it
            ' empty and the getter throws on DBNull.
            Return Me.IsNull(Me.tablepractice.PRACTICE_FAXColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_FAXNull()
            Me(Me.tablepractice.PRACTICE_FAXColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_EMAILNull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_EMAILColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_EMAILNull()
            Me(Me.tablepractice.PRACTICE_EMAILColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_WEBNull() As Boolean
            Return Me.IsNull(Me.tablepractice.PRACTICE_WEBColumn)
        End Function
        
    End Class
    
End Class
