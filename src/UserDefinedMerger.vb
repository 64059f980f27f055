' Merges user-defined fields without fetching any data: GetData only marks retrieval as done and
' HasData is always False. IsMine decides which links this merger claims.
Imports TXTextControl
Public Class UserDefinedMerger
    Inherits BaseMerger

#Region "Constructor"

    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub

#End Region

#Region "Protected Overrides"

    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            mDataRetrieved = Value
        End Set
    End Property

    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal issuppress As Boolean)
        mDataRetrieved = True
    End Sub

    Protected Overrides Property HasData() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Only hyperlinks and document links qualify. A link is rejected only when its table name
    ''' differs from the provider's and its field name isn't blank; a link with another table name
    ''' but an empty field name is still claimed.
    ''' </summary>
    Protected Overrides Function IsMine(ByVal tf As TXTextControl.TextField) As Boolean
        If tf Is Nothing Then Return False
        If Not TypeOf tf Is HypertextLink AndAlso Not TypeOf tf Is DocumentLink Then Return False
        If UCase(Trim(FieldProviderAdapter.GetFieldTableName(tf.Text))) <> UCase(mFieldProdider.UniqueName) AndAlso Trim(FieldProviderAdapter.GetFieldName(tf.Text)) <> "" Then Return False
        Return True
    End Function

#End Region

End Class
