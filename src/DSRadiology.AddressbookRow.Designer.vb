Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AddressbookRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_ADDRESS1' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_ADDRESS2' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_SUBURB' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_PCODE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_STATE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_COUNTRY' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_H_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_H_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_H_PHONE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_H_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_W_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_W_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_W_PHONE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_W_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_MOBILE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_MOBILEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_MOBILE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_MOBILEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_PAGER() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_PAGERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_PAGER' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_PAGERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_EMAIL() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_EMAILColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_EMAIL' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_EMAILColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_FAX() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_FAXColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_FAX' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_FAXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_DELETED() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_DELETEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_DELETED' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_DELETEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_PRIVATE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_PRIVATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_PRIVATE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_PRIVATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_PROV_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_PROV_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_PROV_NO' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_PROV_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_AFTER_HOUR() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_AFTER_HOURColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_AFTER_HOUR' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_AFTER_HOURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_SECOND_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_SECOND_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_SECOND_ADDRESS1' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_SECOND_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_SECOND_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_SECOND_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_SECOND_ADDRESS2' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_SECOND_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_SECOND_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_SECOND_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_SECOND_SUBURB' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_SECOND_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_SECOND_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_SECOND_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_SECOND_PCODE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_SECOND_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_SECOND_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_SECOND_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_SECOND_STATE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_SECOND_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_SECOND_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_SECOND_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_SECOND_COUNTRY' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_SECOND_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_NOTES() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_NOTESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_NOTES' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_NOTESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_COMPANY_ABN() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_COMPANY_ABNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_COMPANY_ABN' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_COMPANY_ABNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AB_WEBSITE() As String
            Get
                Try 
                    Return CType(Me(Me.tableAddressbook.AB_WEBSITEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AB_WEBSITE' in table 'Addressbook' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAddressbook.AB_WEBSITEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_IDNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_IDNull()
            Me(Me.tableAddressbook.AB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_IDNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.STAFF_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_IDNull()
            Me(Me.tableAddressbook.STAFF_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSTAFF_CODENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.STAFF_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSTAFF_CODENull()
            Me(Me.tableAddressbook.STAFF_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_TITLENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_TITLEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_TITLENull()
            Me(Me.tableAddressbook.AB_TITLEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_FNAMENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_FNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_FNAMENull()
            Me(Me.tableAddressbook.AB_FNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_LNAMENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_LNAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_LNAMENull()
            Me(Me.tableAddressbook.AB_LNAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_MINull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_MIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_MINull()
            Me(Me.tableAddressbook.AB_MIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_COMPANYNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_COMPANYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_COMPANYNull()
            Me(Me.tableAddressbook.AB_COMPANYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_PREF_NAMENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_PREF_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_PREF_NAMENull()
            Me(Me.tableAddressbook.AB_PREF_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_CATEGORYNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_CATEGORYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_CATEGORYNull()
            Me(Me.tableAddressbook.AB_CATEGORYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_ADDRESS1Null()
            Me(Me.tableAddressbook.AB_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_ADDRESS2Null()
            Me(Me.tableAddressbook.AB_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_SUBURBNull()
            Me(Me.tableAddressbook.AB_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_PCODENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_PCODENull()
            Me(Me.tableAddressbook.AB_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_STATENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_STATENull()
            Me(Me.tableAddressbook.AB_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_COUNTRYNull()
            Me(Me.tableAddressbook.AB_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_H_PHONENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_H_PHONEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_H_PHONENull()
            Me(Me.tableAddressbook.AB_H_PHONEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_W_PHONENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_W_PHONEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_W_PHONENull()
            Me(Me.tableAddressbook.AB_W_PHONEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_MOBILENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_MOBILEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_MOBILENull()
            Me(Me.tableAddressbook.AB_MOBILEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_PAGERNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_PAGERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_PAGERNull()
            Me(Me.tableAddressbook.AB_PAGERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_EMAILNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_EMAILColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_EMAILNull()
            Me(Me.tableAddressbook.AB_EMAILColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_FAXNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_FAXColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_FAXNull()
            Me(Me.tableAddressbook.AB_FAXColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_DELETEDNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_DELETEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_DELETEDNull()
            Me(Me.tableAddressbook.AB_DELETEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_PRIVATENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_PRIVATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_PRIVATENull()
            Me(Me.tableAddressbook.AB_PRIVATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_PROV_NONull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_PROV_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_PROV_NONull()
            Me(Me.tableAddressbook.AB_PROV_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_AFTER_HOURNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_AFTER_HOURColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_AFTER_HOURNull()
            Me(Me.tableAddressbook.AB_AFTER_HOURColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_SECOND_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_SECOND_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_SECOND_ADDRESS1Null()
            Me(Me.tableAddressbook.AB_SECOND_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_SECOND_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_SECOND_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_SECOND_ADDRESS2Null()
            Me(Me.tableAddressbook.AB_SECOND_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_SECOND_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_SECOND_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAB_SECOND_SUBURBNull()
            Me(Me.tableAddressbook.AB_SECOND_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAB_SECOND_PCODENull() As Boolean
            Return Me.IsNull(Me.tableAddressbook.AB_SECOND_PCODEColumn)
        End Function
        
    End Class
    
End Class
