' Represents a problem entry with a name, a code, a type and an IsRFE flag, and takes part in the
' HWSCommon IDataObject contract. The four data properties store values in private fields without
' raising PropertyChanged or touching IsDirty. Any code that tracks edits must set the state flags
' itself.
Imports HWSCommon

Public Class ProblemItem
    Implements HWSCommon.IDataObject

    Private mvarName As String
    Private mvarCode As String
    Private mvarType As ProblemItemType
    Private mvarIsRFE As Boolean

    Public Property IsRFE() As Boolean
        Get
            Return mvarIsRFE
        End Get
        Set(ByVal value As Boolean)
            mvarIsRFE = value
        End Set
    End Property

    Public Property Type() As ProblemItemType
        Get
            Return mvarType
        End Get
        Set(ByVal value As ProblemItemType)
            mvarType = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal value As String)
            mvarName = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal value As String)
            mvarCode = value
        End Set
    End Property

#Region " Fired Events "
    ''' <summary>
    ''' These events are declared to meet the interface, but nothing in this class raises them.
    ''' </summary>
    Public Event RemoveMe As HWSCommon.IDataObject.RemoveMeEventHandler Implements HWSCommon.IDataObject.RemoveMe
    Public Event PropertyChanged As HWSCommon.IDataObject.PropertyChangedEventHandler Implements HWSCommon.IDataObject.PropertyChanged
#End Region
    ''' <summary>
    ''' These auto-properties start as False and change only when outside code sets them.
    ''' </summary>
    Public Property IsDirty As Boolean Implements HWSCommon.IDataObject.IsDirty
    Public Property IsEditing As Boolean Implements HWSCommon.IDataObject.IsEditing
    Public Property IsEditableDirty As Boolean Implements HWSCommon.IDataObject.IsEditableDirty
    ''' <summary>
    ''' There is no setter and no constructor assigns it, so IsNew always reads False.
    ''' </summary>
    Public ReadOnly Property IsNew As Boolean Implements HWSCommon.IDataObject.IsNew

End Class
