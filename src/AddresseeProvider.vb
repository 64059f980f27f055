' Registers the addressee merge fields that letter templates can use and hands out the merger that
' fills them. loadFields builds one DisplayField per field and adds it to FieldHash keyed by its
' DisplayName. Plain fields name an AddBook property in ObjFieldName, which
' AddresseeMerger.GetFieldString reads by reflection, while the composite ones carry an
' AggregareFieldMerger listing several such properties. The AddressDisplayUpperCase system
' preference, read with a default of 0, switches suburb output between upper and title casing.
' getByTextField maps a template's text field back to the matching field by display name.
Imports GPC.HIC.Interfaces
Public Class AddresseeProvider
    Inherits FieldProviderAdapter

    Public Sub New()
        MyBase.New("Addressee")
    End Sub

    ''' <summary>
    ''' Each call returns a new AddresseeMerger bound to this provider, so each merger keeps its own
    ''' cached record.
    ''' </summary>
    Protected Overrides Function getMerger() As IFieldMerger
        Return New AddresseeMerger(Me)
    End Function

    ''' <summary>
    ''' Every field here starts as UserDefinedNotSelected. The DisplayName is both the hash key and
    ''' the name getByTextField matches, so renaming one changes which template text finds it.
    ''' </summary>
    Protected Overrides Sub loadFields()
        With FieldHash
            Dim f As DisplayField

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                ' DBFieldName names the column and ObjFieldName the AddBook property that
                ' GetFieldString reads; plain fields set both side by side.
                .DBFieldName = "AB_ADDRESS1"
                .DisplayName = "Address 1"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "Address1"
            End With
            .Add(f.DisplayName, f)

            ' f is reassigned with New before each field, so every added entry is a separate
            ' object even though the variable is reused.
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_ADDRESS2"
                .DisplayName = "Address 2"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "Address2"
            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_SUBURB"
                ' Shown as City but read from the Suburb property. A preference value of 1 makes
                ' it upper case; any other value, including the default 0, gives title case.
                .DisplayName = "City"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "Suburb"
                If HWSCommon.UserPreferences.getInstance.SysPrefItemValue(HWSCommon.SysPrefNew.AddressDisplayUpperCase, 0) = 1 Then
                    .Casing = LetterCasing.UPPER
                Else
                    .Casing = LetterCasing.Title
                End If

            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                ' E-Mail and Fax set no Casing, so they keep whatever casing a new DisplayField
                ' defaults to.
                .DBFieldName = "AB_EMAIL"
                .DisplayName = "E-Mail"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "Email"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_FAX"
                .DisplayName = "Fax"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "Fax"
            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            ' Full Address has no database column (DBDataType.Complex, empty DBFieldName) and is
            ' built by the aggregate merger from several AddBook properties in list order.
            Dim amerger As AggregareFieldMerger
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Complex
                .DBFieldName = ""
                .DisplayName = "Full Address"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                amerger = New AggregareFieldMerger
                ' FieldList and NewLines are filled in step, so a NewLines entry shares its index
                ' with the field just added. Here only Address1 and Address2 get one, with value
                ' 1, and Suburb, State and PostCode have none.
                amerger.FieldList.Add("1^Address1")
                amerger.NewLines.Add(1)
                amerger.FieldList.Add("1^Address2")
                amerger.NewLines.Add(1)
                ' Under the upper-case preference Suburb is added without the 1^ prefix. This is
                ' the same switch that makes the standalone City field UPPER instead of Title.
                If HWSCommon.UserPreferences.getInstance.SysPrefItemValue(HWSCommon.SysPrefNew.AddressDisplayUpperCase, 0) = 1 Then
                    amerger.FieldList.Add("Suburb")
                Else
                    amerger.FieldList.Add("1^Suburb")
                End If
                amerger.FieldList.Add("State")
                amerger.FieldList.Add("PostCode")
                .FieldMerger = amerger
            End With
            .Add(f.DisplayName, f)


            ' Same layout as Full Address, including the preference switch on the suburb entry,
            ' but built from the Second-prefixed AddBook properties with its own merger instance
            ' f2.
            Dim f1 As DisplayField
            f1 = New DisplayField
            Dim f2 As AggregareFieldMerger
            With f1
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Complex
                .DBFieldName = ""
                .DisplayName = "Full Address (Second)"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                f2 = New AggregareFieldMerger
                f2.FieldList.Add("1^SecondAddress1")
                f2.NewLines.Add(1)
                f2.FieldList.Add("1^SecondAddress2")
                f2.NewLines.Add(1)
                If HWSCommon.UserPreferences.getInstance.SysPrefItemValue(HWSCommon.SysPrefNew.AddressDisplayUpperCase, 0) = 1 Then
                    f2.FieldList.Add("SecondSuburb")
                Else
                    f2.FieldList.Add("1^SecondSuburb")
                End If
                f2.FieldList.Add("SecondState")
                f2.FieldList.Add("SecondPostCode")
                .FieldMerger = f2
            End With
            .Add(f1.DisplayName, f1)


            Dim fdetails As DisplayField
            fdetails = New DisplayField
            Dim amergerDetails As AggregareFieldMerger
            With fdetails
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Complex
                .DBFieldName = ""
                .DisplayName = "Full Details"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                ' Full Details lists title, preferred-or-first name, last name and middle name,
                ' then the address lines, suburb, state, postcode and a phone entry. Every field
                ' here gets a NewLines value of 0 or 1 at the same index.
                amergerDetails = New AggregareFieldMerger
                amergerDetails.FieldList.Add("1^Title")
                amergerDetails.NewLines.Add(0)
                ' The ||PreferredName|FirstName form names two properties in one entry; the same
                ' string is reused by the Preffered Name field below.
                amergerDetails.FieldList.Add("1^||PreferredName|FirstName")
                amergerDetails.NewLines.Add(0)
                amergerDetails.FieldList.Add("1^LastName")
                amergerDetails.NewLines.Add(0)

                ' MiddleName follows LastName and is the first entry in this list with NewLines 1;
                ' the three entries before it have 0.
                amergerDetails.FieldList.Add("1^MiddleName")
                amergerDetails.NewLines.Add(1)
                amergerDetails.FieldList.Add("1^Address1")
                amergerDetails.NewLines.Add(1)
                amergerDetails.FieldList.Add("1^Address2")
                amergerDetails.NewLines.Add(1)

                If HWSCommon.UserPreferences.getInstance.SysPrefItemValue(HWSCommon.SysPrefNew.AddressDisplayUpperCase, 0) = 1 Then
                    amergerDetails.FieldList.Add("Suburb")
                Else
                    amergerDetails.FieldList.Add("1^Suburb")
                End If
                amergerDetails.NewLines.Add(0)

                amergerDetails.FieldList.Add("State")
                amergerDetails.NewLines.Add(0)
                amergerDetails.FieldList.Add("PostCode")
                amergerDetails.NewLines.Add(1)
                ' The last entry starts with Phone: ahead of the same ||A|B form, here over
                ' WorkPhone and HomePhone.
                amergerDetails.FieldList.Add("Phone:||WorkPhone|HomePhone")
                amergerDetails.NewLines.Add(1)

                .FieldMerger = amergerDetails
            End With
            .Add(fdetails.DisplayName, fdetails)

            ' Name and Company or Name set ObjFieldName only and leave DBFieldName unassigned;
            ' they resolve from the AddBook properties ContactName and DisplayNameNormal.
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DisplayName = "Name"
                .UniqueProviderName = Me.UniqueName

                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "ContactName"
            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DisplayName = "Company or Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "DisplayNameNormal"
            End With
            .Add(f.DisplayName, f)

            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Complex
                .DBFieldName = ""
                ' Templates must use this display name exactly as spelled for getByTextField to
                ' find the field.
                .DisplayName = "Preffered Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                ' Reuses the amerger variable with a fresh AggregareFieldMerger, so the Full
                ' Address field keeps its own earlier instance.
                amerger = New AggregareFieldMerger
                amerger.FieldList.Add("1^||PreferredName|FirstName")
                .FieldMerger = amerger
            End With
            .Add(f.DisplayName, f)


            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_LNAME"
                .DisplayName = "Last Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "LastName"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_FNAME"
                .DisplayName = "First Name"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "FirstName"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_TITLE"
                ' Greeting reads the Title property and Organization reads DisplayCompany, so
                ' these display names differ from the property behind them.
                .DisplayName = "Greeting"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "Title"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_COMPANY"
                .DisplayName = "Organization"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "DisplayCompany"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                ' Phone reads WorkPhone, Phone (After Hours) reads HomePhone and Phone (Mobile)
                ' reads Mobile; none of the phone fields sets Casing.
                .DBFieldName = "AB_W_PHONE"
                .DisplayName = "Phone"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "WorkPhone"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_H_PHONE"
                .DisplayName = "Phone (After Hours)"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "HomePhone"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_MOBILE"
                .DisplayName = "Phone (Mobile)"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "Mobile"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_PCODE"
                .DisplayName = "Postcode"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "PostCode"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                .DBFieldName = "AB_CATEGORY"
                ' Speciality is read from the Category property.
                .DisplayName = "Speciality"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .Casing = LetterCasing.Title
                .ObjFieldName = "Category"
            End With
            .Add(f.DisplayName, f)
            f = New DisplayField
            With f
                .DataType = FieldDataType.Character
                .DBDataType = DBDataType.Character
                ' State, like Postcode, sets no Casing; both also appear in the address aggregates
                ' without the 1^ prefix.
                .DBFieldName = "AB_STATE"
                .DisplayName = "State"
                .UniqueProviderName = Me.UniqueName
                .LetterFieldType = LetterFieldType.UserDefinedNotSelected
                .ObjFieldName = "State"
            End With
            .Add(f.DisplayName, f)
        End With

    End Sub

    ''' <summary>
    ''' Overload for a TX Text Control field: it uses only the field's Text and delegates to the
    ''' string version.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField
        Return getByTextField(txt.Text)
    End Function
    ''' <summary>
    ''' Walks FieldList rather than FieldHash and returns the template field of the first entry
    ''' whose DisplayName equals GetFieldName(text); no match gives Nothing.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField
        Dim df As DisplayField
        For Each df In FieldList

            ' GetFieldName is evaluated again for every entry in the loop.
            If df.DisplayName = GetFieldName(text) Then
                Return df.GetTemplateField
            End If
        Next
        Return Nothing
    End Function

End Class
