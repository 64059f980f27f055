Imports System.ComponentModel

Namespace Global.HWSCommon

    ''' <summary>
    ''' A data object kept in a list: it tells the list when it changed or wants to be removed, and
    ''' carries its edit state.
    ''' </summary>
    Public Interface IDataObject
        Delegate Sub RemoveMeEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        Delegate Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

        Event RemoveMe As RemoveMeEventHandler
        Event PropertyChanged As PropertyChangedEventHandler

        Property IsDirty() As Boolean
        Property IsEditing() As Boolean
        Property IsEditableDirty() As Boolean
        ReadOnly Property IsNew() As Boolean
    End Interface

    ''' <summary>An object known by a string key.</summary>
    Public Interface IHaveKey
        Property Key() As String
    End Interface

    ''' <summary>An object that carries a file.</summary>
    Public Interface IHaveFile
        Property FileName() As String
    End Interface

End Namespace
