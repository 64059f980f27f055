' Supplies one "Custom" character field for user-defined letter fields and hands out a new
' UserDefinedMerger for them. Lookup by plain text returns Nothing. Lookup by a hyperlink or
' document link builds a custom template field from the link's text and its target. containAny
' claims a document when a link names this provider's table or has a blank field name.
Imports TXTextControl
Public Class UserDefinedFieldProvider
    Inherits FieldProviderAdapter

#Region "Constructor"

    Public Sub New()
        MyBase.New("")
    End Sub

#End Region

#Region "Protected Overrides"
    Protected Overrides Function getMerger() As IFieldMerger
        Return New UserDefinedMerger(Me)
    End Function
    Protected Overrides Sub loadFields()
        Dim f As New DisplayField
        f.DataType = FieldDataType.Character
        f.DBDataType = DBDataType.Character
        f.DBFieldName = ""
        f.DisplayName = "Custom"
        f.UniqueProviderName = Me.UniqueName
        f.LetterFieldType = LetterFieldType.UserDefined
        FieldHash.Add(f.DisplayName, f)
    End Sub
#End Region

#Region "not completed routines"
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField
        Return Nothing
    End Function
    ''' <summary>
    ''' Only link fields are handled; any other field, or an exception while building the result,
    ''' reaches End Function without a Return and so gives Nothing.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal tf As TXTextControl.TextField) As TemplateField
        Try
            If TypeOf tf Is HypertextLink Then
                Return TemplateField.getCustomByFieldText(tf.Text, CType(tf, HypertextLink).Target)
            ElseIf TypeOf tf Is DocumentLink Then
                Return TemplateField.getCustomByFieldText(tf.Text, CType(tf, DocumentLink).DocumentTarget.TargetName)
            End If
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region "Functions"
    ''' <summary>
    ''' Returns True at the first link that names this provider's table (case-insensitive) or has a
    ''' blank field name, so nameless links always count as custom; otherwise it gives False.
    ''' headFoot is not read.
    ''' </summary>
    Protected Overridable Function containAny(ByVal doc As Document, ByVal headFoot As TXTextControl.HeaderFooter) As Boolean

        Dim t As TXTextControl.TextField
        For Each t In doc.TextControl.HypertextLinks
            If UCase(GetFieldTableName(t.Text)) = UCase(UniqueName) Then Return True
            If Trim(GetFieldName(t.Text)) = "" Then Return True
        Next
        For Each t In doc.TextControl.DocumentLinks
            If UCase(GetFieldTableName(t.Text)) = UCase(UniqueName) Then Return True
            If Trim(GetFieldName(t.Text)) = "" Then Return True
        Next
    End Function
#End Region

End Class
