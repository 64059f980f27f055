Imports GPC.HIC.Interfaces
''' <summary>
''' Supplies the appointment fields letters can merge. These fields set no ObjFieldName; values come
''' from the appointment DataRow that AppointmentMerger exposes as MyRec.
''' </summary>
Public Class AppointmentProvider
    Inherits FieldProviderAdapter

    ''' <summary>
    ''' Declared but never assigned or read anywhere in this class; the merger this provider hands
    ''' out comes from getMerger instead.
    ''' </summary>
    Private doc As AppointmentMerger

    Public Sub New()
        ' The base constructor receives "Appointment"; each field below later copies Me.UniqueName
        ' from the base, so every appointment field carries the same provider name.
        MyBase.New("Appointment")
    End Sub
    ''' <summary>
    ''' Each call builds a new AppointmentMerger and passes this provider to it, so mergers never
    ''' share state through this method.
    ''' </summary>
    Protected Overrides Function getMerger() As IFieldMerger
        Return New AppointmentMerger(Me)
    End Function

    ''' <summary>
    ''' Builds one DisplayField per merge field and adds it to FieldHash under its DisplayName; all
    ''' sixteen blocks follow the same pattern of creating, filling and adding.
    ''' </summary>
    Protected Overrides Sub loadFields()
        ' Fields are stored under their DisplayName. getByTextField compares these names
        ' case-insensitively, so two names differing only by case would clash.
        With FieldHash
            Dim f As DisplayField
            ' f gets a fresh DisplayField before each block, so the properties set in one block
            ' never touch a field added earlier.
            f = New DisplayField
            With f
                ' Made Date is DateLong, while For Date below is DateShort. DataType decides which
                ' date format the field is given.
                .DataType = FieldDataType.DateLong
                .DBDataType = DBDataType.DBDate
                ' DBFieldName is the only source link a field has here, because no ObjFieldName is
                ' set; a misspelled column name here leaves the field with nothing to read.
                .DBFieldName = "APPOINTMENT_MADE_DATE"
                .DisplayName = "Made Date"
                ' Every field records this provider's unique name, which ties it back to the
                ' appointment provider rather than another provider with similar field names.
                .UniqueProviderName = Me.UniqueName
                ' All appointment fields get the same LetterFieldType, UserDefinedNotSelected;
                ' none is given a different type in this class.
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.UPPER

            End With
            ' The key and the DisplayName are the same string, so renaming a field also changes
            ' the key it is stored under.
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                ' The time fields use FieldDataType.Time with DBTime. They hold a time of day,
                ' separate from the date fields.
                .DataType = FieldDataType.Time
                .DBDataType = DBDataType.DBTime
                .DBFieldName = "APPOINTMENT_MADE_TIME"
                .DisplayName = "Made Time"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.UPPER

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.DateShort
                .DBDataType = DBDataType.DBDate
                .DBFieldName = "APPOINTMENT_FOR_DATE"
                .DisplayName = "For Date"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.UPPER

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Time
                .DBDataType = DBDataType.DBTime
                ' For Time From and For Time To are separate fields read from two columns; the
                ' code does not join them into one range, so a template that wants a span must
                ' place both.
                .DBFieldName = "APPOINTMENT_FOR_TIME_FROM"
                .DisplayName = "For Time From"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.UPPER

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Time
                .DBDataType = DBDataType.DBTime
                .DBFieldName = "APPOINTMENT_FOR_TIME_TO"
                .DisplayName = "For Time To"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.UPPER

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                ' Text fields pair FieldDataType.Character with DBDataType.Character, unlike the
                ' date and time fields, which use distinct DB types.
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_PROCEDURE"
                .DisplayName = "Procedure"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                ' Procedure and the person-name fields use Title casing, while the date, time and
                ' code fields use UPPER.
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                ' This column name must match the appointment row exactly, even though it does not
                ' follow the APPOINTMENT_ prefix pattern of the other columns.
                .DBFieldName = "APPOINTMENTTYPE_NAME"
                .DisplayName = "Type"
                ' A short name like "Type" is still matched case-insensitively, so template text
                ' that yields "type" or "TYPE" resolves to this field.
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_PATIENT_TITLE"
                .DisplayName = "Patient Title"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_PATIENT_FNAME"
                .DisplayName = "Patient First Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_PATIENT_MI"
                ' Title casing also applies to the single-letter initial fields, Patient MI and
                ' Doctor MI.
                .DisplayName = "Patient MI"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_PATIENT_LNAME"
                ' This display name, including its spelling, is the key templates are matched
                ' against. Changing it stops existing template text from resolving.
                .DisplayName = "Paitient Last Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_PATIENT_PREF_NAME"
                ' The lowercase "name" does not matter for matching; template text that yields
                ' "Patient Pref Name" still finds this field, because getByTextField compares
                ' upper-cased names.
                .DisplayName = "Patient Pref name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_DOCTOR_TITLE"
                .DisplayName = "Doctor Title"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_DOCTOR_FNAME"
                .DisplayName = "Doctor First Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_DOCTOR_MI"
                .DisplayName = "Doctor MI"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_DOCTOR_LNAME"
                .DisplayName = "Doctor Last Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title

            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "APPOINTMENT_DOCTOR_CODE"
                ' Doctor Code is a Character field like the names, but it uses UPPER casing rather
                ' than Title.
                .DisplayName = "Doctor Code"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                ' Doctor Code and the date and time fields use UPPER casing. The name fields use
                ' title case.
                .Casing = LetterCasing.UPPER

            End With
            .Add(f.DisplayName, f)
        End With
    End Sub

    ''' <summary>
    ''' Only the text control field's Text is forwarded, so matching depends on that text and not on
    ''' any other property of the TextField.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function
    ''' <summary>
    ''' The match is case-insensitive, unlike AddresseeProvider. The first field in FieldList whose
    ''' name matches wins. Returns Nothing when none match.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField
        Dim df As DisplayField
        ' FieldList is walked in order, and the loop returns at the first hit, so any later field
        ' with a name equal except for case is never reached.
        For Each df In FieldList
            ' GetFieldName(text) is called and upper-cased again on every pass. For example, if it
            ' returns "made date", then "MADE DATE" = UCase("Made Date") and the loop stops at
            ' that field.
            If UCase(df.DisplayName) = UCase(GetFieldName(text)) Then
                ' What is returned is the field's TemplateField, not the DisplayField itself.
                Return df.GetTemplateField
            End If
        Next
        ' Reached when the text matches no DisplayName, and also when FieldList is empty, so
        ' callers must handle Nothing.
        Return Nothing
    End Function

End Class
