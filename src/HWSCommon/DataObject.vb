Namespace Global.HWSCommon

    ''' <summary>Base of the simple data objects: an id and a dirty flag that setDirty raises.</summary>
    Public MustInherit Class DataObject

        Private mID As Integer
        Private mIsDirty As Boolean

        Protected Sub New()
        End Sub

        Protected Sub New(ByVal id As Integer)
            mID = id
        End Sub

        Public ReadOnly Property ID() As Integer
            Get
                Return mID
            End Get
        End Property

        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return mIsDirty
            End Get
        End Property

        Protected Sub setDirty()
            mIsDirty = True
        End Sub
    End Class

End Namespace
