' Event-argument classes carry the outcome of asynchronous web-service calls for SMS and related
' operations, one class per operation. Each constructor hands the error, the cancellation flag and
' the caller's state to AsyncCompletedEventArgs and keeps the raw results array. Result then
' throws if the call failed or was cancelled; otherwise it converts the first array element to the
' operation's return type. Every constructor is Friend, so only code in the same assembly can
' create these objects.
Imports System.Web.Services.Protocols


Namespace com.belleren.soap
''' <summary>
''' Completion data for SendCDMASms. DebuggerStepThrough makes the debugger step over these members,
''' and DesignerCategory("code") makes the designer open the file as code rather than as a design
''' surface.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendCDMASmsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The constructor stores the array reference, not a copy, so later changes to that array show
    ''' through Result.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The base class keeps exception, cancelled and userState and exposes them as Error,
        ' Cancelled and UserState, which RaiseExceptionIfNecessary checks later.
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            ' This check must come before the array is read. If Error is set, it throws a
            ' TargetInvocationException wrapping that error; if Cancelled is True, it throws an
            ' InvalidOperationException. A failed or cancelled call therefore never yields a
            ' value.
            Me.RaiseExceptionIfNecessary()
            ' CType converts the boxed element, and an element of Nothing gives 0. A results array
            ' that is Nothing or empty throws on indexing instead.
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for SendSmsWithWapPush, with an Integer result read from element 0 after the
''' error and cancellation check.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendSmsWithWapPushCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            ' Each read of Result repeats both the check and the conversion; nothing is cached
            ' between reads.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for SendMTSmsWithWapPush.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendMTSmsWithWapPushCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            ' This throws on every read while Error is set, so a handler that tests Error or
            ' Cancelled first avoids the exception.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for SendMTSms.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendMTSmsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            ' A boxed Integer converts directly. A boxed String such as "12" would convert to 12,
            ' while non-numeric text throws InvalidCastException.
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for SendSmsAVMultiDestination, whose result is still a single Integer taken from
''' element 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendSmsAVMultiDestinationCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' userState comes back unchanged as UserState, letting a handler match this completion to
        ' the call that started it.
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for SendMMS.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendMMSCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            ' An element holding a Double would be rounded by CType using banker's rounding, e.g.
            ' 2.5 becomes 2 and 3.5 becomes 4.
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for SendMultiPersonalizedSAVMultiDestination.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendMultiPersonalizedSAVMultiDestinationCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' Only the first entry of results is read; any further entries are kept but never used.
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class


''' <summary>
''' Completion data for SendSAV. Its constructor writes the parameter as results As Object(), the
''' same array type as results() in the other classes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendSAVCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results As Object(), ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class

''' <summary>
''' Completion data for DecryptSAV, whose result is an Integer like the send operations.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class DecryptSAVCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results As Object(), ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class

''' <summary>
''' Completion data for GetTotalCreditsUsed, the only class here whose Result is Long, so totals
''' beyond Integer's 2,147,483,647 still fit.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class GetTotalCreditsUsedCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results As Object(), ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Long
        Get
            Me.RaiseExceptionIfNecessary()
            ' A boxed Integer element also converts here, widening without loss, e.g. 500 becomes
            ' 500L.
            Return CType(Me.results(0), Long)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for QueueSmsFrom.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class QueueSmsFromCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            ' A Nothing element converts to 0, so a result of 0 alone does not show whether a
            ' value was actually returned.
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for SendSmsManual.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class SendSmsManualCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), Integer)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for makeCallFrom, the only class here with a Boolean Result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class makeCallFromCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary()
            ' CType to Boolean maps Nothing and 0 to False and any non-zero number to True; for
            ' example, 7 gives True.
            Return CType(Me.results(0), Boolean)
        End Get
    End Property
End Class
''' <summary>
''' Completion data for GetUsersContactNum, the only class here with a String Result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.5420"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Public Class GetUsersContactNumCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary()
            ' CType to String turns a number into its text, e.g. 42 becomes "42". A Nothing
            ' element stays Nothing, so callers must allow for a Nothing result.
            Return CType(Me.results(0), String)
        End Get
    End Property
End Class
End Namespace
