Option Strict Off
Option Explicit On

Imports System
Imports System.Data


Partial Public Class DSOBS
    Inherits DataSet

    ''' <summary>
    ''' Handler signatures for the per-table row change events. Each handler gets the changed typed
    ''' row and the DataRowAction that raised the event, so one method can serve every kind of
    ''' change to that table.
    ''' </summary>
    Public Delegate Sub OBS_BabyRowChangeEventHandler(ByVal sender As Object, ByVal e As OBS_BabyRowChangeEvent)
    Public Delegate Sub OBS_PathRowChangeEventHandler(ByVal sender As Object, ByVal e As OBS_PathRowChangeEvent)
    Public Delegate Sub OBS_RecRowChangeEventHandler(ByVal sender As Object, ByVal e As OBS_RecRowChangeEvent)
    Public Delegate Sub OBS_USRowChangeEventHandler(ByVal sender As Object, ByVal e As OBS_USRowChangeEvent)
    Public Delegate Sub PAT_OBSRowChangeEventHandler(ByVal sender As Object, ByVal e As PAT_OBSRowChangeEvent)
    Public Delegate Sub PatientRowChangeEventHandler(ByVal sender As Object, ByVal e As PatientRowChangeEvent)
    Public Delegate Sub PracticeRowChangeEventHandler(ByVal sender As Object, ByVal e As PracticeRowChangeEvent)

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PracticeRow
        Inherits DataRow

        ''' <summary>
        ''' DebuggerNonUserCode makes the debugger treat these accessors as non-user code and step
        ''' over them.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_ADDRESS1() As String
            Get
                ' Reading any column of a row already deleted from its table throws
                ' DeletedRowInaccessibleException before the cast. That is not an
                ' InvalidCastException, so it passes through this Try uncaught.
                Try
                    ' CType on a DBNull cell raises InvalidCastException, so a null address fails
                    ' here rather than returning Nothing or an empty string. Call
                    ' IsPRACTICE_ADDRESS1Null first when the column may be empty.
                    Return CType(Me(Me.tablePractice.PRACTICE_ADDRESS1Column), String)
                Catch e As InvalidCastException
                    ' The cast error is wrapped so that callers catch one StrongTypingException
                    ' type for every column. The original exception is kept as the inner
                    ' exception.
                    Throw New StrongTypingException("The value for column 'PRACTICE_ADDRESS1' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' The value is written straight to the row with no format check here. The column's
                ' own limits, such as a maximum length, are enforced when the value is stored and
                ' throw on violation. To clear the address, use SetPRACTICE_ADDRESS1Null.
                Me(Me.tablePractice.PRACTICE_ADDRESS1Column) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_ADDRESS2() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_ADDRESS2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_ADDRESS2' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_ADDRESS2Column) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_SUBURB() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_SUBURBColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_SUBURB' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_SUBURBColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_STATE() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_STATEColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_STATE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_STATEColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_PCODE() As String
            Get
                Try
                    ' The postcode is held as text, so leading zeros survive. For example, 0800
                    ' stays 0800 instead of becoming 800.
                    Return CType(Me(Me.tablePractice.PRACTICE_PCODEColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_PCODE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_PCODEColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_COUNTRY() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_COUNTRYColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_COUNTRY' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_COUNTRYColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_PHONE1() As String
            Get
                Try
                    ' Phone and fax numbers are kept as text, so spaces, brackets and a leading
                    ' plus sign are stored as entered.
                    Return CType(Me(Me.tablePractice.PRACTICE_PHONE1Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_PHONE1' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_PHONE1Column) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_PHONE2() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_PHONE2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_PHONE2' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_PHONE2Column) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_FAX() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_FAXColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_FAX' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_FAXColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_EMAIL() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_EMAILColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_EMAIL' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_EMAILColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_WEB() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_WEBColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_WEB' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_WEBColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The default flag is a String, not a Boolean. Any test must compare against the text the
        ''' stored rows use, and a DBNull value throws on read like the other columns.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_DEFAULT() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_DEFAULTColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_DEFAULT' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_DEFAULTColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Deletion here is only a text flag inside the row. Setting it leaves the row in the table
        ''' and in any bound view until the row is removed separately.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_IS_DELETED() As String
            Get
                Try
                    Return CType(Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_IS_DELETED' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property PRACTICE_CREATE_DATE() As Date
            Get
                Try
                    ' Date is a value type, so a missing creation date cannot come back as
                    ' Nothing. The DBNull cast fails and surfaces as StrongTypingException, so
                    ' check IsPRACTICE_CREATE_DATENull before reading.
                    Return CType(Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PRACTICE_CREATE_DATE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                ' Assigning Nothing from Visual Basic gives Date.MinValue, which is midnight on 1
                ' January of year 1. That is stored as a real date, not as null. Use
                ' SetPRACTICE_CREATE_DATENull to record that there is no date.
                Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn) = value
            End Set
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_IDNull() As Boolean
            ' Returns True only when the cell holds DBNull. Use these checks before calling a
            ' getter, which would otherwise throw on the same cell.
            Return Me.IsNull(Me.tablePractice.PRACTICE_IDColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_IDNull()
            ' System.Convert.DBNull is DBNull.Value. Storing it marks the column empty, so the
            ' matching Is...Null check then returns True. A column that disallows nulls rejects
            ' this with NoNullAllowedException.
            Me(Me.tablePractice.PRACTICE_IDColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_ABNNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ABNColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_ABNNull()
            Me(Me.tablePractice.PRACTICE_ABNColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_NAMENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_NAMEColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_NAMENull()
            Me(Me.tablePractice.PRACTICE_NAMEColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_MANAGERNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_MANAGERColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_MANAGERNull()
            Me(Me.tablePractice.PRACTICE_MANAGERColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ADDRESS1Column)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_ADDRESS1Null()
            ' After this call, reading PRACTICE_ADDRESS1 throws StrongTypingException until a
            ' string is assigned again.
            Me(Me.tablePractice.PRACTICE_ADDRESS1Column) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ADDRESS2Column)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_ADDRESS2Null()
            Me(Me.tablePractice.PRACTICE_ADDRESS2Column) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_SUBURBColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_SUBURBNull()
            Me(Me.tablePractice.PRACTICE_SUBURBColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_STATENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_STATEColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_STATENull()
            Me(Me.tablePractice.PRACTICE_STATEColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_PCODENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PCODEColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_PCODENull()
            Me(Me.tablePractice.PRACTICE_PCODEColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_COUNTRYColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_COUNTRYNull()
            Me(Me.tablePractice.PRACTICE_COUNTRYColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_PHONE1Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PHONE1Column)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_PHONE1Null()
            Me(Me.tablePractice.PRACTICE_PHONE1Column) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_PHONE2Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PHONE2Column)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_PHONE2Null()
            Me(Me.tablePractice.PRACTICE_PHONE2Column) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_FAXNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_FAXColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_FAXNull()
            Me(Me.tablePractice.PRACTICE_FAXColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_EMAILNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_EMAILColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_EMAILNull()
            Me(Me.tablePractice.PRACTICE_EMAILColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_WEBNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_WEBColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_WEBNull()
            Me(Me.tablePractice.PRACTICE_WEBColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_DEFAULTNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_DEFAULTColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_DEFAULTNull()
            Me(Me.tablePractice.PRACTICE_DEFAULTColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_IS_DELETEDNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_IS_DELETEDColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_IS_DELETEDNull()
            Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn) = System.Convert.DBNull
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function IsPRACTICE_CREATE_DATENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_CREATE_DATEColumn)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub SetPRACTICE_CREATE_DATENull()
            ' Clearing the creation date is the only way to leave it empty, because the Date
            ' setter cannot carry a null.
            Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn) = System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class OBS_USRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set once in the constructor and exposed only through read-only
        ''' properties, so a handler cannot replace the row or the action it was given.
        ''' </summary>
        Private eventRow As OBS_USRow
        Private eventAction As DataRowAction

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As OBS_USRow, ByVal action As DataRowAction)
            MyBase.New()
            ' The row is held by reference. Anything a handler writes through Row changes the live
            ' row in its table and may raise further change events.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As OBS_USRow
            Get
                Return Me.eventRow
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                ' Action tells handlers which change happened, such as Add, Change, Delete or
                ' Commit. For a Delete, reading the row's current values throws, so handlers
                ' should branch on this first.
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class OBS_PathRowChangeEvent
        Inherits EventArgs

        Private eventRow As OBS_PathRow
        Private eventAction As DataRowAction

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As OBS_PathRow, ByVal action As DataRowAction)
            MyBase.New()
            ' The path row is stored by reference, as in every other event argument type here.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As OBS_PathRow
            Get
                Return Me.eventRow
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class OBS_RecRowChangeEvent
        Inherits EventArgs

        Private eventRow As OBS_RecRow
        Private eventAction As DataRowAction

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As OBS_RecRow, ByVal action As DataRowAction)
            MyBase.New()
            ' The recording row is kept by reference, so later edits to it are visible through
            ' this argument too.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As OBS_RecRow
            Get
                Return Me.eventRow
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class PatientRowChangeEvent
        Inherits EventArgs

        Private eventRow As PatientRow
        Private eventAction As DataRowAction

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As PatientRow, ByVal action As DataRowAction)
            MyBase.New()
            ' The patient row is held by reference. A handler that edits it changes the table's
            ' data directly.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As PatientRow
            Get
                Return Me.eventRow
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class PAT_OBSRowChangeEvent
        Inherits EventArgs

        Private eventRow As PAT_OBSRow
        Private eventAction As DataRowAction

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As PAT_OBSRow, ByVal action As DataRowAction)
            MyBase.New()
            ' The pregnancy row is held by reference, the same way as the other row types.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As PAT_OBSRow
            Get
                Return Me.eventRow
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class OBS_BabyRowChangeEvent
        Inherits EventArgs

        Private eventRow As OBS_BabyRow
        Private eventAction As DataRowAction

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As OBS_BabyRow, ByVal action As DataRowAction)
            MyBase.New()
            ' The baby row is held by reference. Changes made through Row apply to the table
            ' immediately.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As OBS_BabyRow
            Get
                Return Me.eventRow
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Public Class PracticeRowChangeEvent
        Inherits EventArgs

        Private eventRow As PracticeRow
        Private eventAction As DataRowAction

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal row As PracticeRow, ByVal action As DataRowAction)
            MyBase.New()
            ' The practice row is held by reference. Reading its columns inside a handler follows
            ' the same DBNull rules as the property getters above.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Row() As PracticeRow
            Get
                Return Me.eventRow
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
