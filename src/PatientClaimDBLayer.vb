Imports FirebirdSql.Data.FirebirdClient
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces

''' <summary>
''' Stores a patient claim (PATIENT_CLAIM row) with its bills and their claimed lines
''' (PATIENT_CLAIM_SERVICE rows, PCS_VOUCHER_ID their bill), all on the caller's handler so the
''' claiming engine's callbacks (SSDDB) commit or roll back the whole claim together.
''' </summary>
Public Class PatientClaimDBLayer

    ''' <summary>
    ''' Inserts the claim when it is new (taking the key the insert returns) or updates it
    ''' otherwise; then links each bill to the claim with the claim's status and writes the bill's
    ''' claimed lines. Every row written is accepted.
    ''' </summary>
    Public Shared Sub SaveFullClaim(ByVal c As IPatientClaim, ByVal hdlr As HWSCommon.IDBHandler)
        ' CType throws InvalidCastException when c is an IPatientClaim of some other class, so
        ' nothing is written for such a claim.
        Dim claim As PatientClaim = CType(c, PatientClaim)
        ' The claim row uses one command from the caller's handler; each bill and each service
        ' later fetches its own command from the same handler.
        Dim cmd As FbCommand = hdlr.getCommand
        ' Clearing first keeps parameters left over from an earlier statement on this command out
        ' of the claim statement, whichever branch runs below.
        cmd.Parameters.Clear()
        ' The parameters built from here down are shared by both the insert and the update. Each
        ' value passes through the FBDBFunction helper for its kind (date, time, timestamp,
        ' decimal, integer, boolean or string), so a new column needs a parameter here and a
        ' matching entry in both SQL texts.
        cmd.Parameters.Add(New FbParameter("@PC_AUTHORISATION_DATE", FBDBFunction.DateNullToDBParam(claim.AuthorisationDate)))
        cmd.Parameters.Add(New FbParameter("@PC_TRANSACTION_ID", FBDBFunction.StringToDBParam(claim.TransactionId, False)))
        cmd.Parameters.Add(New FbParameter("@PC_TRANSMISSION_ID", FBDBFunction.StringToDBParam(claim.TransmissionId, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYEE_PROVIDER_NUM", FBDBFunction.StringToDBParam(claim.PayeeProviderNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_STORED_CONTENT", FBDBFunction.StringToDBParam(claim.StoredContent, False)))
        cmd.Parameters.Add(New FbParameter("@PC_DATE_OF_TRANSMISSION", FBDBFunction.DateNullToDBParam(claim.DateOfTransmission)))
        cmd.Parameters.Add(New FbParameter("@PC_TIME_OF_TRANSMISSION", FBDBFunction.TimeNullToDBParam(claim.TimeOfTransmission)))
        ' Enums are stored as their integer values through CInt, so renumbering the members of
        ' ClaimType changes the meaning of rows already saved; ClaimStatus and PCType below follow
        ' the same rule.
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_TYPE", CInt(claim.ClaimType)))
        cmd.Parameters.Add(New FbParameter("@PC_SERVICING_PROVIDER_NUM", FBDBFunction.StringToDBParam(claim.ServicingProviderNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_STATUS", CInt(claim.ClaimStatus)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_CHARGE_AMOUNT", FBDBFunction.DecToDBParam(claim.ClaimChargeAmount)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_DATE", FBDBFunction.DateNullToDBParam(claim.ClaimDate)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_BENEFIT_PAID", FBDBFunction.DecToDBParam(claim.ClaimBenefitPaid)))
        cmd.Parameters.Add(New FbParameter("@PC_RPT_CLAIM_CHARGE_AMOUNT", FBDBFunction.DecToDBParam(claim.RptClaimChargeAmount)))
        cmd.Parameters.Add(New FbParameter("@PC_DEPOSIT_AMOUNT", FBDBFunction.DecToDBParam(claim.DepositAmount)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYMENT_RUN_DATE", FBDBFunction.DateNullToDBParam(claim.PaymentRunDate)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYMENT_RUN_NUM", FBDBFunction.StringToDBParam(claim.PaymentRunNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_ACCOUNT_PAID_IND", FBDBFunction.BoolToDBParam(claim.AccountPaidInd)))
        cmd.Parameters.Add(New FbParameter("@PC_ACCOUNT_REFERENCE_ID", FBDBFunction.StringToDBParam(claim.AccountReferenceId, False)))
        cmd.Parameters.Add(New FbParameter("@PC_BSB_CODE", FBDBFunction.StringToDBParam(claim.BSBCode, False)))
        cmd.Parameters.Add(New FbParameter("@PC_BANK_ACCOUNT_NAME", FBDBFunction.StringToDBParam(claim.BankAccountName, False)))
        cmd.Parameters.Add(New FbParameter("@PC_BANK_ACCOUNT_NUM", FBDBFunction.StringToDBParam(claim.BankAccountNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_SUBMISSION_AUTHORISED", FBDBFunction.BoolToDBParam(claim.ClaimSubmissionAuthorised)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_ADDRESS_LINE1", FBDBFunction.StringToDBParam(claim.ClaimantAddressLine1, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_ADDRESS_LINE2", FBDBFunction.StringToDBParam(claim.ClaimantAddressLine2, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_ADDRESS_LOCALITY", FBDBFunction.StringToDBParam(claim.ClaimantAddressLocality, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_ADDRESS_POSTCODE", FBDBFunction.StringToDBParam(claim.ClaimantAddressPostcode, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_DATE_OF_BIRTH", FBDBFunction.DateNullToDBParam(claim.ClaimantDateOfBirth)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_FAMILY_NAME", FBDBFunction.StringToDBParam(claim.ClaimantFamilyName, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_FIRST_NAME", FBDBFunction.StringToDBParam(claim.ClaimantFirstName, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_MEDICARE_CARD_NUM", FBDBFunction.StringToDBParam(claim.ClaimantMedicareCardNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_REFERENCE_NUM", FBDBFunction.StringToDBParam(claim.ClaimantReferenceNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CONTACT_PHONE_NUM", FBDBFunction.StringToDBParam(claim.ContactPhoneNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_DATE_OF_LODGEMENT", FBDBFunction.DateNullToDBParam(claim.DateOfLodgement)))
        cmd.Parameters.Add(New FbParameter("@PC_PATIENT_DATE_OF_BIRTH", FBDBFunction.DateNullToDBParam(claim.PatientDateOfBirth)))
        cmd.Parameters.Add(New FbParameter("@PC_PATIENT_FAMILY_NAME", FBDBFunction.StringToDBParam(claim.PatientFamilyName, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PATIENT_FIRST_NAME", FBDBFunction.StringToDBParam(claim.PatientFirstName, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PATIENT_MEDICARE_CARD_NUM", FBDBFunction.StringToDBParam(claim.PatientMedicareCardNum, False)))
        ' Parameter names do not always match column names. This one feeds
        ' PC_PATIENT_MEDICARE_REF_NUM, and the four @PC_CURRENT_ parameters below feed the shorter
        ' PC_CUR_ columns, so renaming either side must keep the mapping in both statements.
        cmd.Parameters.Add(New FbParameter("@PC_PATIENT_MEDICARE_REFERENCE_NUM", FBDBFunction.StringToDBParam(claim.PatientMedicareReferenceNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_TIME_OF_LODGEMENT", FBDBFunction.TimeNullToDBParam(claim.TimeOfLodgement)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_ERROR_CODE", FBDBFunction.StringToDBParam(claim.ClaimErrorCode, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIM_ERROR_LEVEL", FBDBFunction.StringToDBParam(claim.ClaimErrorLevel, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CURRENT_CLAIMANT_MEDICARE_CARD_NUM", FBDBFunction.StringToDBParam(claim.CurrentClaimantMedicareCardNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CURRENT_CLAIMANT_REFERENCE_NUM", FBDBFunction.StringToDBParam(claim.CurrentClaimantReferenceNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CURRENT_PATIENT_MEDICARE_CARD_NUM", FBDBFunction.StringToDBParam(claim.CurrentPatientMedicareCardNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_CURRENT_PATIENT_REFERENCE_NUM", FBDBFunction.StringToDBParam(claim.CurrentPatientReferenceNum, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PMS_CLAIM_ID", FBDBFunction.StringToDBParam(claim.PmsClaimId, False)))
        cmd.Parameters.Add(New FbParameter("@PC_SDD_CODE", FBDBFunction.StringToDBParam(claim.SDDCode, False)))
        cmd.Parameters.Add(New FbParameter("@PC_SDD_REASON", FBDBFunction.StringToDBParam(claim.SDDReason, False)))
        cmd.Parameters.Add(New FbParameter("@PC_SDD_TRANSACTION_ID", FBDBFunction.StringToDBParam(claim.SDDTransactionId, False)))
        ' The audit values LASTUPDATEDBYCODE, CREATEDTIMESTAMP and LASTUPDATEDTIMESTAMP are taken
        ' from the claim object as they stand; this method never sets them.
        cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(claim.LastUpdatedByCode, False)))
        cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(claim.CreatedTimestamp)))
        cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(claim.LastUpdatedTimestamp)))
        ' The appointment, patient, claimant and doctor keys go through IntNullToDBParam, as the
        ' claim's own ID does on update.
        cmd.Parameters.Add(New FbParameter("@PC_APPOINTMENT_ID", FBDBFunction.IntNullToDBParam(claim.AppointmentID)))
        cmd.Parameters.Add(New FbParameter("@PC_PATIENT_ID", FBDBFunction.IntNullToDBParam(claim.PatientID)))
        cmd.Parameters.Add(New FbParameter("@PC_CLAIMANT_ID", FBDBFunction.IntNullToDBParam(claim.ClaimantID)))
        cmd.Parameters.Add(New FbParameter("@PC_DOCTOR_ID", FBDBFunction.IntNullToDBParam(claim.DoctorID)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYEE_DOCTOR_ID", FBDBFunction.IntNullToDBParam(claim.PayeeDoctorID)))
        ' Doctor and payee-doctor names are written as text on the claim row itself, next to their
        ' ID columns, and are not looked up from those IDs when the claim is saved.
        cmd.Parameters.Add(New FbParameter("@PC_DOCTOR_TITLE", FBDBFunction.StringToDBParam(claim.DoctorTitle, False)))
        cmd.Parameters.Add(New FbParameter("@PC_DOCTOR_FNAME", FBDBFunction.StringToDBParam(claim.DoctorFname, False)))
        cmd.Parameters.Add(New FbParameter("@PC_DOCTOR_LNAME", FBDBFunction.StringToDBParam(claim.DoctorLname, False)))
        cmd.Parameters.Add(New FbParameter("@PC_DOCTOR_MI", FBDBFunction.StringToDBParam(claim.DoctorMi, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYEEDOCTOR_TITLE", FBDBFunction.StringToDBParam(claim.PayeedoctorTitle, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYEEDOCTOR_FNAME", FBDBFunction.StringToDBParam(claim.PayeedoctorFname, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYEEDOCTOR_LNAME", FBDBFunction.StringToDBParam(claim.PayeedoctorLname, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYEEDOCTOR_MI", FBDBFunction.StringToDBParam(claim.PayeedoctorMi, False)))
        cmd.Parameters.Add(New FbParameter("@PC_PAYMENT_VIA", FBDBFunction.StringToDBParam(claim.PaymentVia, False)))
        cmd.Parameters.Add(New FbParameter("@PC_ERROR_ACCEPTABLE", FBDBFunction.BoolToDBParam(claim.ErrorAcceptable)))
        cmd.Parameters.Add(New FbParameter("@PC_PC_TYPE", CInt(claim.PCType)))
        ' A claim is inserted when it is marked Added or has no ID, and it is updated only when
        ' neither holds. For example, a claim in state Modified with ID Nothing still takes the
        ' insert branch, while one in state Added that already carries ID 42 is inserted and
        ' receives a new key instead of updating row 42.
        If claim.RowState = ObjectState.Added OrElse Not claim.ID.HasValue Then
            ' PC_ID is absent from the column list, so the database supplies the key and the
            ' returning clause sends it back as a one-row result. That is why this branch runs a
            ' query and not a plain command. Columns and values are matched by position.
            cmd.CommandText = "insert into PATIENT_CLAIM (PC_AUTHORISATION_DATE,PC_TRANSACTION_ID,PC_TRANSMISSION_ID,PC_PAYEE_PROVIDER_NUM,PC_STORED_CONTENT,PC_DATE_OF_TRANSMISSION,PC_TIME_OF_TRANSMISSION,PC_CLAIM_TYPE,PC_SERVICING_PROVIDER_NUM,PC_CLAIM_STATUS,PC_CLAIM_CHARGE_AMOUNT,PC_CLAIM_DATE,PC_CLAIM_BENEFIT_PAID,PC_RPT_CLAIM_CHARGE_AMOUNT,PC_DEPOSIT_AMOUNT,PC_PAYMENT_RUN_DATE,PC_PAYMENT_RUN_NUM,PC_ACCOUNT_PAID_IND,PC_ACCOUNT_REFERENCE_ID,PC_BSB_CODE,PC_BANK_ACCOUNT_NAME,PC_BANK_ACCOUNT_NUM,PC_CLAIM_SUBMISSION_AUTHORISED,PC_CLAIMANT_ADDRESS_LINE1,PC_CLAIMANT_ADDRESS_LINE2,PC_CLAIMANT_ADDRESS_LOCALITY,PC_CLAIMANT_ADDRESS_POSTCODE,PC_CLAIMANT_DATE_OF_BIRTH,PC_CLAIMANT_FAMILY_NAME,PC_CLAIMANT_FIRST_NAME,PC_CLAIMANT_MEDICARE_CARD_NUM,PC_CLAIMANT_REFERENCE_NUM,PC_CONTACT_PHONE_NUM,PC_DATE_OF_LODGEMENT,PC_PATIENT_DATE_OF_BIRTH,PC_PATIENT_FAMILY_NAME,PC_PATIENT_FIRST_NAME,PC_PATIENT_MEDICARE_CARD_NUM,PC_PATIENT_MEDICARE_REF_NUM,PC_TIME_OF_LODGEMENT,PC_CLAIM_ERROR_CODE,PC_CLAIM_ERROR_LEVEL,PC_CUR_CLAIMANT_MEDICARE_NUM,PC_CUR_CLAIMANT_REFERENCE_NUM,PC_CUR_PATIENT_MEDICARE_NUM,PC_CUR_PATIENT_REFERENCE_NUM,PC_PMS_CLAIM_ID,PC_SDD_CODE,PC_SDD_REASON,PC_SDD_TRANSACTION_ID,LASTUPDATEDBYCODE,CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP,PC_APPOINTMENT_ID,PC_PATIENT_ID,PC_CLAIMANT_ID,PC_DOCTOR_ID,PC_PAYEE_DOCTOR_ID,PC_DOCTOR_TITLE,PC_DOCTOR_FNAME,PC_DOCTOR_LNAME,PC_DOCTOR_MI,PC_PAYEEDOCTOR_TITLE,PC_PAYEEDOCTOR_FNAME,PC_PAYEEDOCTOR_LNAME,PC_PAYEEDOCTOR_MI,PC_PAYMENT_VIA,PC_ERROR_ACCEPTABLE,PC_PC_TYPE) values (@PC_AUTHORISATION_DATE,@PC_TRANSACTION_ID,@PC_TRANSMISSION_ID,@PC_PAYEE_PROVIDER_NUM,@PC_STORED_CONTENT,@PC_DATE_OF_TRANSMISSION,@PC_TIME_OF_TRANSMISSION,@PC_CLAIM_TYPE,@PC_SERVICING_PROVIDER_NUM,@PC_CLAIM_STATUS,@PC_CLAIM_CHARGE_AMOUNT,@PC_CLAIM_DATE,@PC_CLAIM_BENEFIT_PAID,@PC_RPT_CLAIM_CHARGE_AMOUNT,@PC_DEPOSIT_AMOUNT,@PC_PAYMENT_RUN_DATE,@PC_PAYMENT_RUN_NUM,@PC_ACCOUNT_PAID_IND,@PC_ACCOUNT_REFERENCE_ID,@PC_BSB_CODE,@PC_BANK_ACCOUNT_NAME,@PC_BANK_ACCOUNT_NUM,@PC_CLAIM_SUBMISSION_AUTHORISED,@PC_CLAIMANT_ADDRESS_LINE1,@PC_CLAIMANT_ADDRESS_LINE2,@PC_CLAIMANT_ADDRESS_LOCALITY,@PC_CLAIMANT_ADDRESS_POSTCODE,@PC_CLAIMANT_DATE_OF_BIRTH,@PC_CLAIMANT_FAMILY_NAME,@PC_CLAIMANT_FIRST_NAME,@PC_CLAIMANT_MEDICARE_CARD_NUM,@PC_CLAIMANT_REFERENCE_NUM,@PC_CONTACT_PHONE_NUM,@PC_DATE_OF_LODGEMENT,@PC_PATIENT_DATE_OF_BIRTH,@PC_PATIENT_FAMILY_NAME,@PC_PATIENT_FIRST_NAME,@PC_PATIENT_MEDICARE_CARD_NUM,@PC_PATIENT_MEDICARE_REFERENCE_NUM,@PC_TIME_OF_LODGEMENT,@PC_CLAIM_ERROR_CODE,@PC_CLAIM_ERROR_LEVEL,@PC_CURRENT_CLAIMANT_MEDICARE_CARD_NUM,@PC_CURRENT_CLAIMANT_REFERENCE_NUM,@PC_CURRENT_PATIENT_MEDICARE_CARD_NUM,@PC_CURRENT_PATIENT_REFERENCE_NUM,@PC_PMS_CLAIM_ID,@PC_SDD_CODE,@PC_SDD_REASON,@PC_SDD_TRANSACTION_ID,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP,@PC_APPOINTMENT_ID,@PC_PATIENT_ID,@PC_CLAIMANT_ID,@PC_DOCTOR_ID,@PC_PAYEE_DOCTOR_ID,@PC_DOCTOR_TITLE,@PC_DOCTOR_FNAME,@PC_DOCTOR_LNAME,@PC_DOCTOR_MI,@PC_PAYEEDOCTOR_TITLE,@PC_PAYEEDOCTOR_FNAME,@PC_PAYEEDOCTOR_LNAME,@PC_PAYEEDOCTOR_MI,@PC_PAYMENT_VIA,@PC_ERROR_ACCEPTABLE,@PC_PC_TYPE) returning PC_ID"
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            ' Only the first column is read. If no row comes back, claim.ID keeps its earlier
            ' value, and the bills below are linked with that value.
            If reader.Read Then claim.ID = CInt(reader.Item(0))
            ' The reader is closed before any bill or service statement runs through the same
            ' handler.
            reader.Close()
        Else
            ' Every column is rewritten from the object, including CREATEDTIMESTAMP, so whatever
            ' creation time the claim object holds replaces the stored one. The row is matched on
            ' PC_ID alone.
            cmd.CommandText = "update PATIENT_CLAIM set PC_AUTHORISATION_DATE = @PC_AUTHORISATION_DATE,PC_TRANSACTION_ID = @PC_TRANSACTION_ID,PC_TRANSMISSION_ID = @PC_TRANSMISSION_ID,PC_PAYEE_PROVIDER_NUM = @PC_PAYEE_PROVIDER_NUM,PC_STORED_CONTENT = @PC_STORED_CONTENT,PC_DATE_OF_TRANSMISSION = @PC_DATE_OF_TRANSMISSION,PC_TIME_OF_TRANSMISSION = @PC_TIME_OF_TRANSMISSION,PC_CLAIM_TYPE = @PC_CLAIM_TYPE,PC_SERVICING_PROVIDER_NUM = @PC_SERVICING_PROVIDER_NUM,PC_CLAIM_STATUS = @PC_CLAIM_STATUS,PC_CLAIM_CHARGE_AMOUNT = @PC_CLAIM_CHARGE_AMOUNT,PC_CLAIM_DATE = @PC_CLAIM_DATE,PC_CLAIM_BENEFIT_PAID = @PC_CLAIM_BENEFIT_PAID,PC_RPT_CLAIM_CHARGE_AMOUNT = @PC_RPT_CLAIM_CHARGE_AMOUNT,PC_DEPOSIT_AMOUNT = @PC_DEPOSIT_AMOUNT,PC_PAYMENT_RUN_DATE = @PC_PAYMENT_RUN_DATE,PC_PAYMENT_RUN_NUM = @PC_PAYMENT_RUN_NUM,PC_ACCOUNT_PAID_IND = @PC_ACCOUNT_PAID_IND,PC_ACCOUNT_REFERENCE_ID = @PC_ACCOUNT_REFERENCE_ID,PC_BSB_CODE = @PC_BSB_CODE,PC_BANK_ACCOUNT_NAME = @PC_BANK_ACCOUNT_NAME,PC_BANK_ACCOUNT_NUM = @PC_BANK_ACCOUNT_NUM,PC_CLAIM_SUBMISSION_AUTHORISED = @PC_CLAIM_SUBMISSION_AUTHORISED,PC_CLAIMANT_ADDRESS_LINE1 = @PC_CLAIMANT_ADDRESS_LINE1,PC_CLAIMANT_ADDRESS_LINE2 = @PC_CLAIMANT_ADDRESS_LINE2,PC_CLAIMANT_ADDRESS_LOCALITY = @PC_CLAIMANT_ADDRESS_LOCALITY,PC_CLAIMANT_ADDRESS_POSTCODE = @PC_CLAIMANT_ADDRESS_POSTCODE,PC_CLAIMANT_DATE_OF_BIRTH = @PC_CLAIMANT_DATE_OF_BIRTH,PC_CLAIMANT_FAMILY_NAME = @PC_CLAIMANT_FAMILY_NAME,PC_CLAIMANT_FIRST_NAME = @PC_CLAIMANT_FIRST_NAME,PC_CLAIMANT_MEDICARE_CARD_NUM = @PC_CLAIMANT_MEDICARE_CARD_NUM,PC_CLAIMANT_REFERENCE_NUM = @PC_CLAIMANT_REFERENCE_NUM,PC_CONTACT_PHONE_NUM = @PC_CONTACT_PHONE_NUM,PC_DATE_OF_LODGEMENT = @PC_DATE_OF_LODGEMENT,PC_PATIENT_DATE_OF_BIRTH = @PC_PATIENT_DATE_OF_BIRTH,PC_PATIENT_FAMILY_NAME = @PC_PATIENT_FAMILY_NAME,PC_PATIENT_FIRST_NAME = @PC_PATIENT_FIRST_NAME,PC_PATIENT_MEDICARE_CARD_NUM = @PC_PATIENT_MEDICARE_CARD_NUM,PC_PATIENT_MEDICARE_REF_NUM = @PC_PATIENT_MEDICARE_REFERENCE_NUM,PC_TIME_OF_LODGEMENT = @PC_TIME_OF_LODGEMENT,PC_CLAIM_ERROR_CODE = @PC_CLAIM_ERROR_CODE,PC_CLAIM_ERROR_LEVEL = @PC_CLAIM_ERROR_LEVEL,PC_CUR_CLAIMANT_MEDICARE_NUM = @PC_CURRENT_CLAIMANT_MEDICARE_CARD_NUM,PC_CUR_CLAIMANT_REFERENCE_NUM = @PC_CURRENT_CLAIMANT_REFERENCE_NUM,PC_CUR_PATIENT_MEDICARE_NUM = @PC_CURRENT_PATIENT_MEDICARE_CARD_NUM,PC_CUR_PATIENT_REFERENCE_NUM = @PC_CURRENT_PATIENT_REFERENCE_NUM,PC_PMS_CLAIM_ID = @PC_PMS_CLAIM_ID,PC_SDD_CODE = @PC_SDD_CODE,PC_SDD_REASON = @PC_SDD_REASON,PC_SDD_TRANSACTION_ID = @PC_SDD_TRANSACTION_ID,LASTUPDATEDBYCODE = @LASTUPDATEDBYCODE,CREATEDTIMESTAMP = @CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP = @LASTUPDATEDTIMESTAMP,PC_APPOINTMENT_ID = @PC_APPOINTMENT_ID,PC_PATIENT_ID = @PC_PATIENT_ID,PC_CLAIMANT_ID = @PC_CLAIMANT_ID,PC_DOCTOR_ID = @PC_DOCTOR_ID,PC_PAYEE_DOCTOR_ID = @PC_PAYEE_DOCTOR_ID,PC_DOCTOR_TITLE = @PC_DOCTOR_TITLE,PC_DOCTOR_FNAME = @PC_DOCTOR_FNAME,PC_DOCTOR_LNAME = @PC_DOCTOR_LNAME,PC_DOCTOR_MI = @PC_DOCTOR_MI,PC_PAYEEDOCTOR_TITLE = @PC_PAYEEDOCTOR_TITLE,PC_PAYEEDOCTOR_FNAME = @PC_PAYEEDOCTOR_FNAME,PC_PAYEEDOCTOR_LNAME = @PC_PAYEEDOCTOR_LNAME,PC_PAYEEDOCTOR_MI = @PC_PAYEEDOCTOR_MI,PC_PAYMENT_VIA = @PC_PAYMENT_VIA,PC_ERROR_ACCEPTABLE = @PC_ERROR_ACCEPTABLE,PC_PC_TYPE = @PC_PC_TYPE where PC_ID = @PC_ID"
            ' @PC_ID is added only on this branch, after the shared parameters, because the insert
            ' text has no PC_ID placeholder.
            cmd.Parameters.Add(New FbParameter("@PC_ID", FBDBFunction.IntNullToDBParam(claim.ID)))
            ' executeCmd runs the update without reading a result, and nothing here checks whether
            ' a row matched.
            hdlr.executeCmd(cmd)
        End If
        ' The claim is accepted right after its own row is written and before any bill or service
        ' is written. If a later statement throws, the claim object has already been accepted,
        ' while the caller's handler decides whether the claim row is kept.
        claim.AcceptChanges()

        ' Bills are visited in VouchersList order. The typed loop variable casts each element to
        ' PatientVoucher, so an element of another type throws at that point.
        Dim v As PatientVoucher
        For Each v In claim.VouchersList
            ' Only bills that have a key are linked to the claim. A bill with ID Nothing gets no
            ' BILL update and keeps its PatientClaimID, but its services are still saved below,
            ' with VoucherID Nothing.
            If v.ID.HasValue Then
                ' Fetching and clearing a command for each bill keeps the claim's parameters, such
                ' as @PC_ID, from carrying over into the bill update.
                cmd = hdlr.getCommand
                cmd.Parameters.Clear()
                ' Only BILL_PATIENT_CLAIM_ID is changed on the bill row, and the row is matched on
                ' BILL_ID.
                cmd.CommandText = "update BILL set BILL_PATIENT_CLAIM_ID = @BILL_PATIENT_CLAIM_ID where BILL_ID = @BILL_ID"
                ' After an insert, claim.ID holds the returned key. With a returned key of 42,
                ' every keyed bill in the loop gets BILL_PATIENT_CLAIM_ID 42 on the same handler
                ' as the claim row.
                cmd.Parameters.Add(New FbParameter("@BILL_PATIENT_CLAIM_ID", FBDBFunction.IntNullToDBParam(claim.ID)))
                cmd.Parameters.Add(New FbParameter("@BILL_ID", FBDBFunction.IntNullToDBParam(v.ID)))
                hdlr.executeCmd(cmd)
                ' The in-memory link is set only after executeCmd returns, so if the update
                ' throws, this bill's PatientClaimID stays unchanged.
                v.PatientClaimID = claim.ID
            End If
            ' Services are written for every bill, whether or not the bill had a key.
            Dim s As PatientVoucherService
            For Each s In v.ServicesList
                ' Each service takes its bill's key here, replacing any VoucherID it held before.
                ' A service that carried VoucherID 7 but sits in the ServicesList of bill 9 is
                ' saved with PCS_VOUCHER_ID 9.
                s.VoucherID = v.ID
                ' SaveService uses the same handler, so service rows share the claim's unit of
                ' work. An exception there ends both loops and leaves the later bills and services
                ' unwritten.
                SaveService(s, hdlr)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes one claimed line in the same pattern as the claim: build every parameter, then either
    ''' insert and read back the generated key or update by key, then accept the object.
    ''' </summary>
    Private Shared Sub SaveService(ByVal s As PatientVoucherService, ByVal hdlr As HWSCommon.IDBHandler)
        Dim cmd As FbCommand = hdlr.getCommand
        ' Cleared for the same reason as the claim command, since the bill command used just
        ' before may have left parameters behind.
        cmd.Parameters.Clear()
        cmd.Parameters.Add(New FbParameter("@PCS_LCC_ID", FBDBFunction.StringToDBParam(s.LccId, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_PATIENT_CONTRIB_AMT", FBDBFunction.DecNullToDBParam(s.PatientContribAmt)))
        ' Both code enums, this one and PCS_SELF_DEEMED_CDE_ENUM, are stored by their integer
        ' values, so the numbering of their members is part of the stored data.
        cmd.Parameters.Add(New FbParameter("@PCS_RESTRICTIVE_OVERRIDE_CDE_ENUM", CInt(s.RestrictiveOverrideCdeEnum)))
        cmd.Parameters.Add(New FbParameter("@PCS_SERVICE_ERROR_CODE", FBDBFunction.StringToDBParam(s.ServiceErrorCode, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_SERVICE_ERROR_LEVEL", FBDBFunction.StringToDBParam(s.ServiceErrorLevel, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_SERVICE_ERROR_TEXT", FBDBFunction.StringToDBParam(s.ServiceErrorText, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_SERVICE_ID", FBDBFunction.IntNullToDBParam(s.ServiceID)))
        ' When called from SaveFullClaim, the only caller in this class, this is the owning bill's
        ' ID, set just before the call; it is Nothing when the bill had no key.
        cmd.Parameters.Add(New FbParameter("@PCS_VOUCHER_ID", FBDBFunction.IntNullToDBParam(s.VoucherID)))
        cmd.Parameters.Add(New FbParameter("@PCS_MEDICARE_VOUCHER_NUM", FBDBFunction.StringToDBParam(s.MedicareVoucherNum, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_MEDICARE_SERVICE_NUM", FBDBFunction.StringToDBParam(s.MedicareServiceNum, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_ACCESSION_DATE_TIME", FBDBFunction.TimestampNullToDBParam(s.AccessionDateTime)))
        cmd.Parameters.Add(New FbParameter("@PCS_AFTER_CARE_OVERRIDE_IND", FBDBFunction.BoolToDBParam(s.AfterCareOverrideInd)))
        cmd.Parameters.Add(New FbParameter("@PCS_CHARGE_AMOUNT", FBDBFunction.DecToDBParam(s.ChargeAmount)))
        cmd.Parameters.Add(New FbParameter("@PCS_COLLECTION_DATE_TIME", FBDBFunction.TimestampNullToDBParam(s.CollectionDateTime)))
        ' Three service parameters feed columns with different names: this one feeds
        ' PCS_DUP_SERVICE_OVERRIDE_IND, @PCS_RESTRICTIVE_OVERRIDE_CDE_ENUM feeds
        ' PCS_RESTRICT_OVERRIDE_CDE_ENUM, and @PCS_MULTIPLE_PROCEDURE_OVERRIDE_IND feeds
        ' PCS_MULTI_PROC_OVERRIDE_IND.
        cmd.Parameters.Add(New FbParameter("@PCS_DUPLICATE_SERVICE_OVERRIDE_IND", FBDBFunction.BoolToDBParam(s.DuplicateServiceOverrideInd)))
        cmd.Parameters.Add(New FbParameter("@PCS_EQUIPMENT_ID", FBDBFunction.IntNullToDBParam(s.EquipmentId)))
        cmd.Parameters.Add(New FbParameter("@PCS_FIELD_QUANTITY", FBDBFunction.IntNullToDBParam(s.FieldQuantity)))
        cmd.Parameters.Add(New FbParameter("@PCS_ITEM_NUM", FBDBFunction.StringToDBParam(s.ItemNum, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_LSP_NUM", FBDBFunction.StringToDBParam(s.LSPNum, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_MULTIPLE_PROCEDURE_OVERRIDE_IND", FBDBFunction.BoolToDBParam(s.MultipleProcedureOverrideInd)))
        cmd.Parameters.Add(New FbParameter("@PCS_NO_OF_PATIENTS_SEEN", FBDBFunction.IntNullToDBParam(s.NoOfPatientsSeen)))
        cmd.Parameters.Add(New FbParameter("@PCS_NUMBER_OF_SERVICES", FBDBFunction.IntNullToDBParam(s.NumberOfServices)))
        cmd.Parameters.Add(New FbParameter("@PCS_RULE3_EXEMPT_IND", FBDBFunction.BoolToDBParam(s.Rule3ExemptInd)))
        cmd.Parameters.Add(New FbParameter("@PCS_S4B3_EXEMPT_IND", FBDBFunction.BoolToDBParam(s.S4b3ExemptInd)))
        cmd.Parameters.Add(New FbParameter("@PCS_SELF_DEEMED_CDE_ENUM", CInt(s.SelfDeemedCdeEnum)))
        cmd.Parameters.Add(New FbParameter("@PCS_SCP_ID", FBDBFunction.StringToDBParam(s.SCPId, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_SERVICE_TEXT", FBDBFunction.StringToDBParam(s.ServiceText, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_IS_MULTI_OPERATION", FBDBFunction.BoolToDBParam(s.IsMultiOperation)))
        cmd.Parameters.Add(New FbParameter("@PCS_MULTIPLE_OPERATION_FULL_FEE", FBDBFunction.DecNullToDBParam(s.MultipleOperationFullFee)))
        cmd.Parameters.Add(New FbParameter("@PCS_TIME_DURATION", FBDBFunction.IntNullToDBParam(s.TimeDuration)))
        cmd.Parameters.Add(New FbParameter("@PCS_ITEM_DESC", FBDBFunction.StringToDBParam(s.ItemDesc, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_SERVICE_BENEFIT_AMOUNT", FBDBFunction.DecNullToDBParam(s.ServiceBenefitAmount)))
        cmd.Parameters.Add(New FbParameter("@PCS_SERVICE_EXPLANATION_CODE", FBDBFunction.StringToDBParam(s.ServiceExplanationCode, False)))
        cmd.Parameters.Add(New FbParameter("@PCS_RPT_SERVICE_CHARGE_AMOUNT", FBDBFunction.DecNullToDBParam(s.RptServiceChargeAmount)))
        ' As on the claim, the audit values come from the service object unchanged.
        cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(s.LastUpdatedByCode, False)))
        cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(s.CreatedTimestamp)))
        cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(s.LastUpdatedTimestamp)))
        cmd.Parameters.Add(New FbParameter("@PCS_HOSPITAL_IND", FBDBFunction.BoolToDBParam(s.HospitalInd)))
        ' This is the same test as for the claim: Added or no ID means insert, so a service with
        ' ID Nothing becomes a new row whatever its state.
        If s.RowState = ObjectState.Added OrElse Not s.ID.HasValue Then
            ' PCS_ID is left to the database and returned by the returning clause. The column list
            ' and the values list are matched by position, with 38 entries each, one for every
            ' parameter built above.
            cmd.CommandText = "insert into PATIENT_CLAIM_SERVICE (PCS_LCC_ID,PCS_PATIENT_CONTRIB_AMT,PCS_RESTRICT_OVERRIDE_CDE_ENUM,PCS_SERVICE_ERROR_CODE,PCS_SERVICE_ERROR_LEVEL,PCS_SERVICE_ERROR_TEXT,PCS_SERVICE_ID,PCS_VOUCHER_ID,PCS_MEDICARE_VOUCHER_NUM,PCS_MEDICARE_SERVICE_NUM,PCS_ACCESSION_DATE_TIME,PCS_AFTER_CARE_OVERRIDE_IND,PCS_CHARGE_AMOUNT,PCS_COLLECTION_DATE_TIME,PCS_DUP_SERVICE_OVERRIDE_IND,PCS_EQUIPMENT_ID,PCS_FIELD_QUANTITY,PCS_ITEM_NUM,PCS_LSP_NUM,PCS_MULTI_PROC_OVERRIDE_IND,PCS_NO_OF_PATIENTS_SEEN,PCS_NUMBER_OF_SERVICES,PCS_RULE3_EXEMPT_IND,PCS_S4B3_EXEMPT_IND,PCS_SELF_DEEMED_CDE_ENUM,PCS_SCP_ID,PCS_SERVICE_TEXT,PCS_IS_MULTI_OPERATION,PCS_MULTIPLE_OPERATION_FULL_FEE,PCS_TIME_DURATION,PCS_ITEM_DESC,PCS_SERVICE_BENEFIT_AMOUNT,PCS_SERVICE_EXPLANATION_CODE,PCS_RPT_SERVICE_CHARGE_AMOUNT,LASTUPDATEDBYCODE,CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP,PCS_HOSPITAL_IND) values (@PCS_LCC_ID,@PCS_PATIENT_CONTRIB_AMT,@PCS_RESTRICTIVE_OVERRIDE_CDE_ENUM,@PCS_SERVICE_ERROR_CODE,@PCS_SERVICE_ERROR_LEVEL,@PCS_SERVICE_ERROR_TEXT,@PCS_SERVICE_ID,@PCS_VOUCHER_ID,@PCS_MEDICARE_VOUCHER_NUM,@PCS_MEDICARE_SERVICE_NUM,@PCS_ACCESSION_DATE_TIME,@PCS_AFTER_CARE_OVERRIDE_IND,@PCS_CHARGE_AMOUNT,@PCS_COLLECTION_DATE_TIME,@PCS_DUPLICATE_SERVICE_OVERRIDE_IND,@PCS_EQUIPMENT_ID,@PCS_FIELD_QUANTITY,@PCS_ITEM_NUM,@PCS_LSP_NUM,@PCS_MULTIPLE_PROCEDURE_OVERRIDE_IND,@PCS_NO_OF_PATIENTS_SEEN,@PCS_NUMBER_OF_SERVICES,@PCS_RULE3_EXEMPT_IND,@PCS_S4B3_EXEMPT_IND,@PCS_SELF_DEEMED_CDE_ENUM,@PCS_SCP_ID,@PCS_SERVICE_TEXT,@PCS_IS_MULTI_OPERATION,@PCS_MULTIPLE_OPERATION_FULL_FEE,@PCS_TIME_DURATION,@PCS_ITEM_DESC,@PCS_SERVICE_BENEFIT_AMOUNT,@PCS_SERVICE_EXPLANATION_CODE,@PCS_RPT_SERVICE_CHARGE_AMOUNT,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP,@PCS_HOSPITAL_IND) returning PCS_ID"
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            ' If no row comes back, s.ID keeps its earlier value.
            If reader.Read Then s.ID = CInt(reader.Item(0))
            ' Closed before the next service's command is taken from the handler.
            reader.Close()
        Else
            ' As with the claim, every column is rewritten from the object, including
            ' CREATEDTIMESTAMP, and the row is matched on PCS_ID alone.
            cmd.CommandText = "update PATIENT_CLAIM_SERVICE set PCS_LCC_ID = @PCS_LCC_ID,PCS_PATIENT_CONTRIB_AMT = @PCS_PATIENT_CONTRIB_AMT,PCS_RESTRICT_OVERRIDE_CDE_ENUM = @PCS_RESTRICTIVE_OVERRIDE_CDE_ENUM,PCS_SERVICE_ERROR_CODE = @PCS_SERVICE_ERROR_CODE,PCS_SERVICE_ERROR_LEVEL = @PCS_SERVICE_ERROR_LEVEL,PCS_SERVICE_ERROR_TEXT = @PCS_SERVICE_ERROR_TEXT,PCS_SERVICE_ID = @PCS_SERVICE_ID,PCS_VOUCHER_ID = @PCS_VOUCHER_ID,PCS_MEDICARE_VOUCHER_NUM = @PCS_MEDICARE_VOUCHER_NUM,PCS_MEDICARE_SERVICE_NUM = @PCS_MEDICARE_SERVICE_NUM,PCS_ACCESSION_DATE_TIME = @PCS_ACCESSION_DATE_TIME,PCS_AFTER_CARE_OVERRIDE_IND = @PCS_AFTER_CARE_OVERRIDE_IND,PCS_CHARGE_AMOUNT = @PCS_CHARGE_AMOUNT,PCS_COLLECTION_DATE_TIME = @PCS_COLLECTION_DATE_TIME,PCS_DUP_SERVICE_OVERRIDE_IND = @PCS_DUPLICATE_SERVICE_OVERRIDE_IND,PCS_EQUIPMENT_ID = @PCS_EQUIPMENT_ID,PCS_FIELD_QUANTITY = @PCS_FIELD_QUANTITY,PCS_ITEM_NUM = @PCS_ITEM_NUM,PCS_LSP_NUM = @PCS_LSP_NUM,PCS_MULTI_PROC_OVERRIDE_IND = @PCS_MULTIPLE_PROCEDURE_OVERRIDE_IND,PCS_NO_OF_PATIENTS_SEEN = @PCS_NO_OF_PATIENTS_SEEN,PCS_NUMBER_OF_SERVICES = @PCS_NUMBER_OF_SERVICES,PCS_RULE3_EXEMPT_IND = @PCS_RULE3_EXEMPT_IND,PCS_S4B3_EXEMPT_IND = @PCS_S4B3_EXEMPT_IND,PCS_SELF_DEEMED_CDE_ENUM = @PCS_SELF_DEEMED_CDE_ENUM,PCS_SCP_ID = @PCS_SCP_ID,PCS_SERVICE_TEXT = @PCS_SERVICE_TEXT,PCS_IS_MULTI_OPERATION = @PCS_IS_MULTI_OPERATION,PCS_MULTIPLE_OPERATION_FULL_FEE = @PCS_MULTIPLE_OPERATION_FULL_FEE,PCS_TIME_DURATION = @PCS_TIME_DURATION,PCS_ITEM_DESC = @PCS_ITEM_DESC,PCS_SERVICE_BENEFIT_AMOUNT = @PCS_SERVICE_BENEFIT_AMOUNT,PCS_SERVICE_EXPLANATION_CODE = @PCS_SERVICE_EXPLANATION_CODE,PCS_RPT_SERVICE_CHARGE_AMOUNT = @PCS_RPT_SERVICE_CHARGE_AMOUNT,LASTUPDATEDBYCODE = @LASTUPDATEDBYCODE,CREATEDTIMESTAMP = @CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP = @LASTUPDATEDTIMESTAMP,PCS_HOSPITAL_IND = @PCS_HOSPITAL_IND where PCS_ID = @PCS_ID"
            ' Added only on this branch, because the insert text has no PCS_ID placeholder.
            cmd.Parameters.Add(New FbParameter("@PCS_ID", FBDBFunction.IntNullToDBParam(s.ID)))
            hdlr.executeCmd(cmd)
        End If
        ' Each service is accepted as soon as its own row is written. If a later service throws,
        ' the services saved before it have already been accepted.
        s.AcceptChanges()
    End Sub
End Class
