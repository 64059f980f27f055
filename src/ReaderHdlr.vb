Imports HWSCommon

''' <summary>
''' An open reader handed out together with the pooled handler it runs on
''' (PaymentDBLayer.getPayView). Whoever receives it reads the rows and then frees Hdlr.
''' </summary>
Public Class ReaderHdlr
    Private mvarReader As IDataReader
    Private mvarHdlr As IDBHandler

    Public Property Reader() As IDataReader
        Get
            Return mvarReader
        End Get
        Set(ByVal Value As IDataReader)
            mvarReader = Value
        End Set
    End Property

    Public Property Hdlr() As IDBHandler
        Get
            Return mvarHdlr
        End Get
        Set(ByVal Value As IDBHandler)
            mvarHdlr = Value
        End Set
    End Property
End Class
