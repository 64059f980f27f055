Namespace Global.HWSCommon

    ''' <summary>
    ''' The library's trace switch: callers write their error traces with
    ''' Trace.WriteLineIf(TraceBS.Enabled, ...). It is set from the application's configuration
    ''' (switch name "TraceBS"), off by default.
    ''' </summary>
    Public Module ErrorHandler
        Public ReadOnly TraceBS As New BooleanSwitch("TraceBS", "Traces of the data objects' errors")
    End Module

End Namespace
