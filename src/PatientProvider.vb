' Registers the patient fields a letter template can offer and supplies the merger that fills them
' from the patient table. loadFields puts DisplayField entries into FieldHash under their display
' name: simple entries name one patient column, while Complex entries carry a FieldMerger that
' builds the text from several columns or a lookup. getMerger resets the shared referral merger
' and returns a new PatientMerger, which finds the patient id in the record ids and loads that
' patient row once. loadFields must run before getMerger, because the referral merger is only
' created in loadFields and getMerger calls reset on it.
Imports OBMELIATemplateFields

Public Class PatientProvider
    Inherits FieldProviderAdapter
    ''' <summary>
    ''' One merger instance backs all three referral fields; it is created in loadFields and reset
    ''' each time getMerger hands out a PatientMerger.
    ''' </summary>
    Dim mReferralDet As ReferralFieldMerger

    Public Sub New()
        MyBase.New("Patient Demographics")

    End Sub
    ''' <summary>
    ''' Calls reset on mReferralDet directly, so a provider whose fields were never loaded fails
    ''' here with a null reference.
    ''' </summary>
    Protected Overrides Function getMerger() As IFieldMerger
        mReferralDet.reset()
        Return New PatientMerger(Me)
    End Function


    Protected Overrides Sub loadFields()

        ' One variable is reused, but each block assigns a New DisplayField before setting
        ' properties, so no two entries share an object; the display name is both the FieldHash
        ' key and what getByTextField matches on.
        Dim df As DisplayField
        Dim afm As AggregareFieldMerger
        df = New DisplayField
        df.DataType = FieldDataType.Character
        ' Marked Complex yet given a column name and no merger, unlike the other Complex entries,
        ' which leave DBFieldName empty and attach a FieldMerger.
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = "PATIENT_R_ADDRESS1"
        df.DisplayName = "Address"
        df.UniqueProviderName = UniqueName
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = "PATIENT_P_ADDRESS1"
        df.DisplayName = "Address (Postal)"
        df.UniqueProviderName = UniqueName
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        ' Empty column name: the value comes from the AgeFieldMerger below, which is given the DOB
        ' column itself.
        df.DBFieldName = ""
        df.DisplayName = "Age"
        df.UniqueProviderName = UniqueName
        Dim agefm As AgeFieldMerger
        agefm = New AgeFieldMerger("PATIENT_DOB")
        df.FieldMerger = agefm
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_R_SUBURB"
        df.DisplayName = "City"
        df.UniqueProviderName = UniqueName
        ' When the CommonFix system preference reads 1 the suburb is cased upper, and any other
        ' value gives title case; the same preference is checked again for each address aggregate
        ' below.
        With HWSCommon.UserPreferences.getInstance()

            If .SysPrefItemValue(HWSCommon.SysPrefNew.CommonFix, 0) = 1 Then
                df.Casing = LetterCasing.UPPER
            Else
                df.Casing = LetterCasing.Title
            End If
        End With
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        ' DOB is offered twice on the same column, once as a short date and once as a long date,
        ' differing only in DataType.
        df.DataType = FieldDataType.DateShort
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_DOB"
        df.DisplayName = "DOB"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.DateLong
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_DOB"
        df.DisplayName = "DOB (long)"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        ' The card-number columns below come in pairs: the number as text and a matching expiry
        ' column as a short date.
        df.DBFieldName = "PATIENT_PENSION_NUMBER"
        df.DisplayName = "Pension Number"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.DateShort
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_PENSION_NUMBEREXPIRY"
        df.DisplayName = "Pension Card Expiry"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_DVA_NUMBER"
        df.DisplayName = "DVA Number"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.DateShort
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_DVA_NUMBEREXPIRY"
        df.DisplayName = "DVA Card Expiry"
        df.UniqueProviderName = UniqueName

        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_SAFETY_NET_NO"
        df.DisplayName = "Safety Net No"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.DateShort
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_SAFETY_NET_NOEXPIRY"
        df.DisplayName = "Safety Net Expiry"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_HOSPITAL_UR_NO"
        df.DisplayName = "Hospital UR No"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.DateShort
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_HOSPITAL_UR_NOEXPIRY"
        df.DisplayName = "Hospital UR Expiry"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_WORK_COVER_NO"
        df.DisplayName = "WorkCover No"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.DateShort
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_WORK_COVER_NOEXPIRY"
        df.DisplayName = "WorkCover Card Expiry"

        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_AUST_CARD_NO"
        df.DisplayName = "Aust Card No"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.DateShort
        df.DBDataType = DBDataType.DBDate
        df.DBFieldName = "PATIENT_AUST_CARD_EXPIRY"
        df.DisplayName = "Aust Card Expiry"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_NEXTOFKIN"
        df.DisplayName = "Next of Kin"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_NEXTOFKIN_PHONE"
        df.DisplayName = "Next of Kin Phone"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_EMAIL"
        df.DisplayName = "E-Mail"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        ' First name gets title casing like surname, title and full name; columns without a Casing
        ' setting keep the base default.
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_FNAME"
        df.DisplayName = "First Name"
        df.UniqueProviderName = UniqueName
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Full Address"
        df.UniqueProviderName = UniqueName
        ' Full Address is assembled by an aggregate merger: FieldList names the columns in output
        ' order, and NewLines values line up by position with FieldList entries, here given only
        ' for the two street lines.
        afm = New AggregareFieldMerger
        afm.FieldList.Add("1^PATIENT_R_ADDRESS1")
        afm.NewLines.Add(1)
        afm.FieldList.Add("1^PATIENT_R_ADDRESS2")
        afm.NewLines.Add(1)
        ' Same CommonFix check as the City field: when it reads 1 the suburb entry is added
        ' without the 1^ prefix the street lines carry.
        With HWSCommon.UserPreferences.getInstance()

            If .SysPrefItemValue(HWSCommon.SysPrefNew.CommonFix, 0) = 1 Then
                afm.FieldList.Add("PATIENT_R_SUBURB")
            Else
                afm.FieldList.Add("1^PATIENT_R_SUBURB")
            End If
        End With
        afm.FieldList.Add("PATIENT_R_STATE")
        afm.FieldList.Add("PATIENT_R_PCODE")
        df.FieldMerger = afm
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Full Address (Postal)"
        df.UniqueProviderName = UniqueName
        ' Postal twin of Full Address, built from the P_ columns with the same ordering and the
        ' same CommonFix choice for the suburb.
        afm = New AggregareFieldMerger
        afm.FieldList.Add("1^PATIENT_P_ADDRESS1")
        afm.NewLines.Add(1)
        afm.FieldList.Add("1^PATIENT_P_ADDRESS2")
        afm.NewLines.Add(1)


        With HWSCommon.UserPreferences.getInstance()

            If .SysPrefItemValue(HWSCommon.SysPrefNew.CommonFix, 0) = 1 Then
                afm.FieldList.Add("PATIENT_P_SUBURB")
            Else
                afm.FieldList.Add("1^PATIENT_P_SUBURB")
            End If
        End With
        afm.FieldList.Add("PATIENT_P_STATE")
        afm.FieldList.Add("PATIENT_P_PCODE")
        df.FieldMerger = afm
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Full Details"
        df.UniqueProviderName = UniqueName
        ' Full Details combines name, residential address, phones and DOB into one block; every
        ' FieldList entry here gets exactly one NewLines value, 11 of each, so adding or removing
        ' a column needs a matching NewLines change at the same position.
        afm = New AggregareFieldMerger
        afm.FieldList.Add("1^PATIENT_TITLE")
        afm.NewLines.Add(0)
        afm.FieldList.Add("1^PATIENT_FNAME")
        afm.NewLines.Add(0)
        afm.FieldList.Add("1^PATIENT_MI")
        afm.NewLines.Add(0)
        afm.FieldList.Add("1^PATIENT_LNAME")
        ' The 1 after the last name is the only nonzero value in the name group, and 1 is also
        ' what the street lines get.
        afm.NewLines.Add(1)

        afm.FieldList.Add("1^PATIENT_R_ADDRESS1")
        afm.NewLines.Add(1)
        afm.FieldList.Add("1^PATIENT_R_ADDRESS2")
        afm.NewLines.Add(1)
        With HWSCommon.UserPreferences.getInstance()

            If .SysPrefItemValue(HWSCommon.SysPrefNew.CommonFix, 0) = 1 Then
                afm.FieldList.Add("PATIENT_R_SUBURB")
            Else
                afm.FieldList.Add("1^PATIENT_R_SUBURB")
            End If
        End With

        ' Added after the suburb entry so the NewLines value stays at the suburb's position; state
        ' gets its 0 next and the postcode its 1.
        afm.NewLines.Add(0)
        afm.FieldList.Add("PATIENT_R_STATE")
        afm.NewLines.Add(0)
        afm.FieldList.Add("PATIENT_R_PCODE")

        afm.NewLines.Add(1)
        ' Two phone columns share one entry, with a literal label in front of the || separator;
        ' the DOB entry and the Medicare extension use the same form.
        afm.FieldList.Add("Phone:||PATIENT_H_PHONE|PATIENT_W_PHONE")
        afm.NewLines.Add(1)
        afm.FieldList.Add("Date Of Birth:||PATIENT_DOB")
        afm.NewLines.Add(1)

        df.FieldMerger = afm
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Full Name"
        df.UniqueProviderName = UniqueName
        ' Full Name lists the four name columns with no NewLines values, and the whole result gets
        ' title casing.
        afm = New AggregareFieldMerger
        afm.FieldList.Add("PATIENT_TITLE")
        afm.FieldList.Add("PATIENT_FNAME")
        afm.FieldList.Add("PATIENT_MI")
        afm.FieldList.Add("PATIENT_LNAME")
        df.FieldMerger = afm
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_TITLE"
        ' Greeting reads the same title column as the Title field further down; both use title
        ' casing.
        df.DisplayName = "Greeting"
        df.UniqueProviderName = UniqueName
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_MARITAL_STATUS"
        df.DisplayName = "Marital Status"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Medicare Number"
        df.UniqueProviderName = UniqueName
        afm = New AggregareFieldMerger
        afm.FieldList.Add("PATIENT_MEDICARE")
        ' The extension entry uses the same label-and-|| form, with "/" as the label.
        afm.FieldList.Add("/||PATIENT_MEDICARE_EXT")
        df.FieldMerger = afm
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_COMMENT"
        df.DisplayName = "Notes"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_OCCUPATION"
        df.DisplayName = "Occupation"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_H_PHONE"
        df.DisplayName = "Phone (Home)"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_MOBILE"
        df.DisplayName = "Phone (Mobile)"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_W_PHONE"
        df.DisplayName = "Phone (Work)"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_R_PCODE"
        df.DisplayName = "Postcode"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_NUMBER"
        df.DisplayName = "Record Number"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        ' Created only on the first load, so loading fields again reuses the existing referral
        ' merger rather than replacing it.
        If mReferralDet Is Nothing Then
            mReferralDet = New ReferralFieldMerger

        End If
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        ' The three referral fields all point at the same merger object, which tells them apart
        ' only by their DisplayField.
        df.DisplayName = "Referral Date"
        df.UniqueProviderName = UniqueName
        df.FieldMerger = mReferralDet
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Referral Doctor"
        df.UniqueProviderName = UniqueName
        df.FieldMerger = mReferralDet
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Referral Doctor Address"
        df.UniqueProviderName = UniqueName
        df.FieldMerger = mReferralDet
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "Sex"
        df.UniqueProviderName = UniqueName
        Dim mergerReplaceSex As ReplaceStringMerger
        ' Replaces the stored sex code with a word; only the four codes listed have entries.
        mergerReplaceSex = New ReplaceStringMerger("PATIENT_SEX")
        mergerReplaceSex.AddItem("M", "Male")
        mergerReplaceSex.AddItem("F", "Female")
        mergerReplaceSex.AddItem("I", "Indeterminate")
        mergerReplaceSex.AddItem("N", "Not Stated")
        df.FieldMerger = mergerReplaceSex
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_R_STATE"
        df.DisplayName = "State"
        df.UniqueProviderName = UniqueName
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.DBFieldName = "PATIENT_LNAME"
        df.DisplayName = "Surname"
        df.UniqueProviderName = UniqueName
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)
        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Character
        df.UniqueProviderName = UniqueName
        df.DBFieldName = "PATIENT_TITLE"
        df.DisplayName = "Title"
        df.Casing = LetterCasing.Title
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "he/she"
        df.UniqueProviderName = UniqueName
        Dim mergerReplacehshe As ReplaceStringMerger
        mergerReplacehshe = New ReplaceStringMerger("PATIENT_SEX")
        mergerReplacehshe.AddItem("M", "he")
        mergerReplacehshe.AddItem("F", "she")
        df.FieldMerger = mergerReplacehshe
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "him/her"
        df.UniqueProviderName = UniqueName
        Dim mergerReplacehimher As ReplaceStringMerger
        mergerReplacehimher = New ReplaceStringMerger("PATIENT_SEX")
        mergerReplacehimher.AddItem("M", "him")
        mergerReplacehimher.AddItem("F", "her")
        df.FieldMerger = mergerReplacehimher
        FieldHash.Add(df.DisplayName, df)

        df = New DisplayField
        df.DataType = FieldDataType.Character
        df.DBDataType = DBDataType.Complex
        df.DBFieldName = ""
        df.DisplayName = "his/her"
        df.UniqueProviderName = UniqueName
        Dim mergerReplacehisher As ReplaceStringMerger
        mergerReplacehisher = New ReplaceStringMerger("PATIENT_SEX")
        mergerReplacehisher.AddItem("M", "his")
        mergerReplacehisher.AddItem("F", "her")
        df.FieldMerger = mergerReplacehisher
        FieldHash.Add(df.DisplayName, df)

    End Sub
    ''' <summary>
    ''' Delegates to the string overload with the text field's text.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal txt As TXTextControl.TextField) As TemplateField

        Return getByTextField(txt.Text)
    End Function
    ''' <summary>
    ''' Runs GetFieldName on the text for each candidate and returns the template field of the first
    ''' entry whose display name equals the result, or Nothing when none does.
    ''' </summary>
    Public Overrides Function getByTextField(ByVal text As String) As TemplateField
        Dim df As DisplayField
        For Each df In FieldList
            If df.DisplayName = GetFieldName(text) Then
                Return df.GetTemplateField
            End If
        Next
        Return Nothing
    End Function

End Class
Public Class PatientMerger
    Inherits BaseMerger

    ''' <summary>
    ''' Kept across calls; it is overwritten only when a PatientId record id is present.
    ''' </summary>
    Private patientId As Integer = 0
    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub
    ''' <summary>
    ''' Backed by the base class flag, which GetData sets after its first run.
    ''' </summary>
    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return MyBase.mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            MyBase.mDataRetrieved = Value
        End Set
    End Property

    ''' <summary>
    ''' Does its work only on the first call; afterwards the flag stays set, even when no patient id
    ''' was found, so no later call retries the lookup.
    ''' </summary>
    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        If Not DataRetrieved Then

            Dim recid As RecordID
            For Each recid In recids
                ' When several PatientId entries are present, the last one in the list wins,
                ' because each match overwrites patientId.
                If recid.RecordIDType = RecordIdType.PatientId Then
                    patientId = recid.Value
                End If
            Next

            If patientId <= 0 Then
            End If

            ' Ids of zero or below skip the query, leaving MyRec empty and HasData False.
            If patientId > 0 Then
                fetchRecord()
            End If
        End If
        Me.mDataRetrieved = True
    End Sub

    Protected Overrides Property HasData() As Boolean
        Get
            ' Derived from whether a row was loaded; assignments are ignored.
            Return Not Me.MyRec Is Nothing
        End Get
        Set(ByVal value As Boolean)
            'nothing
        End Set

    End Property
    Private Sub fetchRecord()
        Dim dt As DataTable
        ' The id is an Integer, so the query text is built from digits only; no row found leaves
        ' MyRec as it was.
        dt = getDataTable("select * from patient where patient_id = " & patientId)
        If dt.Rows.Count > 0 Then
            MyRec = dt.Rows(0)
        End If
    End Sub
End Class
