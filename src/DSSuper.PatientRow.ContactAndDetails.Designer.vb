Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PatientRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' With Just My Code on, the debugger steps over members marked this way. An exception
        ''' thrown here is reported at the calling line.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_SUBURB() As String
            Get
                ' A column that holds DBNull cannot be converted to String, so CType throws
                ' InvalidCastException. The catch turns that into StrongTypingException, which
                ' gives callers one exception type for an empty column. Callers that accept empty
                ' values should test the column with the row's IsNull before reading.
                Try 
                    ' CType from Object to String converts the simple built-in types, so a stored
                    ' 42 would come back as "42". Only values with no string conversion, DBNull
                    ' among them, reach the catch.
                    Return CType(Me(Me.tablePatient.PATIENT_R_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' The message always says DBNull, whatever caused the cast to fail. The
                    ' original exception stays as the inner exception for diagnosis.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_SUBURB' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                ' The write goes through the row indexer, so the table's column rules and change
                ' events apply to it. A row that belongs to a table moves from Unchanged to
                ' Modified. There is no Try here, so a rejected value such as one on a read-only
                ' column reaches the caller unchanged.
                Me(Me.tablePatient.PATIENT_R_SUBURBColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This property and every later String property read and write exactly as PATIENT_R_SUBURB
        ''' does. The only things that vary are the column and the name in the message.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_PCODE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_STATE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_R_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_R_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_R_COUNTRY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_R_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_ADDRESS1' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_ADDRESS2' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_SUBURB' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_PCODE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_STATE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_P_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_P_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_P_COUNTRY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_P_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_H_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_H_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_H_PHONE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_H_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_W_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_W_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_W_PHONE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_W_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MOBILE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MOBILEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MOBILE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MOBILEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_EMAIL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_EMAILColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_EMAIL' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_EMAILColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_EMERGENCY_CONTACT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_EMERGENCY_CONTACTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_EMERGENCY_CONTACT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_EMERGENCY_CONTACTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_BLOOD_GROUP() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_BLOOD_GROUPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_BLOOD_GROUP' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_BLOOD_GROUPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MARITAL_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MARITAL_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MARITAL_STATUS' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MARITAL_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_OCCUPATION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_OCCUPATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_OCCUPATION' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_OCCUPATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_REG_DATE() As Date
            Get
                Try 
                    ' A DBNull date fails the cast the same way a DBNull string does. An empty
                    ' date therefore raises StrongTypingException rather than returning a default
                    ' date.
                    Return CType(Me(Me.tablePatient.PATIENT_REG_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_DATE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                ' Date is a value type, so assigning Nothing here stores #1/1/0001#
                ' (Date.MinValue), not DBNull. To leave the column empty, write DBNull.Value
                ' through the row indexer instead.
                Me(Me.tablePatient.PATIENT_REG_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_FIRST_VISIT() As Date
            Get
                Try 
                    ' The read follows the same rule as PATIENT_REG_DATE, and an empty column
                    ' raises StrongTypingException. The two dates are read and written
                    ' independently, and nothing here relates one to the other.
                    Return CType(Me(Me.tablePatient.PATIENT_FIRST_VISITColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FIRST_VISIT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                ' As with PATIENT_REG_DATE, assigning Nothing stores #1/1/0001#, not an empty
                ' value.
                Me(Me.tablePatient.PATIENT_FIRST_VISITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_CR_LIMIT() As Decimal
            Get
                Try 
                    ' The limit is read as Decimal, so an empty column raises
                    ' StrongTypingException instead of returning 0. Callers that show a blank
                    ' limit must test for DBNull first.
                    Return CType(Me(Me.tablePatient.PATIENT_CR_LIMITColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_CR_LIMIT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                ' Decimal is a value type, so assigning Nothing stores 0D. Once it is written, an
                ' unset limit cannot be told apart from a limit of 0; write DBNull.Value through
                ' the row indexer to keep it empty.
                Me(Me.tablePatient.PATIENT_CR_LIMITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_COMMENT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_COMMENTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_COMMENT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_COMMENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_PREF_DOCTOR() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_PREF_DOCTORColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PREF_DOCTOR' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_PREF_DOCTORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_FAMILY_HEAD() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_FAMILY_HEADColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FAMILY_HEAD' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_FAMILY_HEADColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_RELIGION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_RELIGIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_RELIGION' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_RELIGIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ETHNICITY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_ETHNICITYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ETHNICITY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_ETHNICITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SMOKING() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_SMOKINGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SMOKING' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_SMOKINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_DRINKING() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_DRINKINGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_DRINKING' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_DRINKINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_PENSION_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_PENSION_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PENSION_STATUS' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_PENSION_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_BILLING_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_BILLING_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_BILLING_STATUS' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_BILLING_STATUSColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The flag is held and returned as String, with no conversion to Boolean here. Callers
        ''' compare the text, and an empty column still raises on read.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_DECEASED() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_DECEASEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_DECEASED' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_DECEASEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_CREDIT_HISTORY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_CREDIT_HISTORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_CREDIT_HISTORY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_CREDIT_HISTORYColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number is held as String, so any leading zeros are kept exactly as written. Nothing
        ''' in this class checks that it is unique across rows.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_FILE_NUMBER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_FILE_NUMBERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FILE_NUMBER' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_FILE_NUMBERColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The flag is held and returned as String, like PATIENT_DECEASED and PATIENT_ACTIVE.
        ''' Nothing in this setter copies or clears the P address columns when it changes.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ADDRESS_SAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_ADDRESS_SAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ADDRESS_SAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_ADDRESS_SAMEColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The flag is held as String, so callers compare text. An empty column raises on read
        ''' rather than counting as inactive.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ACTIVE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_ACTIVEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ACTIVE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_ACTIVEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MEDICARE_VALIDTO() As Date
            Get
                Try 
                    ' Like the other Date columns, an empty value raises StrongTypingException on
                    ' read. Code that checks the date must test for DBNull first, or the missing
                    ' date turns into an exception rather than a comparison result.
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_VALIDTOColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_VALIDTO' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning Nothing stores #1/1/0001#, a date earlier than any real one. A
                ' comparison against today would then treat the entry as already past; write
                ' DBNull.Value through the row indexer to leave it empty.
                Me(Me.tablePatient.PATIENT_MEDICARE_VALIDTOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number is held as String, so leading zeros and separators are stored as given. This
        ''' class does not check its format.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_PENSION_NUMBER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_PENSION_NUMBERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PENSION_NUMBER' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_PENSION_NUMBERColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number is held as String and stored as given, with no format check in this class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_DVA_NUMBER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_DVA_NUMBERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_DVA_NUMBER' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_DVA_NUMBERColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number is held as String and stored as given, with no format check in this class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SAFETY_NET_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_SAFETY_NET_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SAFETY_NET_NO' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_SAFETY_NET_NOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number is held as String and stored as given, with no format check in this class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_HOSPITAL_UR_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_HOSPITAL_UR_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_HOSPITAL_UR_NO' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_HOSPITAL_UR_NOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number is held as String and stored as given, with no format check in this class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_WORK_COVER_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_WORK_COVER_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_WORK_COVER_NO' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_WORK_COVER_NOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number is held as String and stored as given, with no format check in this class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_AUST_CARD_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_AUST_CARD_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_AUST_CARD_NO' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_AUST_CARD_NOColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
