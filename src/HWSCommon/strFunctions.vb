Namespace Global.HWSCommon

    ''' <summary>Conversions of text the data layers use.</summary>
    Public Module strFunctions

        ''' <summary>text cut to at most maxLength characters; Nothing stays Nothing.</summary>
        Public Function TrimMaxLength(ByVal text As String, ByVal maxLength As Integer) As String
            If text Is Nothing OrElse text.Length <= maxLength Then Return text
            Return text.Substring(0, maxLength)
        End Function

        ''' <summary>The integer in text; Nothing, blank or text that is no integer give 0.</summary>
        Public Function CInteger(ByVal text As Object) As Integer
            Try
                If MdlCommon.IsBlank(text) Then Return 0
                Return CInt(Trim(CStr(text)))
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>The date in text; blank or text that is no date give the empty date (Nothing).</summary>
        Public Function StringToDate(ByVal text As String) As Date
            Dim d As Date
            If MdlCommon.IsBlank(text) OrElse Not Date.TryParse(Trim(text), d) Then Return Nothing
            Return d
        End Function

        ''' <summary>The collection's items, each after a space, as one string (as NameFunctions.compileCollection).</summary>
        Public Function compileCollection(ByVal col As Microsoft.VisualBasic.Collection) As String
            Return NameFunctions.compileCollection(col)
        End Function

    End Module

End Namespace
