Namespace Global.HWSCommon

    ''' <summary>
    ''' Hands out database handlers and takes them back. getNewHandler opens a handler on its own
    ''' connection and transaction; freeDBHandler commits its work, or rolls it back when failed
    ''' is True, and closes it. Freeing Nothing, or a handler already freed, does nothing.
    ''' </summary>
    Public Class DBPoolHandlerFactory

        Private Shared ReadOnly mInstance As New DBPoolHandlerFactory()

        Private Sub New()
        End Sub

        Public Shared Function GetInstance() As DBPoolHandlerFactory
            Return mInstance
        End Function

        Public Function getNewHandler() As IDBHandler
            Return New FBDBHandler()
        End Function

        ''' <summary>
        ''' ignoreError is True when the caller failed (PrescriptionDBLayer names it so): the work is
        ''' rolled back instead of committed.
        ''' </summary>
        Public Sub freeDBHandler(ByVal handler As IDBHandler, Optional ByVal ignoreError As Boolean = False)
            Dim h As FBDBHandler = TryCast(handler, FBDBHandler)
            If h Is Nothing Then Return
            h.close(ignoreError)
        End Sub
    End Class

End Namespace
