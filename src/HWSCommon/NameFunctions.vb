Namespace Global.HWSCommon

    ''' <summary>Helpers for people's names and the name conditions built from them.</summary>
    Public NotInheritable Class NameFunctions

        Private Sub New()
        End Sub

        ''' <summary>True for Nothing, DBNull and text that is empty or spaces.</summary>
        Public Shared Function isBlank(ByVal value As Object) As Boolean
            Return MdlCommon.IsBlank(value)
        End Function

        ''' <summary>"Title First M Last", leaving out the blank parts.</summary>
        Public Shared Function concatName(ByVal title As String, ByVal firstName As String, ByVal middleInitial As String, ByVal lastName As String) As String
            Dim parts As New List(Of String)
            For Each p As String In New String() {title, firstName, middleInitial, lastName}
                If Not isBlank(p) Then parts.Add(Trim(p))
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>The collection's items, each after a space, as one string (e.g. a WHERE condition).</summary>
        Public Shared Function compileCollection(ByVal col As Microsoft.VisualBasic.Collection) As String
            Dim sb As New System.Text.StringBuilder()
            For Each item As Object In col
                sb.Append(" ").Append(CStr(item))
            Next
            Return sb.ToString()
        End Function
    End Class

End Namespace
