' Describes the merge fields available under the "Doctor" name. Each DisplayField maps a display
' name either to one staff or practice column or, for composite fields, to an AggregareFieldMerger
' that builds the value from several columns. The base constructor calls loadFields once to fill
' the sorted field table. getMerger hands out a new DoctorMerger that supplies the data row, and
' getByTextField resolves a template field's text to one of these definitions by display name.
Imports HWSCommon

Public Class DoctorProvider
	Inherits FieldProviderAdapter
    Private doc As DoctorMerger

    Sub New()
        ' "Doctor" is the provider part of template field text that containAny compares, and the
        ' key this provider gets in FieldProviderManager.
        MyBase.New("Doctor")
    End Sub

    ''' <summary>
    ''' Returns a new merger on every call, so each one keeps its own doctor id and table.
    ''' </summary>
    Protected Overrides Function getMerger() As IFieldMerger
        Return New DoctorMerger(Me)
    End Function
    ''' <summary>
    ''' Runs from the base constructor, before this class's own constructor body. Each field is
    ''' keyed by DisplayName, so a repeated display name makes SortedList.Add throw and construction
    ''' fail. Templates find fields by these exact display names, "Fistname" included, so renaming
    ''' one stops existing templates from resolving it.
    ''' </summary>
    Protected Overrides Sub loadFields()
        Dim d As New DisplayField
        Dim a As AggregareFieldMerger

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PRACTICE_ADDRESS1"
        d.DisplayName = "Address"
        d.UniqueProviderName = Me.UniqueName
        d.Casing = LetterCasing.Title
        ' Address is a single column in title case; the composite Full Address further down
        ' combines it with the other practice columns.
        FieldHash.Add(d.DisplayName, d)
        '--------------------------------
        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PRACTICE_SUBURB"
        d.DisplayName = "City"
        d.UniqueProviderName = Me.UniqueName
        'Ticket #1701
        If UserPreferences.getInstance.SysPrefItemValue(SysPrefNew.AllUpperCase, 0) = 1 Then
            d.Casing = LetterCasing.UPPER
        Else
            d.Casing = LetterCasing.Title
        End If
        'End of Ticket #1701
        FieldHash.Add(d.DisplayName, d)
        '--------------------------------
        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "STAFF_EMAIL"
        d.DisplayName = "E-Mail"
        d.UniqueProviderName = Me.UniqueName
        ' E-Mail and Fax are plain columns with no casing set.
        FieldHash.Add(d.DisplayName, d)
        '-----------------------------------
        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PRACTICE_FAX"
        d.DisplayName = "Fax"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)
        '----------------------------------

        d = New DisplayField
        ' Complex fields have no single column, so DBDataType is Complex, DBFieldName stays empty
        ' and the FieldMerger builds the value from its FieldList entries in order.
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Complex
        d.DBFieldName = ""
        d.DisplayName = "Full Address"
        d.UniqueProviderName = Me.UniqueName
        a = New AggregareFieldMerger
        a.FieldList.Add("1^PRACTICE_ADDRESS1")
        ' Only two NewLines values are added here, one after each address line; suburb, state and
        ' postcode follow without one.
        a.NewLines.Add(1)
        a.FieldList.Add("1^PRACTICE_ADDRESS2")
        a.NewLines.Add(1)
        'Ticket #1701
        If UserPreferences.getInstance.SysPrefItemValue(SysPrefNew.AllUpperCase, 0) = 1 Then
            a.FieldList.Add("PRACTICE_SUBURB")
        Else
            a.FieldList.Add("1^PRACTICE_SUBURB")
        End If
        'End of Ticket #1701
        a.FieldList.Add("PRACTICE_STATE")
        a.FieldList.Add("PRACTICE_PCODE")
        d.FieldMerger = a
        FieldHash.Add(d.DisplayName, d)
        '-------------------------------------------
        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "ADDRESS_SMALL"
        ' Address Small reads the ADDRESS_SMALL column directly, unlike the composite address
        ' fields.
        d.DisplayName = "Address Small"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Complex
        d.DBFieldName = ""
        d.DisplayName = "Full Details"
        d.UniqueProviderName = Me.UniqueName
        ' Full Details adds a NewLines value after each of its nine FieldList entries: 1 after the
        ' last name, both address lines and the postcode, and 0 elsewhere.
        a = New AggregareFieldMerger
        a.FieldList.Add("1^STAFF_TITLE")
        a.NewLines.Add(0)
        a.FieldList.Add("1^||STAFF_PREF_NAME|STAFF_FNAME")
        a.NewLines.Add(0)
        a.FieldList.Add("1^STAFF_MI")
        a.NewLines.Add(0)
        a.FieldList.Add("1^STAFF_LNAME")
        a.NewLines.Add(1)
        a.FieldList.Add("1^PRACTICE_ADDRESS1")
        a.NewLines.Add(1)
        a.FieldList.Add("1^PRACTICE_ADDRESS2")
        a.NewLines.Add(1)
        'Ticket #1701
        If UserPreferences.getInstance.SysPrefItemValue(SysPrefNew.AllUpperCase, 0) = 1 Then
            a.FieldList.Add("PRACTICE_SUBURB")
        Else
            a.FieldList.Add("1^PRACTICE_SUBURB")
        End If
        'End of Ticket #1701
        a.NewLines.Add(0)
        a.FieldList.Add("PRACTICE_STATE")
        a.NewLines.Add(0)
        a.FieldList.Add("PRACTICE_PCODE")
        a.NewLines.Add(1)
        d.FieldMerger = a

        FieldHash.Add(d.DisplayName, d)
        '-----------------------------------------
        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Complex
        d.DBFieldName = ""
        d.DisplayName = "Name"
        d.UniqueProviderName = Me.UniqueName
        ' Name uses the same four name entries as Full Details but adds no NewLines values.
        a = New AggregareFieldMerger
        a.FieldList.Add("1^STAFF_TITLE")
        a.FieldList.Add("1^||STAFF_PREF_NAME|STAFF_FNAME")
        a.FieldList.Add("1^STAFF_MI")
        a.FieldList.Add("1^STAFF_LNAME")
        d.FieldMerger = a

        FieldHash.Add(d.DisplayName, d)
        '--------------------------------
        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "STAFF_TITLE"
        ' Greeting is the title column alone, in title case.
        d.DisplayName = "Greeting"
        d.UniqueProviderName = Me.UniqueName
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)
        '------------------------------------------------------

        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "STAFF_FNAME"
        d.DisplayName = "Fistname"
        d.UniqueProviderName = Me.UniqueName
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)
        '---------------------------------------------------------
        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "STAFF_LNAME"
        d.DisplayName = "Lastname"
        d.UniqueProviderName = Me.UniqueName
        d.Casing = LetterCasing.Title
        FieldHash.Add(d.DisplayName, d)
        '---------------------------------------------------------
        d = New DisplayField
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Complex
        d.DBFieldName = ""
        d.DisplayName = "Preferred Name"
        d.UniqueProviderName = Me.UniqueName
        a = New AggregareFieldMerger
        ' Preferred Name uses the same combined preferred/first name entry as the Name and Full
        ' Details composites.
        a.FieldList.Add("1^||STAFF_PREF_NAME|STAFF_FNAME")
        d.FieldMerger = a
        FieldHash.Add(d.DisplayName, d)
        '----------------------------------------------------
        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Complex
        d.DBFieldName = ""
        d.DisplayName = "Phone"
        d.UniqueProviderName = Me.UniqueName
        a = New AggregareFieldMerger
        ' Phone is one entry listing the three phone columns in the order work, home, mobile.
        a.FieldList.Add("||STAFF_W_PHONE|STAFF_H_PHONE|STAFF_MOBILE")
        d.FieldMerger = a
        FieldHash.Add(d.DisplayName, d)
        '----------------------------------------


        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PRACTICE_PCODE"
        d.DisplayName = "Postcode"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)
        '--------------------------------------------------------------
        d = New DisplayField

        ' Prescriber, provider and qualification fields are plain columns with no casing set.
        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "STAFF_PRESCRIBER_NO"
        d.DisplayName = "Prescriber Number"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)
        '----------------------------------------------------
        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "STAFF_PROVIDER_NO"
        d.DisplayName = "Provider Number"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)
        '-------------------------------------------------------
        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "STAFF_QUALIFICATION"
        d.DisplayName = "Qualifications"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)
        '--------------------------------------------------------
        d = New DisplayField

        d.DataType = FieldDataType.Character
        d.DBDataType = DBDataType.Character
        d.DBFieldName = "PRACTICE_STATE"
        d.DisplayName = "State"
        d.UniqueProviderName = Me.UniqueName
        FieldHash.Add(d.DisplayName, d)
        '-------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Passes the TX Text Control field's text to the string overload.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function


    ''' <summary>
    ''' GetFieldName strips the angle brackets and the provider prefix, then the loop scans
    ''' FieldList for an exact display-name match. For example, "&lt;Doctor:Phone&gt;" becomes
    ''' "Phone" and returns that field's template field. No match returns Nothing, and the provider
    ''' part before the colon is not compared here.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField

        For Each df As DisplayField In FieldList
            If df.DisplayName = FieldProviderAdapter.GetFieldName(text) Then
                Return df.GetTemplateField
            End If

        Next
        Return Nothing
    End Function


End Class
