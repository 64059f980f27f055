Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PatientRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Under Just My Code, the debugger steps over members that carry this attribute. A
        ''' StrongTypingException raised in a getter therefore shows up at the caller's line rather
        ''' than inside the property.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_REG_DATE() As Date
            Get
                ' The same pattern runs through every getter below. The row's indexer returns
                ' Object, and it is the cast, not the indexer, that fails when the field holds
                ' DBNull.Value.
                Try 
                    ' CType from Object uses the Visual Basic runtime conversion, and DBNull has
                    ' no conversion to Date. An empty registration date therefore raises
                    ' InvalidCastException here instead of yielding a default such as
                    ' Date.MinValue.
                    Return CType(Me(Me.tablePatient.PATIENT_REG_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    ' This catch takes every InvalidCastException from the cast, so the message
                    ' names DBNull whatever stored value failed to convert. The first exception is
                    ' kept as the inner exception for that case. The column and table names are
                    ' literal text, so renaming the column means editing this message by hand.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_DATE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                ' This setter only accepts a Date, so it cannot clear the field. Assigning through
                ' the indexer raises the table's column-changing and column-changed events. An
                ' attached row that was Unchanged becomes Modified.
                Me(Me.tablePatient.PATIENT_REG_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_FIRST_VISIT() As Date
            Get
                Try 
                    ' A patient with no recorded first visit throws on read, just as an empty
                    ' registration date does. Display or sorting code must test this field for
                    ' DBNull before using the property.
                    Return CType(Me(Me.tablePatient.PATIENT_FIRST_VISITColumn),Date)
                Catch e As Global.System.InvalidCastException
                    ' The two literals join into one sentence ending "is DBNull.". The break only
                    ' keeps the source line short, so any edit must keep the joined text whole.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FIRST_VISIT' in table 'Patient' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_FIRST_VISITColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Decimal keeps the credit limit exact in base ten. A value such as 1234.56 reads back as
        ''' 1234.56, with none of the rounding a binary floating type would add.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_CR_LIMIT() As Decimal
            Get
                Try 
                    ' An empty credit limit throws rather than returning 0. A missing limit and a
                    ' limit of zero therefore never read the same through this property.
                    Return CType(Me(Me.tablePatient.PATIENT_CR_LIMITColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_CR_LIMIT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_CR_LIMITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_COMMENT() As String
            Get
                Try 
                    ' Converting DBNull to String fails in Visual Basic, so an empty comment
                    ' throws here rather than returning Nothing. Callers that show optional text
                    ' must check the field for DBNull first.
                    Return CType(Me(Me.tablePatient.PATIENT_COMMENTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_COMMENT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                ' Any string passed in, Nothing included, goes to the DataRow indexer unchanged.
                ' What the column then stores is decided by the DataRow and the column's settings,
                ' not by this property.
                Me(Me.tablePatient.PATIENT_COMMENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_PREF_DOCTOR() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_PREF_DOCTORColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PREF_DOCTOR' in table 'Patient' is DBNull"& _ 
                            ".", e)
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
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FAMILY_HEAD' in table 'Patient' is DBNull."& _ 
                            "", e)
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
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PENSION_STATUS' in table 'Patient' is DBNull."& _ 
                            "", e)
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
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_BILLING_STATUS' in table 'Patient' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_BILLING_STATUSColumn) = value
            End Set
        End Property
        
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
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_CREDIT_HISTORY' in table 'Patient' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_CREDIT_HISTORYColumn) = value
            End Set
        End Property
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ADDRESS_SAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_ADDRESS_SAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ADDRESS_SAME' in table 'Patient' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_ADDRESS_SAMEColumn) = value
            End Set
        End Property
        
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
                    ' The Medicare expiry follows the same DBNull rule as the other dates.
                    ' Checking it against the current date needs a DBNull test first, or an empty
                    ' field throws instead of reading as either expired or still valid.
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_VALIDTOColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_VALIDTO' in table 'Patient' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MEDICARE_VALIDTOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_PENSION_NUMBER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_PENSION_NUMBERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_PENSION_NUMBER' in table 'Patient' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_PENSION_NUMBERColumn) = value
            End Set
        End Property
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_HOSPITAL_UR_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_HOSPITAL_UR_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_HOSPITAL_UR_NO' in table 'Patient' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_HOSPITAL_UR_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_WORK_COVER_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_WORK_COVER_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_WORK_COVER_NO' in table 'Patient' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_WORK_COVER_NOColumn) = value
            End Set
        End Property
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_MEDICARE_EXT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_MEDICARE_EXTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_MEDICARE_EXT' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_MEDICARE_EXTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_REG_BY_ID() As Integer
            Get
                Try 
                    ' CType from Object narrows a wider stored value to Integer. A stored Long
                    ' such as 3000000000 is outside the Integer range and raises
                    ' OverflowException. That exception is not an InvalidCastException, so it
                    ' reaches the caller untranslated.
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_REG_BY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_REG_BY_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_TITLE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_REG_BY_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_REG_BY_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_LNAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_REG_BY_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_REG_BY_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_FNAME' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_REG_BY_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_REG_BY_MI() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_REG_BY_MIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_REG_BY_MI' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_REG_BY_MIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_AMOUNT_DUE() As Decimal
            Get
                Try 
                    ' An empty amount due throws instead of counting as 0. Totals built over many
                    ' rows must test each row for DBNull, or one empty balance stops the whole
                    ' sum.
                    Return CType(Me(Me.tablePatient.PATIENT_AMOUNT_DUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_AMOUNT_DUE' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_AMOUNT_DUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_OCCUPATION_NOTES() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_OCCUPATION_NOTESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_OCCUPATION_NOTES' in table 'Patient' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_OCCUPATION_NOTESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SOCIAL_HISTORY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_SOCIAL_HISTORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SOCIAL_HISTORY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_SOCIAL_HISTORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_S_A_HABIT_ID() As Integer
            Get
                Try 
                    ' An empty value throws on read. A returned 0 therefore always means 0 was
                    ' stored, never that the field was empty.
                    Return CType(Me(Me.tablePatient.PATIENT_S_A_HABIT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_S_A_HABIT_ID' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_S_A_HABIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_NO_KNOWN_ALLERGY() As String
            Get
                Try 
                    ' This flag-like field is typed String, so any stored text passes through as
                    ' it is. The property checks the value against no fixed set of allowed
                    ' answers.
                    Return CType(Me(Me.tablePatient.PATIENT_NO_KNOWN_ALLERGYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NO_KNOWN_ALLERGY' in table 'Patient' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_NO_KNOWN_ALLERGYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_SEXUALITY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_SEXUALITYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_SEXUALITY' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_SEXUALITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ELITE_SPORTSPERSON() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_ELITE_SPORTSPERSONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ELITE_SPORTSPERSON' in table 'Patient' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_ELITE_SPORTSPERSONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_NUMBER() As Integer
            Get
                Try 
                    ' Like the other Integer properties, an empty number throws and an
                    ' out-of-range stored value overflows. Code that looks patients up by this
                    ' number cannot treat 0 as "not yet assigned" unless 0 was actually stored.
                    Return CType(Me(Me.tablePatient.PATIENT_NUMBERColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NUMBER' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_NUMBERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_IS_OBSTETRIC() As String
            Get
                Try 
                    Return CType(Me(Me.tablePatient.PATIENT_IS_OBSTETRICColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_IS_OBSTETRIC' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_IS_OBSTETRICColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_NO_KNOWN_MED_HISTORY() As String
            Get
                Try 
                    ' The exception message below is split across two literals. Together they
                    ' still form the sentence ending "is DBNull.", and the column name inside it
                    ' must match the column this getter reads.
                    Return CType(Me(Me.tablePatient.PATIENT_NO_KNOWN_MED_HISTORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_NO_KNOWN_MED_HISTORY' in table 'Patient' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_NO_KNOWN_MED_HISTORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_FAX_NO() As String
            Get
                Try 
                    ' The fax number is kept as text, so leading zeros and separators survive a
                    ' round trip. A value such as "0312345678" reads back with its first zero
                    ' intact, which an Integer column would drop.
                    Return CType(Me(Me.tablePatient.PATIENT_FAX_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_FAX_NO' in table 'Patient' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePatient.PATIENT_FAX_NOColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
