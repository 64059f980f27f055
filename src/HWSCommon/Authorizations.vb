Namespace Global.HWSCommon

    ''' <summary>The parts of the program whose use is granted per user.</summary>
    Public Enum AuthItemList
        None = 0
    End Enum

    ''' <summary>What a user may do with one part of the program.</summary>
    Public Class AuthItem
        Public AuthorisedRead As Boolean
        Public AuthorisedAdd As Boolean
        Public AuthorisedUpdate As Boolean
        Public AuthorisedDelete As Boolean

        ''' <summary>True when any right is granted.</summary>
        Public ReadOnly Property AuthorisedAny() As Boolean
            Get
                Return AuthorisedRead OrElse AuthorisedAdd OrElse AuthorisedUpdate OrElse AuthorisedDelete
            End Get
        End Property
    End Class

    ''' <summary>The rights of the user logged in, one AuthItem per part; a part without one is not granted.</summary>
    Public Class Authorizations

        Private Shared ReadOnly mInstance As New Authorizations()
        Private ReadOnly mItems As New Hashtable()

        Public Shared ReadOnly Property GetInstance() As Authorizations
            Get
                Return mInstance
            End Get
        End Property

        ''' <summary>The AuthItem of a part, or Nothing.</summary>
        Public Property Item(ByVal key As AuthItemList) As AuthItem
            Get
                Return CType(mItems(key), AuthItem)
            End Get
            Set(ByVal value As AuthItem)
                mItems(key) = value
            End Set
        End Property
    End Class

End Namespace
