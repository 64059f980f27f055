''' <summary>
''' Declares the date, time, user and letterhead fields that a template can use and hands out a
''' MiscellaneousMerger to compute their values. loadFields registers each field in FieldHash by
''' display name with no database column, since the values are produced when the record is applied.
''' getByTextField maps the text of a placeholder in a document back to its template field.
''' </summary>
Public Class MiscellaneousProvider
    Inherits FieldProviderAdapter

    Public Sub New()
        MyBase.New("Miscellaneous")
    End Sub

    'definitely overload this!!!! (its virtual but essential)
    Protected Overrides Function getMerger() As IFieldMerger
        ' A new merger is returned on each call; it keeps no fetched data, so nothing is shared.
        Return New MiscellaneousMerger(Me)
    End Function

    Protected Overrides Sub loadFields()

        Dim f As DisplayField

        ' DBFieldName stays empty because the merger builds these values itself; each DisplayName,
        ' upper-cased, must equal a Select Case label in MiscellaneousMerger.ApplyRecord or the
        ' field is written empty.
        f = New DisplayField
        f.DataType = FieldDataType.Character
        f.DBDataType = DBDataType.Character
        f.DBFieldName = ""
        f.DisplayName = "Current User"
        f.UniqueProviderName = Me.UniqueName
        FieldHash.Add(f.DisplayName, f)

        f = New DisplayField
        f.DataType = FieldDataType.DateShort
        f.DBDataType = DBDataType.Character
        f.DBFieldName = ""
        f.DisplayName = "Date"
        f.UniqueProviderName = Me.UniqueName
        FieldHash.Add(f.DisplayName, f)

        f = New DisplayField
        f.DataType = FieldDataType.DateLong
        f.DBDataType = DBDataType.Character
        f.DBFieldName = ""
        f.DisplayName = "Date (long)"
        f.UniqueProviderName = Me.UniqueName
        FieldHash.Add(f.DisplayName, f)

        f = New DisplayField
        f.DataType = FieldDataType.Time
        f.DBDataType = DBDataType.Character
        f.DBFieldName = ""
        f.DisplayName = "Practice Letterhead"
        f.UniqueProviderName = Me.UniqueName
        FieldHash.Add(f.DisplayName, f)


        f = New DisplayField
        f.DataType = FieldDataType.Time
        f.DBDataType = DBDataType.Character
        f.DBFieldName = ""
        f.DisplayName = "Time"
        f.UniqueProviderName = Me.UniqueName
        FieldHash.Add(f.DisplayName, f)


        f = New DisplayField
        f.DataType = FieldDataType.Time
        f.DBDataType = DBDataType.Character
        f.DBFieldName = ""
        f.DisplayName = "User Letterhead"
        f.UniqueProviderName = Me.UniqueName
        FieldHash.Add(f.DisplayName, f)


    End Sub
   
    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function

    ''' <summary>
    ''' Each DisplayName in FieldList order is compared with the name GetFieldName extracts from the
    ''' text; the first match's template is returned, or Nothing when none match.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField

        Dim f As DisplayField
        For Each f In FieldList
            If f.DisplayName = GetFieldName(text) Then
                Dim t As TemplateField = f.GetTemplateField
                Return t
            End If
        Next
        'none?
        Return Nothing
    End Function

End Class
