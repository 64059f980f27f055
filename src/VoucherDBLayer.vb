' Reads and writes rows of the BILL table as Voucher objects, and builds the receivables, billing
' and outstanding-balance report tables over the same data. Loaders build SQL text and run it on
' an IDBHandler borrowed from DBPoolHandlerFactory unless the caller passes one. Each row becomes
' a Voucher via Voucher.OfKind and its BILL_IND_FAMILY_AGENCY value, and SetData fills it; the
' Recur variants then pull its service lines through VoucherServiceDBLayer. Save runs the reverse
' path: validation, one stored-procedure call for the bill header, then the changed service lines
' on the same handler. Most methods that borrow a handler return it in a Try block, passing True
' as the second argument on failure and False on success. The class also implements
' SearchObject.ISearchableObject, describing BILL's columns and child relations to the generic
' search and report code.
Imports FirebirdSql.Data.FirebirdClient
Imports GPC.Application.Common
Imports GPC.HIC.Interfaces
Imports HWSCommon

''' <summary>
''' Holds no instance state of its own: data access is all Shared, and instances exist only to
''' answer the ISearchableObject members further down, which describe the BILL table to the search
''' and report layer.
''' </summary>
Public Class VoucherDBLayer
    Implements SearchObject.ISearchableObject

#Region "Constants"
    'SearchableObject Constants
    Private Const TABLE_NAME As String = "BILL"
    ''' <summary>
    ''' These column-name constants do double duty. SetData passes them to the reader, and
    ''' GetSearchableFields uses them as DBFieldName and XmlName. Changing one value moves both the
    ''' loaded column and the searchable column at once.
    ''' </summary>
    Public Const PatientFamilyName As String = "BILL_FOR_LNAME"
    Public Const PatientFirstName As String = "BILL_FOR_FNAME"
    Public Const BillDate As String = "BILL_DATE"
    Public Const DateOfService As String = "BILL_DATEOFSERVICE"
    Public Const PaidDate As String = "BILL_PAID_DATE"
    Public Const ToAgencyCode As String = "BILL_TO_AGENCY_CODE"
    Public Const InvoiceNo As String = "BILL_INVOICE_NO"
    Public Const ClaimID As String = "BILL_PMS_CLAIM_ID"
    Public Const DoctorID As String = "BILL_DOCTOR_ID"
    ''' <summary>
    ''' Parenthesised filter fragment that keeps rows whose indicator is B, D or L and whose
    ''' BILL_IS_ADJ flag is '0'. The outer brackets let it be joined to other conditions with "and"
    ''' without the or-terms leaking out; GetAllAwaitingBatch combines it with a status test that
    ''' way.
    ''' </summary>
    Public Shared BILL_ONLY_HIC_DVA As String = "((BILL_IND_FAMILY_AGENCY = 'B' or BILL_IND_FAMILY_AGENCY = 'D' or BILL_IND_FAMILY_AGENCY = 'L') and BILL_IS_ADJ = '0')"
#End Region

#Region "NonGenerated Methods"
    ''' <summary>
    ''' Loads matching bills without their service lines. Starting the WHERE clause with "1=1" lets
    ''' every condition append its own " and " prefix; with an empty conds list the query returns
    ''' the whole BILL table.
    ''' </summary>
    Public Shared Function Search(ByVal conds As IList) As HList(Of Voucher)
        Dim s As String = "select * from BILL where 1=1 "


        ' Each element must be a cond; any other type in the IList fails the For Each cast at run
        ' time.
        For Each c As cond In conds
            s += c.GetCond(" and ")
        Next

        Return GetCollection(s)
    End Function
    ''' <summary>
    ''' Same query building as Search, but every returned voucher also gets its service lines. That
    ''' costs one extra query per bill, so large result sets are noticeably slower than with Search.
    ''' </summary>
    Public Shared Function SearchRecur(ByVal conds As IList) As HList(Of Voucher)
        Dim s As String = "select * from BILL where 1=1 "


        For Each c As cond In conds
            s += c.GetCond(" and ")
        Next

        Return GetCollectionRecur(s)
    End Function

    ''' <summary>
    ''' Returns the first row's voucher, or Nothing when the query matches no row; any further rows
    ''' are ignored. No service lines are loaded here.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False) As Voucher
        Dim myHandler As IDBHandler = Nothing
        Dim reader As IDataReader
        Dim ret As Voucher = Nothing
        ' myHandler stays Nothing when the caller supplied hdlr, so only a handler borrowed here
        ' is ever passed to freeDBHandler; the caller keeps ownership of its own.
        If hdlr Is Nothing Then
            myHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myHandler
        End If
        Try
            reader = hdlr.executeQry(sql)
            If reader.Read Then
                ' The indicator column is read before SetData so OfKind can decide which Voucher
                ' instance to create; SetData then fills all columns, the indicator included, into
                ' that object.
                ret = Voucher.OfKind(FBDBFunction.DBtoString(reader("BILL_IND_FAMILY_AGENCY")))
                SetData(ret, reader)
            End If
            reader.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, False)
        Catch ex As Exception
            ' On failure the borrowed handler goes back with the True flag and the original
            ' exception is rethrown with its stack trace intact, because Throw is used without an
            ' argument.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, True)
            Throw
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Like GetSingle, but after filling the header it loads the bill's service lines into
    ''' ret.Services. Nothing is passed as the handler for that load, so it does not share the
    ''' handler this method is reading with.
    ''' </summary>
    Private Shared Function GetSingleRecur(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False) As Voucher
        Dim myHandler As IDBHandler = Nothing
        Dim reader As IDataReader
        Dim ret As Voucher = Nothing
        If hdlr Is Nothing Then
            myHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myHandler
        End If
        Try
            reader = hdlr.executeQry(sql)
            If reader.Read Then
                ret = Voucher.OfKind(FBDBFunction.DBtoString(reader("BILL_IND_FAMILY_AGENCY")))
                SetData(ret, reader)
                VoucherServiceDBLayer.FillByVoucherID(ret.ID, ret.Services, Nothing, False)
                ' Cleared after the lines are loaded so that filling Services from the database is
                ' not mistaken for a pending change when the voucher is later saved.
                ret.ServiceDirty = False
            End If
            reader.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, True)
            Throw
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' When vlist is given, results are appended to the caller's list and that same list is
    ''' returned, so existing entries stay in place. With no matching rows the result is the passed
    ''' list unchanged, or a new empty list.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal vlist As HList(Of Voucher) = Nothing) As HList(Of Voucher)
        Dim myHandler As IDBHandler = Nothing
        Dim reader As IDataReader
        Dim ret As Voucher = Nothing
        Dim list As New HList(Of Voucher)
        ' The freshly created HList is discarded in this case; callers such as FillByClaimID
        ' depend on their own list object receiving the rows.
        If Not vlist Is Nothing Then
            list = vlist
        End If


        If hdlr Is Nothing Then
            myHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myHandler
        End If
        Try
            reader = hdlr.executeQry(sql)
            While reader.Read
                ret = Voucher.OfKind(FBDBFunction.DBtoString(reader("BILL_IND_FAMILY_AGENCY")))
                SetData(ret, reader)

                list.Add(ret)
            End While
            reader.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, True)
            Throw
        End Try

        Return list

    End Function
    ''' <summary>
    ''' Collection counterpart of GetSingleRecur. For N bills it issues the header query plus N
    ''' VoucherServiceDBLayer.FillByVoucherID calls, each run while the header reader is still open
    ''' on hdlr.
    ''' </summary>
    Private Shared Function GetCollectionRecur(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal vlist As HList(Of Voucher) = Nothing) As HList(Of Voucher)
        Dim myHandler As IDBHandler = Nothing
        Dim reader As IDataReader
        Dim ret As Voucher = Nothing
        Dim list As New HList(Of Voucher)
        If Not vlist Is Nothing Then
            list = vlist
        End If
        If hdlr Is Nothing Then
            myHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
            hdlr = myHandler
        End If
        Try
            reader = hdlr.executeQry(sql)
            While reader.Read
                ret = Voucher.OfKind(FBDBFunction.DBtoString(reader("BILL_IND_FAMILY_AGENCY")))
                SetData(ret, reader)
                VoucherServiceDBLayer.FillByVoucherID(ret.ID, ret.Services, Nothing, False)
                ' Reset per voucher for the same reason as in GetSingleRecur: loaded lines must
                ' not read as unsaved edits.
                ret.ServiceDirty = False
                list.Add(ret)
            End While
            reader.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(myHandler, True)
            Throw
        End Try

        Return list
    End Function

    ''' <summary>
    ''' Loads one bill with its service lines, the form Save needs because it rejects a voucher
    ''' whose Services list is empty. Returns Nothing when the ID does not exist.
    ''' </summary>
    Public Shared Function GetByID(ByVal ID As Integer) As Voucher
        Dim s As String = "select * from BILL where BILL_ID = " & ID
        Return GetSingleRecur(s)
    End Function
    ''' <summary>
    ''' An appointment can have more than one bill row, so this returns a list, each entry with its
    ''' service lines loaded.
    ''' </summary>
    Public Shared Function GetByAppointmentID(ByVal ID As Integer) As HList(Of Voucher)
        Dim s As String = "select * from BILL where APPOINTMENT_ID = " & ID
        Return GetCollectionRecur(s)
    End Function


    ''' <summary>
    ''' Persists a voucher and its changed service lines. Added vouchers go through BILL_INS, and
    ''' modified ones through BILL_UPD_PRIVATE or BILL_UPD depending on the indicator. The new ID,
    ''' invoice number, bill date and timestamps come back from the procedure. A voucher in the
    ''' Deleted state passes the length checks and then nothing is written. When hdlr is supplied,
    ''' all statements run on it and it is not freed here, so a caller can group this save with
    ''' other work.
    ''' </summary>
    Public Shared Sub Save(ByVal item As Voucher, ByVal SkipDuplicateCheck As Boolean, Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal updateAdj As Boolean = False)
        ' Len returns 0 for Nothing, so a missing agency order number passes; 31 or more
        ' characters is rejected before any database work.
        If Len(item.ToAgencyOrderNo) > 30 Then
            Throw New Exception("Agency Claim No Too big. Max 30 chars")
        End If

        ' Each of the three postcodes may be at most 4 characters; shorter or empty values pass.
        ' For example, "30001" in any of them throws.
        If Len(item.PatientAddressPostcode) > 4 Or Len(item.PatientPcode) > 4 Or Len(item.ToPcode) > 4 Then
            Throw New Exception("Invalid postcode must be 4 characters")
        End If

        ' Only indicator "D" is blocked here. A "D" voucher that is DisableEdit, or has a
        ' Cancelbillid above 0, throws; "B" and every other indicator pass. A null Cancelbillid
        ' compares as Nothing, which If treats as False.
        If item.RowState <> ObjectState.Deleted Then
            If item.DisableEdit OrElse item.Cancelbillid > 0 Then
                If item.IndFamilyAgency <> "B" Then
                    If item.IndFamilyAgency = "D" Then
                        Throw New Exception("This bill/voucher is already modified. Please refresh")
                    End If
                End If

            End If
        End If

        ' A modified voucher with Originalbillid above 0 can be saved only when updateAdj is True
        ' or the voucher is a resubmission. Added vouchers are not affected by this check.
        If item.RowState = ObjectState.Modified AndAlso Not updateAdj AndAlso Not item.IsResubmit Then
            If item.Originalbillid > 0 Then
                Throw New Exception("Adjustment bill/voucher cannot be modified")
            End If
        End If

        Dim mc As IDBHandler = Nothing
        If item.RowState <> ObjectState.Deleted Then
            ' Clean vouchers return before a handler is borrowed, so saving an unchanged voucher
            ' costs no database work.
            If item.RowState = ObjectState.Clean Then Exit Sub
            ' The services loop below is the only place lines are written. Vouchers loaded through
            ' Search, GetCollection or GetSingle get no lines from this class, so saving one
            ' throws here unless lines were added to it.
            If item.Services.Count = 0 Then
                Throw New Exception("Voucher Items are not loaded and therefore cannot be updated")
            End If

            If hdlr Is Nothing Then
                mc = DBPoolHandlerFactory.GetInstance().getNewHandler
                hdlr = mc
            End If

            ' Declared outside the Try so the Catch block can still walk its parameters for the
            ' debug dump.
            Dim c As IDbCommand = Nothing
            Try
                c = hdlr.getCommand
                Dim s As String
                If item.RowState = ObjectState.Added Then
                    ' The duplicate-check flag is the last procedure argument and is spliced into
                    ' the SQL text as a literal rather than bound. It is on when
                    ' SkipDuplicateCheck is False. This argument list has no BILL_ID or BILL_DATE;
                    ' both come back in the result row instead.
                    s = "select * from BILL_INS (@BILL_CLAIM_ID,@BILL_MEDICARE_VOUCHER_NUM,@BILL_PATIENT_DATE_OF_BIRTH,@BILL_FOR_LNAME,@BILL_FOR_FNAME,@BILL_FOR_MI,@BILL_REFERRAL_ISSUE_DATE,@BILL_REFERRAL_OVERRIDE_TYPE_CDE,@BILL_REFERRAL_PERIOD,@BILL_REFERRAL_PERIOD_TYPE_CDE,@BILL_REFERRING_PROVIDER_NUM,@BILL_REQUESTING_PROVIDER_NUM,@BILL_REFERRING_PROVIDER_NAME,@BILL_REQUESTING_PROVIDER_NAME,@BILL_REQUEST_ISSUE_DATE,@BILL_SERVICE_TYPE_CDE,@BILL_DOCTOR_PROVIDER_NO,@BILL_PAYEEDOCTOR_PROVIDER_NO,@BILL_PATIENT_ID,@BILL_INVOICE_NO,@BILL_SUBTOTAL,@BILL_GST,@BILL_TOTAL,@BILL_DATEOFSERVICE,@BILL_HOSPITAL_IND,@BILL_HOSPITAL_IND_TEXT,@BILL_PMS_CLAIM_ID,@BILL_DATE_OF_TRANSMISSION,@BILL_IS_ADJ,@BILL_IS_RESUBMIT,@BILL_FEETYPE,@BILL_ORGINALBILLID,@BILL_CANCELBILLID,@BILL_NEWBILLID,@BILL_PAID,@BILL_PAID_DATE,@BILL_PAID_AMOUNT,@BILL_CLAIM_CHARGE_AMOUNT,@BILL_CLAIM_BENEFIT_AMOUNT,@BILL_VOUCHER_BENEFIT_PAID,@BILL_PATIENT_CLAIM_ID,@BILL_VOUCHER_STATUS,@BILL_BENEFIT_AUTHORISED,@BILL_PATIENT_MEDICARE_CARD_NUM,@BILL_PATIENT_REFERENCE_NUM,@BILL_REQUEST_TYPE_CDE,@BILL_TIME_OF_SERVICE,@BILL_ACCEPTED_DISABILITY_IND,@BILL_ACCEPTED_DISABILITY_TEXT,@BILL_PATIENT_ADDRESS_LOCALITY,@BILL_PATIENT_ADDRESS_POSTCODE,@BILL_PATIENT_ALIAS_FIRST_NAME,@BILL_PATIENT_ALIAS_FAMILY_NAME,@BILL_PATIENT_GENDER,@BILL_REQUEST_OVERRIDE_TYPE_CDE,@BILL_TREATMENT_LOCATION_CDE,@BILL_VETERAN_FILE_NUM,@APPOINTMENT_ID,@BILL_DOCTOR_ID,@BILL_PAYEEDOCTOR_ID,@BILL_DRAWN_BY_ID,@BILL_TO_ID,@BILL_IND_FAMILY_AGENCY,@BILL_TO_AGENCY_CODE,@BILL_AGENCY_NAME,@BILL_TO_AGENCY_ORDER_NO,@BILL_TO_TITLE,@BILL_TO_FNAME,@BILL_TO_LNAME,@BILL_TO_MI,@BILL_TO_ADDRESS1,@BILL_TO_ADDRESS2,@BILL_TO_SUBURB,@BILL_TO_PCODE,@BILL_TO_STATE,@BILL_TO_COUNTRY,@BILL_FAMILY_ID,@BILL_FOR_TITLE,@BILL_FOR_ADDRESS1,@BILL_FOR_ADDRESS2,@BILL_FOR_SUBURB,@BILL_FOR_PCODE,@BILL_FOR_STATE,@BILL_FOR_COUNTRY,@BILL_DOCTOR_TITLE,@BILL_DOCTOR_FNAME,@BILL_DOCTOR_LNAME,@BILL_DOCTOR_MI,@BILL_PAYEEDOCTOR_TITLE,@BILL_PAYEEDOCTOR_FNAME,@BILL_PAYEEDOCTOR_LNAME,@BILL_PAYEEDOCTOR_MI,@BILL_DRAWN_BY_TITLE,@BILL_DRAWN_BY_FNAME,@BILL_DRAWN_BY_LNAME,@BILL_DRAWN_BY_MI,@BILL_DRAWN_BY_CODE,@BILL_STATUS,@BILL_PRINTED,@BILL_DETAILS,@BILL_ABN_OF,@BILL_ABN_VALUE,@BILL_PAYMENT_DATE,@BILL_PAYMENT_RUN_NUM,@BILL_TRANSACTION_ID,@BILL_PATIENT_SECOND_INITIAL,@RepPatientFamilyName, @RepPatientFirstName ,@RepPatientMedicareCardNum ,@RepPatientReferenceNum ,@RepVeteranFileNum,@RepMedicareCardFlag,@HOLD,@EDIT_REASON,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP," & _
                        FBDBFunction.BoolToDB(Not SkipDuplicateCheck) & ")"
                Else
                    ' Indicators I, F, A and S go to BILL_UPD_PRIVATE, and all others go to
                    ' BILL_UPD. The same four-letter test reappears where the result is read, and
                    ' the two tests must stay identical or the wrong result columns will be read.
                    If item.IndFamilyAgency = "I" OrElse item.IndFamilyAgency = "F" OrElse item.IndFamilyAgency = "A" OrElse item.IndFamilyAgency = "S" Then
                        'uses private bills so that jobs can run with no transactions
                        s = "select * from BILL_UPD_PRIVATE "
                        s += "(@BILL_ID,@BILL_CLAIM_ID,@BILL_MEDICARE_VOUCHER_NUM,@BILL_PATIENT_DATE_OF_BIRTH,@BILL_FOR_LNAME,@BILL_FOR_FNAME,@BILL_FOR_MI,@BILL_REFERRAL_ISSUE_DATE,@BILL_REFERRAL_OVERRIDE_TYPE_CDE,@BILL_REFERRAL_PERIOD,@BILL_REFERRAL_PERIOD_TYPE_CDE,@BILL_REFERRING_PROVIDER_NUM,@BILL_REQUESTING_PROVIDER_NUM,@BILL_REFERRING_PROVIDER_NAME,@BILL_REQUESTING_PROVIDER_NAME,@BILL_REQUEST_ISSUE_DATE,@BILL_SERVICE_TYPE_CDE,@BILL_DOCTOR_PROVIDER_NO,@BILL_PAYEEDOCTOR_PROVIDER_NO,@BILL_PATIENT_ID,@BILL_INVOICE_NO,@BILL_DATE,@BILL_SUBTOTAL,@BILL_GST,@BILL_TOTAL,@BILL_DATEOFSERVICE,@BILL_HOSPITAL_IND,@BILL_HOSPITAL_IND_TEXT,@BILL_PMS_CLAIM_ID,@BILL_DATE_OF_TRANSMISSION,@BILL_IS_ADJ,@BILL_IS_RESUBMIT,@BILL_FEETYPE,@BILL_ORGINALBILLID,@BILL_CANCELBILLID,@BILL_NEWBILLID,@BILL_PAID,@BILL_PAID_DATE,@BILL_PAID_AMOUNT,@BILL_CLAIM_CHARGE_AMOUNT,@BILL_CLAIM_BENEFIT_AMOUNT,@BILL_VOUCHER_BENEFIT_PAID,@BILL_PATIENT_CLAIM_ID,@BILL_VOUCHER_STATUS,@BILL_BENEFIT_AUTHORISED,@BILL_PATIENT_MEDICARE_CARD_NUM,@BILL_PATIENT_REFERENCE_NUM,@BILL_REQUEST_TYPE_CDE,@BILL_TIME_OF_SERVICE,@BILL_ACCEPTED_DISABILITY_IND,@BILL_ACCEPTED_DISABILITY_TEXT,@BILL_PATIENT_ADDRESS_LOCALITY,@BILL_PATIENT_ADDRESS_POSTCODE,@BILL_PATIENT_ALIAS_FIRST_NAME,@BILL_PATIENT_ALIAS_FAMILY_NAME,@BILL_PATIENT_GENDER,@BILL_REQUEST_OVERRIDE_TYPE_CDE,@BILL_TREATMENT_LOCATION_CDE,@BILL_VETERAN_FILE_NUM,@APPOINTMENT_ID,@BILL_DOCTOR_ID,@BILL_PAYEEDOCTOR_ID,@BILL_DRAWN_BY_ID,@BILL_TO_ID,@BILL_IND_FAMILY_AGENCY,@BILL_TO_AGENCY_CODE,@BILL_AGENCY_NAME,@BILL_TO_AGENCY_ORDER_NO,@BILL_TO_TITLE,@BILL_TO_FNAME,@BILL_TO_LNAME,@BILL_TO_MI,@BILL_TO_ADDRESS1,@BILL_TO_ADDRESS2,@BILL_TO_SUBURB,@BILL_TO_PCODE,@BILL_TO_STATE,@BILL_TO_COUNTRY,@BILL_FAMILY_ID,@BILL_FOR_TITLE,@BILL_FOR_ADDRESS1,@BILL_FOR_ADDRESS2,@BILL_FOR_SUBURB,@BILL_FOR_PCODE,@BILL_FOR_STATE,@BILL_FOR_COUNTRY,@BILL_DOCTOR_TITLE,@BILL_DOCTOR_FNAME,@BILL_DOCTOR_LNAME,@BILL_DOCTOR_MI,@BILL_PAYEEDOCTOR_TITLE,@BILL_PAYEEDOCTOR_FNAME,@BILL_PAYEEDOCTOR_LNAME,@BILL_PAYEEDOCTOR_MI,@BILL_DRAWN_BY_TITLE,@BILL_DRAWN_BY_FNAME,@BILL_DRAWN_BY_LNAME,@BILL_DRAWN_BY_MI,@BILL_DRAWN_BY_CODE,@BILL_STATUS,@BILL_PRINTED,@BILL_DETAILS,@BILL_ABN_OF,@BILL_ABN_VALUE,@BILL_PAYMENT_DATE,@BILL_PAYMENT_RUN_NUM,@BILL_TRANSACTION_ID,@BILL_PATIENT_SECOND_INITIAL,@RepPatientFamilyName, @RepPatientFirstName ,@RepPatientMedicareCardNum ,@RepPatientReferenceNum ,@RepVeteranFileNum,@RepMedicareCardFlag,@HOLD,@EDIT_REASON,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
                    Else
                        s = "select * from BILL_UPD "
                        ' BILL_UPD takes two trailing arguments, REPACCOUNTREFERENCE and
                        ' REPSERVICEPROVIDER, that the BILL_UPD_PRIVATE call text does not name.
                        s += "(@BILL_ID,@BILL_CLAIM_ID,@BILL_MEDICARE_VOUCHER_NUM,@BILL_PATIENT_DATE_OF_BIRTH,@BILL_FOR_LNAME,@BILL_FOR_FNAME,@BILL_FOR_MI,@BILL_REFERRAL_ISSUE_DATE,@BILL_REFERRAL_OVERRIDE_TYPE_CDE,@BILL_REFERRAL_PERIOD,@BILL_REFERRAL_PERIOD_TYPE_CDE,@BILL_REFERRING_PROVIDER_NUM,@BILL_REQUESTING_PROVIDER_NUM,@BILL_REFERRING_PROVIDER_NAME,@BILL_REQUESTING_PROVIDER_NAME,@BILL_REQUEST_ISSUE_DATE,@BILL_SERVICE_TYPE_CDE,@BILL_DOCTOR_PROVIDER_NO,@BILL_PAYEEDOCTOR_PROVIDER_NO,@BILL_PATIENT_ID,@BILL_INVOICE_NO,@BILL_DATE,@BILL_SUBTOTAL,@BILL_GST,@BILL_TOTAL,@BILL_DATEOFSERVICE,@BILL_HOSPITAL_IND,@BILL_HOSPITAL_IND_TEXT,@BILL_PMS_CLAIM_ID,@BILL_DATE_OF_TRANSMISSION,@BILL_IS_ADJ,@BILL_IS_RESUBMIT,@BILL_FEETYPE,@BILL_ORGINALBILLID,@BILL_CANCELBILLID,@BILL_NEWBILLID,@BILL_PAID,@BILL_PAID_DATE,@BILL_PAID_AMOUNT,@BILL_CLAIM_CHARGE_AMOUNT,@BILL_CLAIM_BENEFIT_AMOUNT,@BILL_VOUCHER_BENEFIT_PAID,@BILL_PATIENT_CLAIM_ID,@BILL_VOUCHER_STATUS,@BILL_BENEFIT_AUTHORISED,@BILL_PATIENT_MEDICARE_CARD_NUM,@BILL_PATIENT_REFERENCE_NUM,@BILL_REQUEST_TYPE_CDE,@BILL_TIME_OF_SERVICE,@BILL_ACCEPTED_DISABILITY_IND,@BILL_ACCEPTED_DISABILITY_TEXT,@BILL_PATIENT_ADDRESS_LOCALITY,@BILL_PATIENT_ADDRESS_POSTCODE,@BILL_PATIENT_ALIAS_FIRST_NAME,@BILL_PATIENT_ALIAS_FAMILY_NAME,@BILL_PATIENT_GENDER,@BILL_REQUEST_OVERRIDE_TYPE_CDE,@BILL_TREATMENT_LOCATION_CDE,@BILL_VETERAN_FILE_NUM,@APPOINTMENT_ID,@BILL_DOCTOR_ID,@BILL_PAYEEDOCTOR_ID,@BILL_DRAWN_BY_ID,@BILL_TO_ID,@BILL_IND_FAMILY_AGENCY,@BILL_TO_AGENCY_CODE,@BILL_AGENCY_NAME,@BILL_TO_AGENCY_ORDER_NO,@BILL_TO_TITLE,@BILL_TO_FNAME,@BILL_TO_LNAME,@BILL_TO_MI,@BILL_TO_ADDRESS1,@BILL_TO_ADDRESS2,@BILL_TO_SUBURB,@BILL_TO_PCODE,@BILL_TO_STATE,@BILL_TO_COUNTRY,@BILL_FAMILY_ID,@BILL_FOR_TITLE,@BILL_FOR_ADDRESS1,@BILL_FOR_ADDRESS2,@BILL_FOR_SUBURB,@BILL_FOR_PCODE,@BILL_FOR_STATE,@BILL_FOR_COUNTRY,@BILL_DOCTOR_TITLE,@BILL_DOCTOR_FNAME,@BILL_DOCTOR_LNAME,@BILL_DOCTOR_MI,@BILL_PAYEEDOCTOR_TITLE,@BILL_PAYEEDOCTOR_FNAME,@BILL_PAYEEDOCTOR_LNAME,@BILL_PAYEEDOCTOR_MI,@BILL_DRAWN_BY_TITLE,@BILL_DRAWN_BY_FNAME,@BILL_DRAWN_BY_LNAME,@BILL_DRAWN_BY_MI,@BILL_DRAWN_BY_CODE,@BILL_STATUS,@BILL_PRINTED,@BILL_DETAILS,@BILL_ABN_OF,@BILL_ABN_VALUE,@BILL_PAYMENT_DATE,@BILL_PAYMENT_RUN_NUM,@BILL_TRANSACTION_ID,@BILL_PATIENT_SECOND_INITIAL,@RepPatientFamilyName, @RepPatientFirstName ,@RepPatientMedicareCardNum ,@RepPatientReferenceNum ,@RepVeteranFileNum,@RepMedicareCardFlag,@HOLD,@EDIT_REASON,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP,@REPACCOUNTREFERENCE,@REPSERVICEPROVIDER)"
                    End If
                    ' Only updates bind the key; on insert the procedure generates it and it is
                    ' read back from the first result column.
                    c.Parameters.Add(New FbParameter("@BILL_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                End If

                ' Every placeholder named in the procedure text needs a matching parameter here,
                ' and each column also needs a read in SetData. Adding a field therefore touches
                ' both call texts for updates, the insert text, this block and SetData.
                c.Parameters.Add(New FbParameter("@BILL_CLAIM_ID", FBDBFunction.IntNullToDBParam(item.ClaimID)))
                c.Parameters.Add(New FbParameter("@BILL_MEDICARE_VOUCHER_NUM", FBDBFunction.StringToDBParam(item.MedicareVoucherNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_DATE_OF_BIRTH", FBDBFunction.DateNullToDBParam(item.PatientDateOfBirth)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_LNAME", FBDBFunction.StringToDBParam(item.PatientFamilyName, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_FNAME", FBDBFunction.StringToDBParam(item.PatientFirstName, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_MI", FBDBFunction.StringToDBParam(item.PatientMiddleName, True)))
                c.Parameters.Add(New FbParameter("@BILL_REFERRAL_ISSUE_DATE", FBDBFunction.DateNullToDBParam(item.ReferralIssueDate)))
                c.Parameters.Add(New FbParameter("@BILL_REFERRAL_OVERRIDE_TYPE_CDE", FBDBFunction.StringToDBParam(item.ReferralOverrideTypeCde, True)))
                c.Parameters.Add(New FbParameter("@BILL_REFERRAL_PERIOD", FBDBFunction.StringToDBParam(item.ReferralPeriod, True)))
                c.Parameters.Add(New FbParameter("@BILL_REFERRAL_PERIOD_TYPE_CDE", FBDBFunction.StringToDBParam(item.ReferralPeriodTypeCde, True)))
                c.Parameters.Add(New FbParameter("@BILL_REFERRING_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.ReferringProviderNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_REQUESTING_PROVIDER_NUM", FBDBFunction.StringToDBParam(item.RequestingProviderNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_REFERRING_PROVIDER_NAME", FBDBFunction.StringToDBParam(item.ReferringProviderName, True)))
                c.Parameters.Add(New FbParameter("@BILL_REQUESTING_PROVIDER_NAME", FBDBFunction.StringToDBParam(item.RequestingProviderName, True)))
                c.Parameters.Add(New FbParameter("@BILL_REQUEST_ISSUE_DATE", FBDBFunction.DateNullToDBParam(item.RequestIssueDate)))
                c.Parameters.Add(New FbParameter("@BILL_SERVICE_TYPE_CDE", FBDBFunction.StringToDBParam(item.ServiceTypeCde, True)))
                c.Parameters.Add(New FbParameter("@BILL_DOCTOR_PROVIDER_NO", FBDBFunction.StringToDBParam(item.ServicingProviderNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_PAYEEDOCTOR_PROVIDER_NO", FBDBFunction.StringToDBParam(item.PayeeProviderNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_ID", FBDBFunction.IntNullToDBParam(item.PatientID)))
                c.Parameters.Add(New FbParameter("@BILL_INVOICE_NO", FBDBFunction.IntNullToDBParam(item.InvoiceNo)))
                ' Bound for every save, though only the update texts reference @BILL_DATE; on
                ' insert the database-assigned date is read back from the result row.
                c.Parameters.Add(New FbParameter("@BILL_DATE", FBDBFunction.DateNullToDBParam(item.BillDate)))
                c.Parameters.Add(New FbParameter("@BILL_SUBTOTAL", FBDBFunction.DecNullToDBParam(item.BillSubTotal)))
                c.Parameters.Add(New FbParameter("@BILL_GST", FBDBFunction.DecNullToDBParam(item.BillGST)))
                c.Parameters.Add(New FbParameter("@BILL_TOTAL", FBDBFunction.DecNullToDBParam(item.BillTotal)))
                c.Parameters.Add(New FbParameter("@BILL_DATEOFSERVICE", FBDBFunction.DateNullToDBParam(item.DateOfService)))
                c.Parameters.Add(New FbParameter("@BILL_HOSPITAL_IND", FBDBFunction.BoolToDBParam(item.HospitalInd)))
                c.Parameters.Add(New FbParameter("@BILL_HOSPITAL_IND_TEXT", FBDBFunction.StringToDBParam(item.HospitalIndText, True)))
                c.Parameters.Add(New FbParameter("@BILL_PMS_CLAIM_ID", FBDBFunction.StringToDBParam(item.PmsClaimID, True)))
                c.Parameters.Add(New FbParameter("@BILL_DATE_OF_TRANSMISSION", FBDBFunction.DateNullToDBParam(item.DateOfTransmission)))
                c.Parameters.Add(New FbParameter("@BILL_IS_ADJ", FBDBFunction.BoolToDBParam(item.IsAdj)))
                c.Parameters.Add(New FbParameter("@BILL_IS_RESUBMIT", FBDBFunction.BoolToDBParam(item.IsResubmit)))
                c.Parameters.Add(New FbParameter("@BILL_FEETYPE", FBDBFunction.StringToDBParam(item.Feetype, True)))
                c.Parameters.Add(New FbParameter("@BILL_ORGINALBILLID", FBDBFunction.IntNullToDBParam(item.Originalbillid)))
                c.Parameters.Add(New FbParameter("@BILL_CANCELBILLID", FBDBFunction.IntNullToDBParam(item.Cancelbillid)))
                c.Parameters.Add(New FbParameter("@BILL_NEWBILLID", FBDBFunction.IntNullToDBParam(item.Newbillid)))
                c.Parameters.Add(New FbParameter("@BILL_PAID", FBDBFunction.StringToDBParam(item.Paid, True)))
                c.Parameters.Add(New FbParameter("@BILL_PAID_DATE", FBDBFunction.DateNullToDBParam(item.PaidDate)))
                ' PaidAmount, and VoucherStatus just below, use the non-nullable converters, while
                ' the other money fields use the Null variants and can be sent as database nulls.
                c.Parameters.Add(New FbParameter("@BILL_PAID_AMOUNT", FBDBFunction.DecToDBParam(item.PaidAmount)))
                c.Parameters.Add(New FbParameter("@BILL_CLAIM_CHARGE_AMOUNT", FBDBFunction.DecNullToDBParam(item.ClaimChargeAmount)))
                c.Parameters.Add(New FbParameter("@BILL_CLAIM_BENEFIT_AMOUNT", FBDBFunction.DecNullToDBParam(item.ClaimBenefitAmount)))
                c.Parameters.Add(New FbParameter("@BILL_VOUCHER_BENEFIT_PAID", FBDBFunction.DecNullToDBParam(item.VoucherBenefitPaid)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_CLAIM_ID", FBDBFunction.IntNullToDBParam(item.PatientClaimID)))
                c.Parameters.Add(New FbParameter("@BILL_VOUCHER_STATUS", FBDBFunction.IntToDBParam(item.VoucherStatus)))
                c.Parameters.Add(New FbParameter("@BILL_BENEFIT_AUTHORISED", FBDBFunction.BoolToDBParam(item.BenefitAssignmentAuthorised)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_MEDICARE_CARD_NUM", FBDBFunction.StringToDBParam(item.PatientMedicareCardNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_REFERENCE_NUM", FBDBFunction.StringToDBParam(item.PatientReferenceNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_REQUEST_TYPE_CDE", FBDBFunction.StringToDBParam(item.RequestTypeCde, True)))
                c.Parameters.Add(New FbParameter("@BILL_TIME_OF_SERVICE", FBDBFunction.TimeNullToDBParam(item.TimeOfService)))
                c.Parameters.Add(New FbParameter("@BILL_ACCEPTED_DISABILITY_IND", FBDBFunction.BoolToDBParam(item.AcceptedDisabilityInd)))
                c.Parameters.Add(New FbParameter("@BILL_ACCEPTED_DISABILITY_TEXT", FBDBFunction.StringToDBParam(item.AcceptedDisabilityText, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_ADDRESS_LOCALITY", FBDBFunction.StringToDBParam(item.PatientAddressLocality, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_ADDRESS_POSTCODE", FBDBFunction.StringToDBParam(item.PatientAddressPostcode, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_ALIAS_FIRST_NAME", FBDBFunction.StringToDBParam(item.PatientAliasFirstName, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_ALIAS_FAMILY_NAME", FBDBFunction.StringToDBParam(item.PatientAliasFamilyName, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_GENDER", FBDBFunction.StringToDBParam(item.PatientGender, True)))
                c.Parameters.Add(New FbParameter("@BILL_REQUEST_OVERRIDE_TYPE_CDE", FBDBFunction.StringToDBParam(item.RequestOverrideTypeCde, True)))
                c.Parameters.Add(New FbParameter("@BILL_TREATMENT_LOCATION_CDE", FBDBFunction.StringToDBParam(item.TreatmentLocationCde, True)))
                c.Parameters.Add(New FbParameter("@BILL_VETERAN_FILE_NUM", FBDBFunction.StringToDBParam(item.VeteranFileNum, True)))
                c.Parameters.Add(New FbParameter("@APPOINTMENT_ID", FBDBFunction.IntNullToDBParam(item.AppointmentID)))
                c.Parameters.Add(New FbParameter("@BILL_DOCTOR_ID", FBDBFunction.IntNullToDBParam(item.DoctorID)))
                c.Parameters.Add(New FbParameter("@BILL_PAYEEDOCTOR_ID", FBDBFunction.IntNullToDBParam(item.PayeedoctorID)))
                c.Parameters.Add(New FbParameter("@BILL_DRAWN_BY_ID", FBDBFunction.IntNullToDBParam(item.StaffID)))
                c.Parameters.Add(New FbParameter("@BILL_TO_ID", FBDBFunction.IntNullToDBParam(item.ToID)))
                ' Also decides which update procedure runs and which result columns are read;
                ' changing a voucher's indicator between saves can move it from one update path to
                ' the other.
                c.Parameters.Add(New FbParameter("@BILL_IND_FAMILY_AGENCY", FBDBFunction.StringToDBParam(item.IndFamilyAgency, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_AGENCY_CODE", FBDBFunction.StringToDBParam(item.ToAgencyCode, True)))
                c.Parameters.Add(New FbParameter("@BILL_AGENCY_NAME", FBDBFunction.StringToDBParam(item.AgencyName, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_AGENCY_ORDER_NO", FBDBFunction.StringToDBParam(item.ToAgencyOrderNo, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_TITLE", FBDBFunction.StringToDBParam(item.ToTitle, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_FNAME", FBDBFunction.StringToDBParam(item.ToFname, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_LNAME", FBDBFunction.StringToDBParam(item.ToLname, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_MI", FBDBFunction.StringToDBParam(item.ToMi, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_ADDRESS1", FBDBFunction.StringToDBParam(item.ToAddress1, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_ADDRESS2", FBDBFunction.StringToDBParam(item.ToAddress2, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_SUBURB", FBDBFunction.StringToDBParam(item.ToSuburb, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_PCODE", FBDBFunction.StringToDBParam(item.ToPcode, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_STATE", FBDBFunction.StringToDBParam(item.ToState, True)))
                c.Parameters.Add(New FbParameter("@BILL_TO_COUNTRY", FBDBFunction.StringToDBParam(item.ToCountry, True)))
                c.Parameters.Add(New FbParameter("@BILL_FAMILY_ID", FBDBFunction.IntNullToDBParam(item.FamilyID)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_TITLE", FBDBFunction.StringToDBParam(item.PatientTitle, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_ADDRESS1", FBDBFunction.StringToDBParam(item.PatientAddress1, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_ADDRESS2", FBDBFunction.StringToDBParam(item.PatientAddress2, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_SUBURB", FBDBFunction.StringToDBParam(item.PatientSuburb, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_PCODE", FBDBFunction.StringToDBParam(item.PatientPcode, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_STATE", FBDBFunction.StringToDBParam(item.PatientState, True)))
                c.Parameters.Add(New FbParameter("@BILL_FOR_COUNTRY", FBDBFunction.StringToDBParam(item.PatientCountry, True)))
                c.Parameters.Add(New FbParameter("@BILL_DOCTOR_TITLE", FBDBFunction.StringToDBParam(item.DoctorTitle, True)))
                c.Parameters.Add(New FbParameter("@BILL_DOCTOR_FNAME", FBDBFunction.StringToDBParam(item.DoctorFname, True)))
                c.Parameters.Add(New FbParameter("@BILL_DOCTOR_LNAME", FBDBFunction.StringToDBParam(item.DoctorLname, True)))
                c.Parameters.Add(New FbParameter("@BILL_DOCTOR_MI", FBDBFunction.StringToDBParam(item.DoctorMi, True)))
                c.Parameters.Add(New FbParameter("@BILL_PAYEEDOCTOR_TITLE", FBDBFunction.StringToDBParam(item.PayeedoctorTitle, True)))
                c.Parameters.Add(New FbParameter("@BILL_PAYEEDOCTOR_FNAME", FBDBFunction.StringToDBParam(item.PayeedoctorFname, True)))
                c.Parameters.Add(New FbParameter("@BILL_PAYEEDOCTOR_LNAME", FBDBFunction.StringToDBParam(item.PayeedoctorLname, True)))
                c.Parameters.Add(New FbParameter("@BILL_PAYEEDOCTOR_MI", FBDBFunction.StringToDBParam(item.PayeedoctorMi, True)))
                c.Parameters.Add(New FbParameter("@BILL_DRAWN_BY_TITLE", FBDBFunction.StringToDBParam(item.DrawnByTitle, True)))
                c.Parameters.Add(New FbParameter("@BILL_DRAWN_BY_FNAME", FBDBFunction.StringToDBParam(item.DrawnByFname, True)))
                c.Parameters.Add(New FbParameter("@BILL_DRAWN_BY_LNAME", FBDBFunction.StringToDBParam(item.DrawnByLname, True)))
                c.Parameters.Add(New FbParameter("@BILL_DRAWN_BY_MI", FBDBFunction.StringToDBParam(item.DrawnByMi, True)))
                c.Parameters.Add(New FbParameter("@BILL_DRAWN_BY_CODE", FBDBFunction.StringToDBParam(item.DrawnByCode, True)))
                c.Parameters.Add(New FbParameter("@BILL_STATUS", FBDBFunction.StringToDBParam(item.Status, True)))
                c.Parameters.Add(New FbParameter("@BILL_PRINTED", FBDBFunction.BoolToDBParam(item.Printed)))
                c.Parameters.Add(New FbParameter("@BILL_DETAILS", FBDBFunction.StringToDBParam(item.BillDetails, True)))
                c.Parameters.Add(New FbParameter("@BILL_ABN_OF", FBDBFunction.StringToDBParam(item.AbnOf, True)))
                c.Parameters.Add(New FbParameter("@BILL_ABN_VALUE", FBDBFunction.StringToDBParam(item.AbnValue, True)))
                c.Parameters.Add(New FbParameter("@BILL_PAYMENT_DATE", FBDBFunction.DateNullToDBParam(item.PaymentDate)))
                c.Parameters.Add(New FbParameter("@BILL_PAYMENT_RUN_NUM", FBDBFunction.StringToDBParam(item.PaymentRunNum, True)))
                c.Parameters.Add(New FbParameter("@BILL_TRANSACTION_ID", FBDBFunction.StringToDBParam(item.TransactionID, True)))
                c.Parameters.Add(New FbParameter("@BILL_PATIENT_SECOND_INITIAL", FBDBFunction.StringToDBParam(item.PatientSecondInitial, True)))
                c.Parameters.Add(New FbParameter("@RepPatientFamilyName", FBDBFunction.StringToDBParam(item.RepPatientFamilyName, True)))
                c.Parameters.Add(New FbParameter("@RepPatientFirstName", FBDBFunction.StringToDBParam(item.RepPatientFirstName, True)))
                c.Parameters.Add(New FbParameter("@RepPatientMedicareCardNum", FBDBFunction.StringToDBParam(item.RepPatientMedicareCardNum, True)))
                c.Parameters.Add(New FbParameter("@RepPatientReferenceNum", FBDBFunction.StringToDBParam(item.RepPatientReferenceNum, True)))
                c.Parameters.Add(New FbParameter("@RepVeteranFileNum", FBDBFunction.StringToDBParam(item.RepVeteranFileNum, True)))
                c.Parameters.Add(New FbParameter("@RepMedicareCardFlag", FBDBFunction.StringToDBParam(item.RepMedicareCardFlag, True)))
                ' The procedure parameters are @HOLD and @EDIT_REASON, while SetData reads the
                ' columns back as BILL_HOLD and BILL_EDIT_REASON; the procedure does the mapping.
                c.Parameters.Add(New FbParameter("@HOLD", FBDBFunction.BoolToDBParam(item.Hold)))
                c.Parameters.Add(New FbParameter("@EDIT_REASON", FBDBFunction.StringToDBParam(item.EditReason, True)))
                'AllDataObjects.BaseObject
                c.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
                ' Both timestamps are sent, but the value the procedure returns as LastUpdated
                ' replaces LastUpdatedTimestamp afterwards, so the client clock does not decide
                ' the stored update time.
                c.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
                c.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
                c.Parameters.Add(New FbParameter("@REPACCOUNTREFERENCE", FBDBFunction.StringToDBParam(item.RepAccountReference, True)))
                c.Parameters.Add(New FbParameter("@REPSERVICEPROVIDER", FBDBFunction.StringToDBParam(item.RepServiceProvider, True)))

                c.CommandText = s


                ' True when the voucher has just received a new ID, so every service line is being
                ' written against a new bill. In that case the delete pass for existing lines is
                ' skipped further down.
                Dim servicesUpdated As Boolean = False

                If item.RowState = ObjectState.Added Then
                    servicesUpdated = True
                    Dim r As IDataReader = hdlr.executeQry(c)
                    If r.Read Then
                        ' ERROR_BIT 2 means the procedure found another bill for the same
                        ' appointment; any other positive value is reported as the appointment
                        ' having been changed by another user. Both throw before the ID is read,
                        ' so the voucher keeps its unsaved state.
                        If FBDBFunction.DBToInt("ERROR_BIT", r) = 2 Then
                            Throw New Exception("Another bill for the appointment already exist")
                        ElseIf FBDBFunction.DBToInt("ERROR_BIT", r) > 0 Then
                            Throw New Exception("Error saving bill. The appointment was updated by another user")
                        End If

                        ' The new key is the first result column. CreatedTimestamp is set equal to
                        ' the returned update time, and the invoice number and bill date are taken
                        ' as the database assigned them. BillDBTotal is synced to BillTotal before
                        ' AcceptChanges marks the voucher clean.
                        item.ID = CInt(r(0))
                        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(r("LastUpdated"))
                        item.CreatedTimestamp = item.LastUpdatedTimestamp
                        item.InvoiceNo = FBDBFunction.DBToNullInt(r, "INVOICE_NO")
                        item.BillDate = FBDBFunction.DBToNullDate(r(BillDate))
                        item.BillDBTotal = item.BillTotal
                        item.AcceptChanges()
                    Else
                        ' No result row means the insert produced no key; the Catch frees the
                        ' handler with the failure flag and rethrows.
                        Throw New Exception("Insert ID Not retrieved")
                    End If
                    r.Close()
                ElseIf item.RowState = ObjectState.Modified Then
                    ' Same error-bit mapping as for inserts. A non-null INSERT_ID means the
                    ' procedure wrote the update as a new bill row: the voucher takes that ID and
                    ' each of its lines is flagged Added with its ID cleared, so the loop below
                    ' inserts them under the new bill.
                    If item.IndFamilyAgency = "I" OrElse item.IndFamilyAgency = "F" OrElse item.IndFamilyAgency = "A" OrElse item.IndFamilyAgency = "S" Then
                        Dim r As IDataReader = hdlr.executeQry(c)
                        If r.Read Then
                            If FBDBFunction.DBToInt("ERROR_BIT", r) = 2 Then
                                Throw New Exception("Another bill for the appointment already exist")
                            ElseIf FBDBFunction.DBToInt("ERROR_BIT", r) > 0 Then
                                Throw New Exception("Error saving bill. The appointment was updated by another user")
                            End If

                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(r("LastUpdated"))
                            If Not IsDBNull(r("INSERT_ID")) Then
                                item.ID = CType(r("INSERT_ID"), Integer?)
                                servicesUpdated = True
                                Dim vs As VoucherService
                                For Each vs In item.Services
                                    vs.SetAdded()
                                    vs.ID = Nothing
                                Next
                            End If
                            item.AcceptChanges()
                            ' Set after every successful private update, so the in-memory voucher
                            ' is marked as no longer editable even when no new row was created.
                            item.DisableEdit = True
                        Else
                            Throw New Exception("Update failed")
                        End If
                        r.Close()

                    Else
                        ' The BILL_UPD path reads only the new update timestamp; it does not check
                        ' ERROR_BIT or INSERT_ID, so the voucher keeps its ID.
                        Dim r As IDataReader = hdlr.executeQry(c)
                        If r.Read Then
                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(r("LastUpdated"))
                        Else
                            Throw New Exception("Timestamp Not retrieved")
                        End If
                        r.Close()
                        item.BillDBTotal = item.BillTotal
                        item.AcceptChanges()
                    End If

                End If

                ' For an adjustment that carries its original, the original bill row is marked
                ' Adjusted and pointed at this voucher's ID, and its claim is marked Adjusted too.
                ' This runs after the insert, so BILL_NEWBILLID receives the new ID. It runs again
                ' on every save while OriginalVoucher is set.
                If Not item.OriginalVoucher Is Nothing Then
                    s = "update BILL set BILL_VOUCHER_STATUS = " & VoucherStatus.Adjusted & ",BILL_NEWBILLID = " & item.ID & " where BILL_ID = " & item.OriginalVoucher.ID
                    hdlr.executeCmd(s)
                    ' Keeps the in-memory original in step with the row just updated, so a caller
                    ' holding it sees the Adjusted status without reloading.
                    item.OriginalVoucher.VoucherStatus = VoucherStatus.Adjusted
                    s = "update claim set CLAIM_CLAIM_STATUS = " & EClaimStatus.Adjusted & " where CLAIM_ID = " & item.OriginalVoucher.ClaimID
                    hdlr.executeCmd(s)
                End If


                ' Runs before any line is saved and on the same handler. It is skipped when the
                ' voucher just received a new ID, because all its lines are then being inserted
                ' fresh.
                If Not servicesUpdated Then
                    VoucherServiceDBLayer.DeletedForBill(item, hdlr)
                End If

                Dim sb As VoucherService

                For Each sb In item.Services
                    ' Only lines in a pending state, meaning added, modified or deleted, are sent;
                    ' Clean and Undefined lines are left untouched.
                    If sb.RowState <> ObjectState.Undefined AndAlso sb.RowState <> ObjectState.Clean Then

                        ' Re-pointed on every save so lines follow the voucher to a newly assigned
                        ' ID; on the first insert this is how new lines learn their parent key.
                        sb.VoucherID = item.ID

                        ' For indicator B every written line takes the voucher's date of service.
                        ' For other indicators only a line with no date, whose GetValueOrDefault
                        ' equals Date's default, inherits it. A line dated the day before the
                        ' voucher keeps its own date unless the indicator is B.
                        If item.IndFamilyAgency = "B" Then
                            sb.DateOfService = item.DateOfService
                        ElseIf sb.DateOfService.GetValueOrDefault() = Nothing Then
                            sb.DateOfService = item.DateOfService
                        End If


                        ' Writes the line's ItemNum to the console before and after each line
                        ' save.
                        Console.WriteLine(sb.ItemNum)
                        VoucherServiceDBLayer.Save(sb, hdlr)
                        Console.WriteLine(sb.ItemNum)
                    End If
                Next

                ' Handed back with the success flag; when the caller supplied hdlr, mc is still
                ' Nothing and the caller's handler stays open.
                item.ServiceDirty = False
                DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, False)
            Catch ex As Exception
                ' After the handler is freed, every bound parameter value is written to the debug
                ' output, VarChar values in quotes and Nothing as null, to help reproduce the
                ' failing call. The original exception is then rethrown.
                DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, True)
                Dim p As FbParameter
                For Each p In c.Parameters
                    If p.FbDbType = FbDbType.VarChar Then
                        If p.Value Is Nothing Then
                            Debug.WriteLine("null,")
                        Else
                            Debug.WriteLine("'" & p.Value & "',")
                        End If
                    Else
                        If p.Value Is Nothing Then
                            Debug.WriteLine("null,")
                        Else
                            Debug.WriteLine("" & p.Value & ",")
                        End If
                    End If

                Next
                Throw
            End Try

        End If
    End Sub


#End Region

#Region "NonGenerated Methods"
    ''' <summary>
    ''' Copies one reader row into a voucher. The reader must already be positioned on a row
    ''' containing every BILL column named here, as "select * from BILL" provides; a missing column
    ''' throws. Wrapping the assignments in BeginEdit and ending with AcceptChanges leaves the
    ''' voucher Clean, so Save skips it until a property changes.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As Voucher, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "BILL_ID")
        item.ClaimID = FBDBFunction.DBToNullInt(reader, "BILL_CLAIM_ID")
        item.MedicareVoucherNum = FBDBFunction.DBtoString(reader("BILL_MEDICARE_VOUCHER_NUM"))
        item.PatientDateOfBirth = FBDBFunction.DBToNullDate(reader("BILL_PATIENT_DATE_OF_BIRTH"))
        item.PatientFamilyName = FBDBFunction.DBtoString(reader(PatientFamilyName))
        item.PatientFirstName = FBDBFunction.DBtoString(reader(PatientFirstName))
        item.PatientMiddleName = FBDBFunction.DBtoString(reader("BILL_FOR_MI"))
        item.ReferralIssueDate = FBDBFunction.DBToNullDate(reader("BILL_REFERRAL_ISSUE_DATE"))
        item.ReferralOverrideTypeCde = FBDBFunction.DBtoString(reader("BILL_REFERRAL_OVERRIDE_TYPE_CDE"))
        item.ReferralPeriod = FBDBFunction.DBtoString(reader("BILL_REFERRAL_PERIOD"))
        item.ReferralPeriodTypeCde = FBDBFunction.DBtoString(reader("BILL_REFERRAL_PERIOD_TYPE_CDE"))
        item.ReferringProviderNum = FBDBFunction.DBtoString(reader("BILL_REFERRING_PROVIDER_NUM"))
        item.RequestingProviderNum = FBDBFunction.DBtoString(reader("BILL_REQUESTING_PROVIDER_NUM"))
        item.ReferringProviderName = FBDBFunction.DBtoString(reader("BILL_REFERRING_PROVIDER_NAME"))
        item.RequestingProviderName = FBDBFunction.DBtoString(reader("BILL_REQUESTING_PROVIDER_NAME"))
        item.RequestIssueDate = FBDBFunction.DBToNullDate(reader("BILL_REQUEST_ISSUE_DATE"))
        item.ServiceTypeCde = FBDBFunction.DBtoString(reader("BILL_SERVICE_TYPE_CDE"))
        item.ServicingProviderNum = FBDBFunction.DBtoString(reader("BILL_DOCTOR_PROVIDER_NO"))
        item.PayeeProviderNum = FBDBFunction.DBtoString(reader("BILL_PAYEEDOCTOR_PROVIDER_NO"))
        item.PatientID = FBDBFunction.DBToNullInt(reader, "BILL_PATIENT_ID")
        item.InvoiceNo = FBDBFunction.DBToNullInt(reader, InvoiceNo)
        item.BillDate = FBDBFunction.DBToNullDate(reader(BillDate))
        item.BillSubTotal = FBDBFunction.DBToNullDecimal(reader, "BILL_SUBTOTAL")
        item.BillGST = FBDBFunction.DBToNullDecimal(reader, "BILL_GST")
        item.BillTotal = FBDBFunction.DBToNullDecimal(reader, "BILL_TOTAL")
        ' Loaded from the same column as BillTotal, so the two start equal. Save re-syncs them
        ' after each successful write.
        item.BillDBTotal = FBDBFunction.DBToNullDecimal(reader, "BILL_TOTAL")
        item.DateOfService = FBDBFunction.DBToNullDate(reader(DateOfService))
        item.HospitalInd = FBDBFunction.DBToBool(reader("BILL_HOSPITAL_IND"))
        item.HospitalIndText = FBDBFunction.DBtoString(reader("BILL_HOSPITAL_IND_TEXT"))
        ' PmsClaimID comes from the ClaimID constant, which names BILL_PMS_CLAIM_ID; the numeric
        ' ClaimID property comes from BILL_CLAIM_ID.
        item.PmsClaimID = FBDBFunction.DBtoString(reader(ClaimID))
        item.DateOfTransmission = FBDBFunction.DBToNullDate(reader("BILL_DATE_OF_TRANSMISSION"))
        item.IsAdj = FBDBFunction.DBToBool(reader("BILL_IS_ADJ"))
        item.IsResubmit = FBDBFunction.DBToBool(reader("BILL_IS_RESUBMIT"))
        item.Feetype = FBDBFunction.DBtoString(reader("BILL_FEETYPE"))
        item.Originalbillid = FBDBFunction.DBToNullInt(reader, "BILL_ORGINALBILLID")
        item.Cancelbillid = FBDBFunction.DBToNullInt(reader, "BILL_CANCELBILLID")
        item.Newbillid = FBDBFunction.DBToNullInt(reader, "BILL_NEWBILLID")
        item.Paid = FBDBFunction.DBtoString(reader("BILL_PAID"))
        item.PaidDate = FBDBFunction.DBToNullDate(reader(PaidDate))
        ' These amounts are read with the non-null DBToDecimal. Save writes all of them except
        ' PaidAmount with the Null converter, so they can go out as nulls and come back as
        ' whatever DBToDecimal makes of a null.
        item.PaidAmount = FBDBFunction.DBToDecimal(reader, "BILL_PAID_AMOUNT")
        item.ClaimChargeAmount = FBDBFunction.DBToDecimal(reader, "BILL_CLAIM_CHARGE_AMOUNT")
        item.ClaimBenefitAmount = FBDBFunction.DBToDecimal(reader, "BILL_CLAIM_BENEFIT_AMOUNT")
        item.VoucherBenefitPaid = FBDBFunction.DBToDecimal(reader, "BILL_VOUCHER_BENEFIT_PAID")
        item.PatientClaimID = FBDBFunction.DBToNullInt(reader, "BILL_PATIENT_CLAIM_ID")
        item.VoucherStatus = FBDBFunction.DBToInt(reader, "BILL_VOUCHER_STATUS")
        ' Snapshot of the status as loaded, taken before any edit, so later code can compare the
        ' current status against the stored one.
        item.OriginalVoucherStatus = item.VoucherStatus
        item.BenefitAssignmentAuthorised = FBDBFunction.DBToBool(reader("BILL_BENEFIT_AUTHORISED"))
        item.PatientMedicareCardNum = FBDBFunction.DBtoString(reader("BILL_PATIENT_MEDICARE_CARD_NUM"))
        item.PatientReferenceNum = FBDBFunction.DBtoString(reader("BILL_PATIENT_REFERENCE_NUM"))
        item.RequestTypeCde = FBDBFunction.DBtoString(reader("BILL_REQUEST_TYPE_CDE"))
        item.TimeOfService = FBDBFunction.DBToNullTime(reader("BILL_TIME_OF_SERVICE"))
        item.AcceptedDisabilityInd = FBDBFunction.DBToBool(reader("BILL_ACCEPTED_DISABILITY_IND"))
        item.AcceptedDisabilityText = FBDBFunction.DBtoString(reader("BILL_ACCEPTED_DISABILITY_TEXT"))
        item.PatientAddressLocality = FBDBFunction.DBtoString(reader("BILL_PATIENT_ADDRESS_LOCALITY"))
        item.PatientAddressPostcode = FBDBFunction.DBtoString(reader("BILL_PATIENT_ADDRESS_POSTCODE"))
        item.PatientAliasFirstName = FBDBFunction.DBtoString(reader("BILL_PATIENT_ALIAS_FIRST_NAME"))
        item.PatientAliasFamilyName = FBDBFunction.DBtoString(reader("BILL_PATIENT_ALIAS_FAMILY_NAME"))
        item.PatientGender = FBDBFunction.DBtoString(reader("BILL_PATIENT_GENDER"))
        item.RequestOverrideTypeCde = FBDBFunction.DBtoString(reader("BILL_REQUEST_OVERRIDE_TYPE_CDE"))
        item.TreatmentLocationCde = FBDBFunction.DBtoString(reader("BILL_TREATMENT_LOCATION_CDE"))
        item.VeteranFileNum = FBDBFunction.DBtoString(reader("BILL_VETERAN_FILE_NUM"))
        item.AppointmentID = FBDBFunction.DBToNullInt(reader, "APPOINTMENT_ID")
        item.DoctorID = FBDBFunction.DBToNullInt(reader, DoctorID)
        item.PayeedoctorID = FBDBFunction.DBToNullInt(reader, "BILL_PAYEEDOCTOR_ID")
        item.StaffID = FBDBFunction.DBToNullInt(reader, "BILL_DRAWN_BY_ID")
        item.ToID = FBDBFunction.DBToNullInt(reader, "BILL_TO_ID")
        item.IndFamilyAgency = FBDBFunction.DBtoString(reader("BILL_IND_FAMILY_AGENCY"))
        item.ToAgencyCode = FBDBFunction.DBtoString(reader(ToAgencyCode))
        item.AgencyName = FBDBFunction.DBtoString(reader("BILL_AGENCY_NAME"))
        item.ToAgencyOrderNo = FBDBFunction.DBtoString(reader("BILL_TO_AGENCY_ORDER_NO"))
        item.ToTitle = FBDBFunction.DBtoString(reader("BILL_TO_TITLE"))
        item.ToFname = FBDBFunction.DBtoString(reader("BILL_TO_FNAME"))
        item.ToLname = FBDBFunction.DBtoString(reader("BILL_TO_LNAME"))
        item.ToMi = FBDBFunction.DBtoString(reader("BILL_TO_MI"))
        item.ToAddress1 = FBDBFunction.DBtoString(reader("BILL_TO_ADDRESS1"))
        item.ToAddress2 = FBDBFunction.DBtoString(reader("BILL_TO_ADDRESS2"))
        item.ToSuburb = FBDBFunction.DBtoString(reader("BILL_TO_SUBURB"))
        item.ToPcode = FBDBFunction.DBtoString(reader("BILL_TO_PCODE"))
        item.ToState = FBDBFunction.DBtoString(reader("BILL_TO_STATE"))
        item.ToCountry = FBDBFunction.DBtoString(reader("BILL_TO_COUNTRY"))
        item.FamilyID = FBDBFunction.DBToNullInt(reader, "BILL_FAMILY_ID")
        item.PatientTitle = FBDBFunction.DBtoString(reader("BILL_FOR_TITLE"))
        item.PatientAddress1 = FBDBFunction.DBtoString(reader("BILL_FOR_ADDRESS1"))
        item.PatientAddress2 = FBDBFunction.DBtoString(reader("BILL_FOR_ADDRESS2"))
        item.PatientSuburb = FBDBFunction.DBtoString(reader("BILL_FOR_SUBURB"))
        item.PatientPcode = FBDBFunction.DBtoString(reader("BILL_FOR_PCODE"))
        item.PatientState = FBDBFunction.DBtoString(reader("BILL_FOR_STATE"))
        item.PatientCountry = FBDBFunction.DBtoString(reader("BILL_FOR_COUNTRY"))
        item.DoctorTitle = FBDBFunction.DBtoString(reader("BILL_DOCTOR_TITLE"))
        item.DoctorFname = FBDBFunction.DBtoString(reader("BILL_DOCTOR_FNAME"))
        item.DoctorLname = FBDBFunction.DBtoString(reader("BILL_DOCTOR_LNAME"))
        item.DoctorMi = FBDBFunction.DBtoString(reader("BILL_DOCTOR_MI"))
        item.PayeedoctorTitle = FBDBFunction.DBtoString(reader("BILL_PAYEEDOCTOR_TITLE"))
        item.PayeedoctorFname = FBDBFunction.DBtoString(reader("BILL_PAYEEDOCTOR_FNAME"))
        item.PayeedoctorLname = FBDBFunction.DBtoString(reader("BILL_PAYEEDOCTOR_LNAME"))
        item.PayeedoctorMi = FBDBFunction.DBtoString(reader("BILL_PAYEEDOCTOR_MI"))
        item.DrawnByTitle = FBDBFunction.DBtoString(reader("BILL_DRAWN_BY_TITLE"))
        item.DrawnByFname = FBDBFunction.DBtoString(reader("BILL_DRAWN_BY_FNAME"))
        item.DrawnByLname = FBDBFunction.DBtoString(reader("BILL_DRAWN_BY_LNAME"))
        item.DrawnByMi = FBDBFunction.DBtoString(reader("BILL_DRAWN_BY_MI"))
        item.DrawnByCode = FBDBFunction.DBtoString(reader("BILL_DRAWN_BY_CODE"))
        item.Status = FBDBFunction.DBtoString(reader("BILL_STATUS"))
        item.Printed = FBDBFunction.DBToBool(reader("BILL_PRINTED"))
        item.BillDetails = FBDBFunction.DBtoString(reader("BILL_DETAILS"))
        item.AbnOf = FBDBFunction.DBtoString(reader("BILL_ABN_OF"))
        item.AbnValue = FBDBFunction.DBtoString(reader("BILL_ABN_VALUE"))
        item.PaymentDate = FBDBFunction.DBToNullDate(reader("BILL_PAYMENT_DATE"))
        item.PaymentRunNum = FBDBFunction.DBtoString(reader("BILL_PAYMENT_RUN_NUM"))
        item.TransactionID = FBDBFunction.DBtoString(reader("BILL_TRANSACTION_ID"))
        item.RepPatientFamilyName = FBDBFunction.DBtoString(reader("RepPatientFamilyName"))
        item.RepPatientFirstName = FBDBFunction.DBtoString(reader("RepPatientFirstName"))
        item.RepPatientMedicareCardNum = FBDBFunction.DBtoString(reader("RepPatientMedicareCardNum"))
        item.RepPatientReferenceNum = FBDBFunction.DBtoString(reader("RepPatientReferenceNum"))
        item.RepVeteranFileNum = FBDBFunction.DBtoString(reader("RepVeteranFileNum"))
        item.RepMedicareCardFlag = FBDBFunction.DBtoString(reader("RepMedicareCardFlag"))
        ' Column names differ from the @HOLD and @EDIT_REASON procedure parameters used by Save.
        item.Hold = FBDBFunction.DBToBool(reader("BILL_HOLD"))
        item.EditReason = FBDBFunction.DBtoString(reader("BILL_EDIT_REASON"))
        item.RepAccountReference = FBDBFunction.DBtoString(reader("REPACCOUNTREFERENCE"))
        item.RepServiceProvider = FBDBFunction.DBtoString(reader("REPSERVICEPROVIDER"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP"))
        ' Runs before AcceptChanges so whatever UpdateTotals changes is part of the clean
        ' baseline. In the Recur loaders it runs before the service lines are loaded, so it sees
        ' Services as they were at that moment.
        item.UpdateTotals()

        item.AcceptChanges()
        item.EndEdit()
    End Sub

    Public Shared Function GetAllAwaitingBatch() As HList(Of Voucher)
        ' Combines the indicator/non-adjustment filter with the AwaitingBatch status, and loads
        ' lines with each voucher.
        Dim s As String = "select * from BILL where " & BILL_ONLY_HIC_DVA & " and BILL_VOUCHER_STATUS = " & VoucherStatus.AwaitingBatch
        Return GetCollectionRecur(s)
    End Function

#End Region

#Region "ChildMethods"
    'Returns true if there is one more that has to be retrieved
    Public Shared Function SetSingleWithSub(ByVal v As Voucher, ByVal reader As IDataReader) As Boolean
        ' Expects a reader already on the first row of a bill-and-line join and consumes it to the
        ' end. The first row fills the header and, when BILL_LINE_ID is not null, one line. Later
        ' rows with the same BILL_ID add lines; rows for any other bill are skipped and make the
        ' result True. For rows with BILL_ID 5, 5 and 7, the voucher gets two lines, the third row
        ' is lost, and True is returned.
        Dim ret As Boolean = False

        Try
            SetData(v, reader)

            ' Taken after SetData, so it is this row's BILL_ID; a null ID becomes 0.
            Dim comparer As Integer = v.ID.GetValueOrDefault()
            If Not IsDBNull(reader("BILL_LINE_ID")) Then
                Dim vs As New VoucherService

                VoucherServiceDBLayer.SetData(vs, reader)
                v.Services.Add(vs)
            End If
            While reader.Read
                ' A null BILL_ID on a later row makes this cast throw, and the Catch rethrows it
                ' unchanged.
                If CType(reader("BILL_ID"), Integer) = comparer Then
                    Dim vs As New VoucherService
                    VoucherServiceDBLayer.SetData(vs, reader)
                    v.Services.Add(vs)
                Else
                    'If not completely read then don't set origianl value as clean
                    ret = True
                End If
            End While
        Catch ex As Exception
            Throw

        End Try


        Return ret
    End Function

    ''' <summary>
    ''' Appends every bill of the claim, without lines, to the caller's list. The return value is
    ''' always Nothing, so callers must read the list.
    ''' </summary>
    Public Shared Function FillByClaimID(ByVal id As Integer, ByVal list As HList(Of Voucher), Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False) As Voucher
        Dim s As String = "select * from bill where BILL_CLAIM_ID = " & id
        GetCollection(s, hdlr, list)
        Return Nothing

    End Function
    ''' <summary>
    ''' As FillByClaimID, but each appended voucher also gets its service lines.
    ''' </summary>
    Public Shared Function FillByClaimIDRecur(ByVal id As Integer, ByVal list As HList(Of Voucher), Optional ByVal hdlr As IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False) As Voucher
        Dim s As String = "select * from bill where BILL_CLAIM_ID = " & id
        GetCollectionRecur(s, hdlr, list)
        Return Nothing
    End Function


#End Region

#Region "Aging Methods"

    ' Purpose   : Returns Default view of AR report
    Public Shared Function getAR(ByVal cmd As String) As DataTable
        ' Turns the rows selected by cmd into an aged receivables table: one output row per run of
        ' equal indicator and BILL_TO_ID, with the amount due split into day bands. cmd must
        ' return BILL_IND_FAMILY_AGENCY, BILL_TO_ID, BILL_TO_TITLE, BILL_TO_FNAME, BILL_TO_MI,
        ' BILL_TO_LNAME, BILL_DAYS_OLD and BILL_DUE. The band columns are typed Single.
        Dim vdt As DataTable = New DataTable

        Dim vdr As DataView
        Dim dr As DataRowView
        Dim gdr As DataRow
        Dim docid As Integer
        Dim voutrig As String
        Dim dt As DataTable
        Dim hdlr As IDBHandler
        voutrig = ""
        docid = -1

        vdt.Columns.Add("Desc", GetType(String))
        vdt.Columns.Add("Current", GetType(Single))
        vdt.Columns.Add("1_30", GetType(Single))
        vdt.Columns.Add("31_60", GetType(Single))
        vdt.Columns.Add("61_90", GetType(Single))
        vdt.Columns.Add("90_", GetType(Single))
        vdt.Columns.Add("Total", GetType(Single))
        Try
            ' The handler goes back to the pool as soon as the data is fetched, and hdlr is
            ' cleared. A later failure in the grouping loop therefore hands Nothing to
            ' freeDBHandler in the Catch.
            hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
            dt = hdlr.getDataTable(cmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
            hdlr = Nothing
            Dim dr2 As DataRow
            For Each dr2 In dt.Rows
                If Not dr2("BILL_IND_FAMILY_AGENCY").ToString = "A" And Not dr2("BILL_IND_FAMILY_AGENCY").ToString = "H" And Not dr2("BILL_IND_FAMILY_AGENCY").ToString = "D" And Not dr2("BILL_IND_FAMILY_AGENCY").ToString = "L" And Not dr2("BILL_IND_FAMILY_AGENCY").ToString = "B" Then
                    dr2("BILL_IND_FAMILY_AGENCY") = "I"
                End If
            Next
            'Create Dataview & sort
            vdr = dt.DefaultView
            ' The grouping below compares each row only with the previous one, so this sort is
            ' what makes each indicator/BILL_TO_ID pair appear once. Without it, the same payer
            ' could produce several output rows.
            vdr.Sort = "BILL_IND_FAMILY_AGENCY, BILL_TO_ID"

            'For each row transpose into new table based on whether it is due in some way
            For Each dr In vdr
                ' A change of indicator always opens a new output row; a null BILL_TO_ID is
                ' tracked as -1.
                If voutrig <> dr("BILL_IND_FAMILY_AGENCY").ToString Then
                    voutrig = dr("BILL_IND_FAMILY_AGENCY").ToString
                    If Not IsDBNull(dr("BILL_TO_ID")) Then
                        docid = dr("BILL_TO_ID")
                    Else
                        docid = -1
                    End If
                    gdr = vdt.NewRow()
                    vdt.Rows.Add(gdr)

                    If voutrig = "A" Then
                        gdr(0) = dr("BILL_TO_LNAME").ToString
                    Else
                        If voutrig = "H" Or voutrig = "B" Then
                            gdr(0) = "HIC"
                        Else

                            If voutrig = "D" Then
                                gdr(0) = "DVA"
                            Else
                                Dim tmpStr As String = DBFunction.DBtoString(dr("BILL_TO_TITLE"))
                                tmpStr = tmpStr & " " & DBFunction.DBtoString(dr("BILL_TO_FNAME"))
                                tmpStr = tmpStr & " " & DBFunction.DBtoString(dr("BILL_TO_MI"))
                                tmpStr = tmpStr & " " & DBFunction.DBtoString(dr("BILL_TO_LNAME"))
                                tmpStr = Trim(tmpStr)
                                gdr(0) = tmpStr
                            End If
                        End If

                    End If

                    ' The band columns start at zero so the += additions below have a number to
                    ' add to rather than a null.
                    gdr(1) = 0
                    gdr(2) = 0
                    gdr(3) = 0
                    gdr(4) = 0
                    gdr(5) = 0
                    gdr(6) = 0
                    'if doctors change then gather details for new doc for reports with subtotals
                ElseIf docid <> DBFunction.DBToInt(dr("BILL_TO_ID"), False) Then
                    docid = DBFunction.DBToInt(dr("BILL_TO_ID"), False)
                    voutrig = dr("BILL_IND_FAMILY_AGENCY").ToString
                    gdr = vdt.NewRow()
                    vdt.Rows.Add(gdr)

                    If voutrig = "A" Then
                        gdr(0) = dr("BILL_TO_LNAME")
                    Else
                        If voutrig = "H" Or voutrig = "B" Then
                            gdr(0) = "HIC"
                        Else
                            If voutrig = "D" Then
                                gdr(0) = "DVA"
                            Else
                                Dim tmpStr As String = DBFunction.DBtoString(dr("BILL_TO_TITLE"))
                                tmpStr = tmpStr & " " & DBFunction.DBtoString(dr("BILL_TO_FNAME"))
                                tmpStr = tmpStr & " " & DBFunction.DBtoString(dr("BILL_TO_MI"))
                                tmpStr = tmpStr & " " & DBFunction.DBtoString(dr("BILL_TO_LNAME"))
                                tmpStr = Trim(tmpStr)
                                gdr(0) = tmpStr
                            End If

                        End If
                    End If

                    gdr(1) = 0
                    gdr(2) = 0
                    gdr(3) = 0
                    gdr(4) = 0
                    gdr(5) = 0
                    gdr(6) = 0
                End If
                'Then there are 5 different conditions to test those document groups by
                'they are compared against the bill_days_old field
                Select Case dr("BILL_DAYS_OLD")
                    ' Bands by BILL_DAYS_OLD: 0 is Current, then 1 to 30, 31 to 60, 61 to 90, and
                    ' over 90, and every matched amount is also added to Total. A row with 45 days
                    ' and 120 due adds 120 to 31_60 and to Total. Negative ages match no case and
                    ' are left out of every column, Total included.
                    Case 0
                        gdr(1) += dr("BILL_DUE")
                        gdr(6) += dr("BILL_DUE")
                    Case 1 To 30
                        gdr(2) += dr("BILL_DUE")
                        gdr(6) += dr("BILL_DUE")
                    Case 31 To 60
                        gdr(3) += dr("BILL_DUE")
                        gdr(6) += dr("BILL_DUE")
                    Case 61 To 90
                        gdr(4) += dr("BILL_DUE")
                        gdr(6) += dr("BILL_DUE")
                    Case Is > 90
                        gdr(5) += dr("BILL_DUE")
                        gdr(6) += dr("BILL_DUE")
                End Select
            Next


        Catch ex As Exception
            ' Handler still borrowed only if the fetch itself failed; otherwise hdlr is already
            ' Nothing here.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
        Return vdt
    End Function


    Public Shared Function getByBillInvoiceNo(ByVal str As String) As Voucher
        ' baseBillQry comes from DBFunction and must end ready for a condition, since the invoice
        ' test is appended directly. Only the first match is returned, without lines.
        Dim s As String = DBFunction.baseBillQry
        s = s & " BILL_INVOICE_NO =" & DBFunction.StringToDB(str, False, True, True)
        Return GetSingle(s)
    End Function

    ' Purpose   : Returns Default view of AR report
    Public Shared Function getARAgencies(Optional ByVal docid As Integer = -1) As DataTable
        ' Agency receivables: indicator A or H, something still due, and BILL_PAID not 'H'. A
        ' docid above 0 adds a BILL_DOC_ID filter; the default -1 reports every doctor.
        Dim cmd As String = "select  * from bill_ageing where bill_due > 0 and (BILL_IND_FAMILY_AGENCY = 'A' or BILL_IND_FAMILY_AGENCY = 'H') and BILL_PAID <> 'H'"
        If docid > 0 Then
            cmd &= " and BILL_DOC_ID = " & docid
        End If

        Return getAR(cmd)
    End Function

    Public Shared Function getARPatients(Optional ByVal docid As Integer = -1) As DataTable
        ' The complement of the agency report, excluding A, H, B, D and L, so getAR's regrouping
        ' turns everything left into category I.
        Dim cmd As String = "select  * from bill_ageing where bill_due > 0 and BILL_IND_FAMILY_AGENCY <> 'A' and BILL_IND_FAMILY_AGENCY <> 'H' and BILL_IND_FAMILY_AGENCY <> 'B' and BILL_IND_FAMILY_AGENCY <> 'D' and BILL_IND_FAMILY_AGENCY <> 'L' and BILL_PAID <> 'H'"

        If docid > 0 Then
            cmd &= " and BILL_DOC_ID = " & docid
        End If
        Return getAR(cmd)
    End Function

    Public Shared Function getARAnalysis(Optional ByVal docid As Integer = -1) As DataTable
        ' No indicator filter, so getAR produces rows for every category.
        Dim cmd As String = "select  * from bill_ageing where bill_due > 0  and BILL_PAID <> 'H'"

        If docid > 0 Then
            cmd &= " and BILL_DOC_ID = " & docid
        End If
        Return getAR(cmd)
    End Function

#End Region

#Region "ReportMethods"
    ''' <summary>
    ''' Runs a report query on its own borrowed handler. On failure the cause is traced only when
    ''' ErrorHandler.TraceBS is enabled, and a new generic exception is thrown without the original
    ''' attached.
    ''' </summary>
    Private Shared Function getData(ByVal cmd As String) As DataTable

        Dim dt As New DataTable
        Dim mc As IDBHandler

        Try
            mc = DBPoolHandlerFactory.GetInstance().getNewHandler
            dt = mc.getDataTable(cmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, True)
            System.Diagnostics.Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: moddeclare Method: getdata " & ex.Message)
            Throw New Exception("Could not retrieve Reports Data! (ModuleDeclare)")
        End Try

        getData = dt
    End Function


    ''' <summary>
    ''' Builds a per-staff billing summary over an inclusive date range. It has one row per entry in
    ''' doctors, then rows for deleted billable staff with activity, then an optional PRACTICE row,
    ''' then a total row. With opr "BILLDOCTOR" all of a staff code's bills count; otherwise only
    ''' bills with bill_abn_of 'S'. The showout filter, amount due not zero, takes precedence over
    ''' Showheld, unpaid and unprinted.
    ''' </summary>
    Public Shared Function getBillReportSummary(ByVal doctors As Collection, ByVal startdate As Date, ByVal enddate As Date, ByVal opr As String, ByVal hidePrac As Boolean, ByVal showout As Boolean, Optional ByVal MakeTotal As Boolean = True, Optional ByVal Showheld As Boolean = False) As DataTable
        Dim dt As New DataTable("BILLSUMMARY")
        Dim i As Integer
        Dim cmd As String


        ' Fetched up front because these staff may still own bills in the range and are reported
        ' after the current doctors.
        Dim coll As Collection = StaffFactory.getAllDeletedBillableCollOfStaffDetails()
        Dim dtd As DataTable
        Dim drd, newRow As DataRow

        ' With no doctors and no deleted staff the table is left without columns, which is what
        ' suppresses the total row further down.
        If doctors.Count > 0 OrElse (Not coll Is Nothing AndAlso coll.Count > 0) Then
            dt.Columns.Add("STAFFCODE", Type.GetType("System.String"))
            dt.Columns.Add("SUBTOTAL", Type.GetType("System.Decimal"))
            dt.Columns.Add("GST", Type.GetType("System.Decimal"))
            dt.Columns.Add("TOTAL", Type.GetType("System.Decimal"))
            dt.Columns.Add("PAID", Type.GetType("System.Decimal"))
            dt.Columns.Add("DUE", Type.GetType("System.Decimal"))

            ' Visual Basic Collection indexes start at 1, so this covers every entry.
            For i = 1 To doctors.Count
                If opr = "BILLDOCTOR" Then
                    ' The backslashes escape the slashes in the format, so dates come out as
                    ' month/day/year with literal slashes whatever the culture's date separator
                    ' is.
                    cmd = "select sum(subtotal) as subtotal , sum(gst) as gst , sum(total) as total , sum(paid) as paid  from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "'"
                    cmd &= " and staffcode = " & DBFunction.StringToDB(doctors(i))
                    If showout Then
                        cmd &= " and billdetails.amtdue <> 0"
                    ElseIf Showheld Then
                        cmd &= " and billdetails.paid <= 0 and billdetails.bill_printed = '0' "
                    End If
                Else
                    cmd = "select sum(subtotal) as subtotal , sum(gst) as gst , sum(total) as total , sum(paid) as paid  from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "'"
                    cmd &= " and bill_abn_of = 'S' and staffcode = " & DBFunction.StringToDB(doctors(i))
                    If showout Then
                        cmd &= " and billdetails.amtdue <> 0"
                    ElseIf Showheld Then
                        cmd &= " and billdetails.paid <= 0 and billdetails.bill_printed = '0' "
                    End If
                End If

                dtd = getData(cmd)

                ' An aggregate query without GROUP BY returns one row even when no bill matches,
                ' so each listed doctor gets a row; null sums are converted by DBToNum.
                If dtd.Rows.Count = 1 Then
                    drd = dtd.Rows(0)
                    newRow = dt.NewRow()
                    newRow.BeginEdit()
                    newRow(0) = doctors(i)
                    newRow(1) = DBFunction.DBToNum(drd(0))
                    newRow(2) = DBFunction.DBToNum(drd(1))
                    newRow(3) = DBFunction.DBToNum(drd(2))
                    newRow(4) = DBFunction.DBToNum(drd(3))
                    ' Due is total minus paid; a total of 150 with 100 paid shows 50.
                    newRow(5) = DBFunction.DBToNum(drd(2)) - DBFunction.DBToNum(drd(3))
                    newRow.EndEdit()
                    dt.Rows.Add(newRow)
                End If
            Next

            If Not coll Is Nothing Then
                For i = 1 To coll.Count
                    'paramaters for this report are smartly set so as to allow for hic & dva bills that doesnt have a staff code
                    'to build as that is:- where staffcode is dva/hic and bill is a dva/hic bill
                    If opr = "BILLDOCTOR" Then
                        cmd = "select sum(subtotal) as subtotal , sum(gst) as gst , sum(total) as total , sum(paid) as paid  from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "'"
                        ' StringToDB here takes extra arguments that the doctors loop above does
                        ' not pass.
                        cmd &= " and staffcode = " & DBFunction.StringToDB(CType(coll(i), StaffDetails).Key, False, True, True)
                        If showout Then
                            cmd &= " and billdetails.amtdue <> 0"
                        ElseIf Showheld Then
                            cmd &= " and billdetails.paid <= 0 and billdetails.bill_printed = '0' "
                        End If
                    Else
                        cmd = "select sum(subtotal) as subtotal , sum(gst) as gst , sum(total) as total , sum(paid) as paid  from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "'"
                        cmd &= " and bill_abn_of = 'S' and staffcode = " & DBFunction.StringToDB(CType(coll(i), StaffDetails).Key, False, True, True)
                        If showout Then
                            cmd &= " and billdetails.amtdue <> 0"
                        ElseIf Showheld Then
                            cmd &= " and billdetails.paid <= 0 and billdetails.bill_printed = '0' "
                        End If
                    End If

                    dtd = getData(cmd)

                    If dtd.Rows.Count = 1 Then
                        drd = dtd.Rows(0)
                        ' Unlike current doctors, a deleted staff member appears only when at
                        ' least one of the sums is above zero; a staff code with only zero or
                        ' negative sums is omitted.
                        If DBFunction.DBToNum(drd(0)) > 0 OrElse DBFunction.DBToNum(drd(1)) > 0 OrElse DBFunction.DBToNum(drd(2)) > 0 OrElse DBFunction.DBToNum(drd(3)) > 0 Then
                            newRow = dt.NewRow()
                            newRow.BeginEdit()
                            newRow(0) = CType(coll(i), StaffDetails).Key
                            newRow(1) = DBFunction.DBToNum(drd(0))
                            newRow(2) = DBFunction.DBToNum(drd(1))
                            newRow(3) = DBFunction.DBToNum(drd(2))
                            newRow(4) = DBFunction.DBToNum(drd(3))
                            newRow(5) = DBFunction.DBToNum(drd(2)) - DBFunction.DBToNum(drd(3))
                            newRow.EndEdit()
                            dt.Rows.Add(newRow)
                        End If
                    End If
                Next
            End If

            If opr = "BILLABN" AndAlso Not hidePrac Then
                ' With exactly one doctor selected, the practice row covers that doctor's bills
                ' with bill_abn_of 'P'; with any other count, it covers every 'P' bill in the
                ' range.
                If doctors.Count = 1 Then
                    cmd = "select sum(subtotal) as subtotal , sum(gst) as gst , sum(total) as total , sum(paid) as paid  from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "'"
                    cmd &= " and bill_abn_of = 'P' and staffcode = " & DBFunction.StringToDB(doctors(1))
                    If showout Then
                        cmd &= " and billdetails.amtdue <> 0"
                    ElseIf Showheld Then
                        cmd &= " and billdetails.paid <= 0 and billdetails.bill_printed = '0' "
                    End If
                Else
                    cmd = "select sum(subtotal) as subtotal , sum(gst) as gst , sum(total) as total , sum(paid) as paid  from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "'"
                    cmd &= " and bill_abn_of = 'P'"
                    If showout Then
                        cmd &= " and billdetails.amtdue <> 0"
                    ElseIf Showheld Then
                        cmd &= " and billdetails.paid <= 0 and billdetails.bill_printed = '0' "
                    End If
                End If

                dtd = getData(cmd)

                If dtd.Rows.Count = 1 Then
                    drd = dtd.Rows(0)

                    newRow = dt.NewRow()
                    newRow.BeginEdit()
                    newRow(0) = "PRACTICE"
                    newRow(1) = DBFunction.DBToNum(drd(0))
                    newRow(2) = DBFunction.DBToNum(drd(1))
                    newRow(3) = DBFunction.DBToNum(drd(2))
                    newRow(4) = DBFunction.DBToNum(drd(3))
                    newRow(5) = DBFunction.DBToNum(drd(2)) - DBFunction.DBToNum(drd(3))
                    newRow.EndEdit()
                    dt.Rows.Add(newRow)
                End If
            End If


        End If


        'Add summary row (none when the table has no columns: no one to report)
        If MakeTotal AndAlso dt.Columns.Count > 0 Then

            ' Adds up columns 1 to 5 of every row already in the table, including the PRACTICE
            ' row, and appends the result as a row with an empty STAFFCODE.
            Dim tcst As Decimal = 0.0
            Dim tcgst As Decimal = 0.0
            Dim tctot As Decimal = 0.0
            Dim tcpaid As Decimal = 0.0
            Dim tcdue As Decimal = 0.0

            Dim trow As DataRow
            For Each trow In dt.Rows
                tcst += DBFunction.DBToNum(trow(1))
                tcgst += DBFunction.DBToNum(trow(2))
                tctot += DBFunction.DBToNum(trow(3))
                tcpaid += DBFunction.DBToNum(trow(4))
                tcdue += DBFunction.DBToNum(trow(5))
            Next

            Dim itrow As DataRow
            itrow = dt.NewRow
            itrow.BeginEdit()
            itrow.Item(0) = ""
            itrow.Item(1) = tcst
            itrow.Item(2) = tcgst
            itrow.Item(3) = tctot
            itrow.Item(4) = tcpaid
            itrow.Item(5) = tcdue
            itrow.EndEdit()
            dt.Rows.Add(itrow)
        End If
        Return dt
    End Function


#End Region

    ''' <summary>
    ''' Summarises unpaid bills per staff code, where total and paid differ. outDays "1" takes bills
    ''' dated on or before outDaysNo days ago: 30 means every unpaid bill at least 30 days old.
    ''' outDays "2" takes bills from startdate up to outDaysNo days ago, and any other value uses
    ''' the given range. Non-admin logins see only their own staff code.
    ''' </summary>
    Public Shared Function getOutstandingSummary(ByVal startdate As Date, ByVal enddate As Date, ByVal outDays As String, ByVal outDaysNo As Integer, Optional ByVal MakeTotal As Boolean = True) As DataTable
        Dim cmd As String
        Dim startD, endD As Date
        If outDays = "1" Then
            'start date now minus outDaysNo, no end date
            startD = Now.AddDays(-outDaysNo)
            startdate = startD
            ' Cleared for the open-ended case; the outDays "1" query does not use enddate.
            enddate = Date.MinValue
        ElseIf outDays = "2" Then
            'end date now minus outDaysNo
            endD = Now.AddDays(-outDaysNo)
            enddate = endD

        Else

            ' These self-assignments leave both dates as passed in.
            startdate = startdate
            enddate = enddate

        End If

        Dim dt As DataTable


        'Outstanding Summary By Doctor
        dt = New DataTable("BILLOSSUMMARY")
        dt.Columns.Add("DOCTOR", Type.GetType("System.String"))
        dt.Columns.Add("AMOUNT", Type.GetType("System.Decimal"))
        dt.Columns.Add("PAID", Type.GetType("System.Decimal"))
        dt.Columns.Add("DUE", Type.GetType("System.Decimal"))

        Dim tcamt, tcpaid, tcdue As Decimal
        tcamt = 0.0
        tcpaid = 0.0
        tcdue = 0.0

        If outDays = "1" Then
            If mv_login.isAdmin Then
                ' The result columns are read by position when copied below: staff code, total,
                ' paid, amount due.
                cmd = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where billdate <= '" & startdate.ToString("MM\/dd\/yyyy") & "' AND TOTAL <> PAID GROUP BY  STAFFCODE"
            Else
                cmd = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where billdate <= '" & startdate.ToString("MM\/dd\/yyyy") & "' AND TOTAL <> PAID AND STAFFCODE = " & DBFunction.StringToDB(mv_staff.Key, False, True, True) & " GROUP BY  STAFFCODE"
            End If
        ElseIf outDays = "2" Then
            If mv_login.isAdmin Then
                cmd = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "' AND TOTAL <> PAID GROUP BY  STAFFCODE"
            Else
                cmd = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' and billdate <= '" & enddate.ToString("MM\/dd\/yyyy") & "' AND TOTAL <> PAID AND STAFFCODE = " & DBFunction.StringToDB(mv_staff.Key, False, True, True) & " GROUP BY  STAFFCODE"
            End If
        Else
            If mv_login.isAdmin Then
                cmd = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' AND BILLDATE <= '" & enddate.ToString("MM\/dd\/yyyy") & "' AND TOTAL <> PAID GROUP BY  STAFFCODE"
            Else
                cmd = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where billdate >= '" & startdate.ToString("MM\/dd\/yyyy") & "' AND BILLDATE <= '" & enddate.ToString("MM\/dd\/yyyy") & "' AND TOTAL <> PAID AND STAFFCODE = " & DBFunction.StringToDB(mv_staff.Key, False, True, True) & " GROUP BY  STAFFCODE"
            End If
        End If

        Dim tdt As DataTable = getData(cmd)

        Dim dr As DataRow

        ' Totals are accumulated from the converted values in the new rows, so they match the
        ' figures shown.
        For Each dr In tdt.Rows
            Dim r As DataRow = dt.NewRow()
            r.BeginEdit()
            r(0) = dr(0)
            r(1) = DBFunction.DBToNum(dr(1))
            r(2) = DBFunction.DBToNum(dr(2))
            r(3) = DBFunction.DBToNum(dr(3))
            r.EndEdit()
            dt.Rows.Add(r)

            tcamt = tcamt + CDec(r(1))
            tcpaid = tcpaid + CDec(r(2))
            tcdue = tcdue + CDec(r(3))
        Next

        'Add summary row
        If MakeTotal Then
            Dim itrow As DataRow
            itrow = dt.NewRow
            itrow.BeginEdit()
            itrow.Item(0) = ""
            itrow.Item(1) = tcamt
            itrow.Item(2) = tcpaid
            itrow.Item(3) = tcdue
            itrow.EndEdit()
            dt.Rows.Add(itrow)
        End If


        Return dt
    End Function

    ''' <summary>
    ''' Per-staff outstanding amounts for bills addressed to one payer ID, excluding indicator A.
    ''' The summed values pass through DBToSng before being added into the Decimal totals.
    ''' </summary>
    Public Shared Function getPatientOutsSumm(ByVal pid As Integer, Optional ByVal MakeTotal As Boolean = True) As DataTable
        Dim cmd As String
        Dim dt As New DataTable("BILLOSPATSUMMARY")
        dt.Columns.Add("DOCTOR", Type.GetType("System.String"))
        dt.Columns.Add("AMOUNT", Type.GetType("System.Decimal"))
        dt.Columns.Add("PAID", Type.GetType("System.Decimal"))
        dt.Columns.Add("DUE", Type.GetType("System.Decimal"))

        Dim tcamt, tcpaid, tcdue As Decimal
        tcamt = 0.0
        tcpaid = 0.0
        tcdue = 0.0


        ' pid is matched against BILLTOID, the billed-to party, not the patient the bill is for.
        cmd = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where BILLTOID = " & pid & " AND BILLINDFAMAGENCY <> 'A' AND TOTAL <> PAID GROUP BY  STAFFCODE"

        Dim tdt As DataTable = getData(cmd)

        Dim dr As DataRow

        For Each dr In tdt.Rows
            Dim r As DataRow = dt.NewRow()
            r.BeginEdit()
            r(0) = dr(0)
            r(1) = DBFunction.DBToNum(dr(1))
            r(2) = DBFunction.DBToNum(dr(2))
            r(3) = DBFunction.DBToNum(dr(3))
            r.EndEdit()
            dt.Rows.Add(r)

            tcamt = tcamt + DBFunction.DBToSng(r(1), True)
            tcpaid = tcpaid + DBFunction.DBToSng(r(2), True)
            tcdue = tcdue + DBFunction.DBToSng(r(3), True)
        Next

        'Add summary row
        If MakeTotal Then
            Dim itrow As DataRow
            itrow = dt.NewRow
            itrow.BeginEdit()
            itrow.Item(0) = ""
            itrow.Item(1) = tcamt
            itrow.Item(2) = tcpaid
            itrow.Item(3) = tcdue
            itrow.EndEdit()
            dt.Rows.Add(itrow)
        End If

        Return dt
    End Function


    ''' <summary>
    ''' As getPatientOutsSumm, but covering bills addressed to any patient in the same family as
    ''' pid. When the patient cannot be loaded, the returned table has no columns and no rows.
    ''' </summary>
    Public Shared Function getPatientFamOutsSumm(ByVal pid As Integer, Optional ByVal MakeTotal As Boolean = True) As DataTable
        Dim dt As New DataTable("BILLOSPATFAMSUMMARY")
        Dim pdet As Patient = PatientFactory.getPatientById(pid, False)
        'PRIVACY CHANGE NO LONGER sHOW NON CLINIC FAMILY
        If Not pdet Is Nothing Then
            dt.Columns.Add("DOCTOR", Type.GetType("System.String"))
            dt.Columns.Add("AMOUNT", Type.GetType("System.Decimal"))
            dt.Columns.Add("PAID", Type.GetType("System.Decimal"))
            dt.Columns.Add("DUE", Type.GetType("System.Decimal"))

            Dim tcamt, tcpaid, tcdue As Decimal
            tcamt = 0.0
            tcpaid = 0.0
            tcdue = 0.0

            ' The family is resolved in the database via PATIENT.FAMILY_ID, so the set of members
            ' is taken at query time.
            Dim cmd As String = "select STAFFCODE, sum(TOTAL), sum(PAID), sum(AMTDUE) from billdetails where BILLTOID IN (SELECT PATIENT.PATIENT_ID FROM PATIENT WHERE PATIENT.FAMILY_ID = " & pdet.FamilyID & ") AND BILLINDFAMAGENCY <> 'A' AND TOTAL <> PAID GROUP BY  STAFFCODE"

            Dim tdt As DataTable = getData(cmd)

            Dim dr As DataRow

            For Each dr In tdt.Rows
                Dim r As DataRow = dt.NewRow()
                r.BeginEdit()
                r(0) = dr(0)
                r(1) = DBFunction.DBToNum(dr(1))
                r(2) = DBFunction.DBToNum(dr(2))
                r(3) = DBFunction.DBToNum(dr(3))
                r.EndEdit()
                dt.Rows.Add(r)

                tcamt = tcamt + DBFunction.DBToSng(r(1), True)
                tcpaid = tcpaid + DBFunction.DBToSng(r(2), True)
                tcdue = tcdue + DBFunction.DBToSng(r(3), True)
            Next

            'Add summary row
            If MakeTotal Then
                Dim itrow As DataRow
                itrow = dt.NewRow
                itrow.BeginEdit()
                itrow.Item(0) = ""
                itrow.Item(1) = tcamt
                itrow.Item(2) = tcpaid
                itrow.Item(3) = tcdue
                itrow.EndEdit()
                dt.Rows.Add(itrow)
            End If
        End If
        Return dt
    End Function

    ''' <summary>
    ''' Sets the printed flag on one bill using its own borrowed handler. Zero and negative IDs are
    ''' rejected before any database work.
    ''' </summary>
    Public Shared Sub MarkPrinted(ByVal billid As Integer)

        If billid <= 0 Then Throw New Exception("BillID cannot be negative")
        Dim cmd As String = "update bill set bill_printed = {0} where bill_id = {1}"
        cmd = String.Format(cmd, DBFunction.BoolToDB(True), billid)

        Dim mc As IDBHandler = Nothing
        Try
            mc = DBPoolHandlerFactory.GetInstance().getNewHandler
            mc.executeCmd(cmd)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, True)
            System.Diagnostics.Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BillDBLayer MarkPrinted: Query: " & cmd & vbCrLf & ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Bills where the patient is the one billed for, loaded without service lines.
    ''' </summary>
    Public Shared Function getBillsByPatientID(ByVal patID As Integer) As HList(Of Voucher)
        Dim q As String = "select * from bill where "
        q = q & " BILL_PATIENT_ID =" & DBFunction.IntToDB(patID)

        Return GetCollection(q)
    End Function

    ''' <summary>
    ''' Outstanding patient bills for a whole family: total above zero, not replaced by a newer
    ''' bill, not cancelled, none of the H, A, B, D or L indicators, and at least one service line
    ''' paid below its total. Each voucher is loaded with its lines.
    ''' </summary>
    Public Shared Function getOSVouchersbyFamilyID(ByVal famID As Integer) As HList(Of Voucher)
        Dim q As String = DBFunction.baseBillQry
        q &= " bill.BILL_TOTAL > 0 and bill.BILL_NEWBILLID is null and bill.BILL_CANCELBILLID is null and "
        q = q & "BILL_IND_FAMILY_AGENCY <> 'H' and BILL_IND_FAMILY_AGENCY <> 'A'  and BILL_IND_FAMILY_AGENCY <> 'B'  and BILL_IND_FAMILY_AGENCY <> 'D' and BILL_IND_FAMILY_AGENCY <> 'L' and BILL_PATIENT_ID in (select patient_id from patient where family_id =" & DBFunction.IntToDB(famID) & ") AND "
        q = q & "BILL_ID IN "
        q = q & "(SELECT DISTINCT BILL_ID "
        q = q & "FROM SERVICE_BILL_ITEM "
        q = q & "WHERE BILL_ITEM_PAID_AMOUNT<BILL_ITEM_TOTAL)"
        Return GetCollectionRecur(q)
    End Function

    Public Shared Function getOSVouchersbyAgencyID(ByVal agnId As Integer) As HList(Of Voucher)
        Dim q As String = DBFunction.baseBillQry
        q &= " bill.BILL_TOTAL > 0 and bill.BILL_NEWBILLID is null and bill.BILL_CANCELBILLID is null and "
        ' Agency bills for one agency ID that are still open: indicator A and BILL_PAID neither
        ' 'F' nor 'W'.
        q = q & " BILL_TO_ID = " & agnId & " " & _
                "AND BILL_IND_FAMILY_AGENCY='A' " & _
                "AND BILL_PAID <> 'F' " & _
                "AND BILL_PAID <> 'W'"
        Return GetCollectionRecur(q)
    End Function

    Public Shared Function getOSVouchersHIC() As HList(Of Voucher)
        Dim q As String = DBFunction.baseBillQry
        q &= " bill.BILL_TOTAL > 0 and bill.BILL_NEWBILLID is null and bill.BILL_CANCELBILLID is null and "
        ' Covers H, B, D and L bills not marked 'F' or 'H' in BILL_PAID, and only those dated
        ' before the fixed cutoff in the query.
        q = q & " (BILL_IND_FAMILY_AGENCY='H' or BILL_IND_FAMILY_AGENCY='B' or BILL_IND_FAMILY_AGENCY='D' or BILL_IND_FAMILY_AGENCY = 'L') " & _
                "AND BILL_PAID <> 'F' " & _
                "and BILL_PAID <> 'H' " & _
                "and BILL_DATE < '2005-12-07' "
        Return GetCollectionRecur(q)
    End Function


    ''' <summary>
    ''' Same outstanding rules as the family version, limited to one patient.
    ''' </summary>
    Public Shared Function getOSbyPatientID(ByVal patID As Integer) As HList(Of Voucher)
        Dim q As String = DBFunction.baseBillQry
        q &= " bill.BILL_TOTAL > 0 and bill.BILL_NEWBILLID is null and bill.BILL_CANCELBILLID is null and "
        q = q & "BILL_IND_FAMILY_AGENCY <> 'H' and BILL_IND_FAMILY_AGENCY <> 'A'  and BILL_IND_FAMILY_AGENCY <> 'B'  and BILL_IND_FAMILY_AGENCY <> 'D' and BILL_IND_FAMILY_AGENCY <> 'L' and BILL_PATIENT_ID=" & DBFunction.IntToDB(patID) & " AND "
        q = q & "BILL_ID IN "
        q = q & "(SELECT DISTINCT BILL_ID "
        q = q & "FROM SERVICE_BILL_ITEM "
        q = q & "WHERE BILL_ITEM_PAID_AMOUNT<BILL_ITEM_TOTAL)"
        Return GetCollectionRecur(q)
    End Function
    ''' <summary>
    ''' Delegates the write-off to the BILL_WRITEOFF procedure with the voucher's ID. On failure the
    ''' Catch frees the handler and clears mc, so the Finally call then passes Nothing.
    ''' </summary>
    Public Shared Sub setAsWriteOff(ByVal mBill As Voucher)
        Dim mc As IDBHandler

        Dim mSQL As String = "execute procedure BILL_WRITEOFF("
        mSQL = mSQL & mBill.ID
        mSQL = mSQL & ")"

        Try
            mc = DBPoolHandlerFactory.GetInstance().getNewHandler
            mc.executeCmd(mSQL)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, False)
            mc = Nothing
            System.Diagnostics.Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BillDBLayer:getBillsByPaymentId: " & e.Message)
            Throw (e)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, False)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels a bill unless it already has any payment row. A paid bill shows an information
    ''' message box and returns False without touching the database further. Otherwise
    ''' BILL_DUPLIC_NEGV is called with the bill ID and edit reason, and the result is True when its
    ''' error column is 0. If the procedure returns no row, errBit stays 0 and the result is True.
    ''' </summary>
    Public Shared Function CancelBill(ByVal b As Voucher) As Boolean
        Dim dupBillID As Integer
        Dim cancelID As String
        Dim cansql As String
        Dim paysql As String
        Dim dupdate As Date
        Dim errBit As Integer
        Dim mc As IDBHandler
        Dim hasPaid As Boolean = False
        paysql = "select * from payment where BILL_ID = " & b.ID
        cansql = String.Format("select * from BILL_DUPLIC_NEGV({0},{1})", DBFunction.StringToDB(CInt(b.ID), False, True, True), DBFunction.StringToDB(b.EditReason, False, True, True))
        Try
            mc = DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim r As IDataReader = mc.executeQry(paysql)
            If r.Read Then
                hasPaid = True
                errBit = 1

                ' A message box is shown from inside the data call, so the caller's thread waits
                ' for the user before the reader is closed.
                MsgBox("Paid bill cannot be canceled", MsgBoxStyle.Information, "Cannot cancel bill")
            End If
            r.Close()
            If Not hasPaid Then
                r = mc.executeQry(cansql)
                If r.Read Then
                    ' The duplicate ID, cancel ID and date are read from the procedure result, but
                    ' only errBit affects the return value.
                    dupBillID = DBFunction.DBToInt(r(0), False)
                    cancelID = DBFunction.DBToInt(r(1), False)
                    errBit = DBFunction.DBToInt(r(2), False)
                    dupdate = DBFunction.DBToDate(r(3))
                End If
            End If

        Catch e As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, False)
            mc = Nothing
            System.Diagnostics.Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "BillDBLayer:CancelBill " & e.Message)
            Throw (e)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(mc, False)
        End Try

        Return errBit = 0
    End Function

    ''' <summary>
    ''' Describes the BILL columns the generic search screen can filter and show. Each Field pairs a
    ''' database column with header and display text, a value type that drives condition formatting,
    ''' and table and XML names. With getChildren, six related tables are added as child relations
    ''' joined through matching key columns.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim al As New SearchObject.Fields
        Dim f As SearchObject.Field

        f = New SearchObject.Field
        f.DBFieldName = InvoiceNo
        f.DefaultHeaderName = "Invoice No"
        f.DisplayName = "Invoice No"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = InvoiceNo
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_AGENCY_NAME"
        f.DefaultHeaderName = "Agency Name"
        f.DisplayName = "Agency Name"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_AGENCY_NAME"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_AGENCY_ORDER_NO"
        f.DefaultHeaderName = "Agency Order No"
        f.DisplayName = "Agency Order No"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_AGENCY_ORDER_NO"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = BillDate
        f.DefaultHeaderName = "Date"
        f.DisplayName = "Date"
        f.FieldType = SearchObject.FieldType.Date
        f.TableName = TABLE_NAME
        f.XmlName = BillDate
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = DateOfService
        f.DefaultHeaderName = "Date of Serv"
        f.DisplayName = "Date of Srv"
        f.FieldType = SearchObject.FieldType.Date
        f.TableName = TABLE_NAME
        f.XmlName = DateOfService
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_AMOUNT"
        f.DefaultHeaderName = "Amount"
        f.DisplayName = "Amount"
        f.FieldType = SearchObject.FieldType.Number
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_AMOUNT"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_DISCOUNT"
        f.DefaultHeaderName = "Discount"
        f.DisplayName = "Discount"
        f.FieldType = SearchObject.FieldType.Number
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_DISCOUNT"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_GST"
        f.DefaultHeaderName = "GST"
        f.DisplayName = "GST"
        f.FieldType = SearchObject.FieldType.Number
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_GST"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_SUBTOTAL"
        f.DefaultHeaderName = "Sub Total"
        f.DisplayName = "Sub Total"
        f.FieldType = SearchObject.FieldType.Number
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_SUBTOTAL"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TOTAL"
        f.DefaultHeaderName = "Total"
        f.DisplayName = "Total"
        f.FieldType = SearchObject.FieldType.Number
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TOTAL"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_DETAILS"
        f.DefaultHeaderName = "Details"
        f.DisplayName = "Details"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_DETAILS"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        ' The printed flag is presented as "Status" through the BillHeld enum formatter, and its
        ' XmlName is BILL_STATUS rather than the column name.
        f = New SearchObject.Field
        f.DBFieldName = "BILL_PRINTED"
        f.DefaultHeaderName = "Bill Status"
        f.DisplayName = "Status"
        f.FieldType = SearchObject.FieldType.EnumField
        f.EnumFormatter = New BillHeld
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_STATUS"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_ABN_VALUE"
        f.DefaultHeaderName = "ABN"
        f.DisplayName = "ABN"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_ABN_VALUE"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_PAID_AMOUNT"
        f.DefaultHeaderName = "Paid Amount"
        f.DisplayName = "Paid Amount"
        f.FieldType = SearchObject.FieldType.Number
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_PAID_AMOUNT"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_TITLE"
        f.DefaultHeaderName = "Bill To Title"
        f.DisplayName = "Bill To Title"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_TITLE"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_LNAME"
        f.DefaultHeaderName = "Bill To Last Name"
        f.DisplayName = "Bill To Last Name"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_LNAME"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_FNAME"
        f.DefaultHeaderName = "Bill To First Name"
        f.DisplayName = "Bill To First Name"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_FNAME"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_MI"
        f.DefaultHeaderName = "Bill To MI"
        f.DisplayName = "Bill To MI"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_MI"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_ADDRESS1"
        f.DefaultHeaderName = "Bill To Address1"
        f.DisplayName = "Bill To Address1"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_ADDRESS1"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_ADDRESS2"
        f.DefaultHeaderName = "Bill To Address2"
        f.DisplayName = "Bill To Address2"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_ADDRESS2"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_SUBURB"
        f.DefaultHeaderName = "Bill To Suburb"
        f.DisplayName = "Bill To Suburb"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_SUBURB"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_PCODE"
        f.DefaultHeaderName = "Bill To Post Code"
        f.DisplayName = "Bill To Post Code"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_PCODE"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_STATE"
        f.DefaultHeaderName = "Bill To State"
        f.DisplayName = "Bill To State"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_STATE"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_TO_COUNTRY"
        f.DefaultHeaderName = "Bill To Country"
        f.DisplayName = "Bill To Country"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_TO_COUNTRY"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_TITLE"
        f.DefaultHeaderName = "Bill For Title"
        f.DisplayName = "Bill For Title"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_TITLE"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = PatientFamilyName
        f.DefaultHeaderName = "Bill For Last Name"
        f.DisplayName = "Bill For Last Name"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = PatientFamilyName
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = PatientFirstName
        f.DefaultHeaderName = "Bill For First Name"
        f.DisplayName = "Bill For First Name"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = PatientFirstName
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_MI"
        f.DefaultHeaderName = "Bill For MI"
        f.DisplayName = "Bill For MI"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_MI"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_ADDRESS1"
        f.DefaultHeaderName = "Bill For Address1"
        f.DisplayName = "Bill For Address1"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_ADDRESS1"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_ADDRESS2"
        f.DefaultHeaderName = "Bill For Address2"
        f.DisplayName = "Bill For Address2"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_ADDRESS2"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_SUBURB"
        f.DefaultHeaderName = "Bill For Suburb"
        f.DisplayName = "Bill For Suburb"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_SUBURB"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_PCODE"
        f.DefaultHeaderName = "Bill For Post Code"
        f.DisplayName = "Bill For Post Code"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_PCODE"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_STATE"
        f.DefaultHeaderName = "Bill For State"
        f.DisplayName = "Bill For State"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_STATE"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "BILL_FOR_COUNTRY"
        f.DefaultHeaderName = "Bill For Country"
        f.DisplayName = "Bill For Country"
        f.FieldType = SearchObject.FieldType.Text
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_FOR_COUNTRY"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        ' Each child's MyJoinFields and RelJoinFields pair up by position. Doctor and Drawn By
        ' both join STAFF, through different bill columns, and are told apart by RelationName.
        ' Each child's own field list comes from a throwaway instance of that type.
        If getChildren Then
            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DefaultHeaderName = "Doctor"
            f.DisplayName = "Doctor"
            f.RelationName = "BillDoctor"
            f.FieldType = SearchObject.FieldType.Child
            f.SubItemType = SearchObject.SubItemType.One_To_One
            f.TableName = "STAFF"
            f.XmlName = "DOCTOR"
            f.XmlTableName = TABLE_NAME
            f.MyJoinFields = New String() {"bill_doctor_id"}
            f.RelJoinFields = New String() {"staff_id"}
            f.SearchableObject = CType(New Staff, SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Staff))
            al.Add(f)

            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DefaultHeaderName = "Payment"
            f.DisplayName = "Payment"
            f.RelationName = "BillPayment"
            f.FieldType = SearchObject.FieldType.Child
            f.SubItemType = SearchObject.SubItemType.One_To_Many
            f.TableName = "PAYMENT"
            f.XmlName = "BillPayment"
            f.XmlTableName = TABLE_NAME
            f.MyJoinFields = New String() {"bill_id"}
            f.RelJoinFields = New String() {"bill_id"}
            f.SearchableObject = CType(New Payment, SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Payment))
            al.Add(f)

            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DefaultHeaderName = "Appointment"
            f.DisplayName = "Appointment"
            f.FieldType = SearchObject.FieldType.Child
            f.SubItemType = SearchObject.SubItemType.One_To_One
            f.TableName = "APPOINTMENT"
            f.RelationName = "APPOINTMENT"
            f.XmlName = "APPOINTMENT"
            f.XmlTableName = TABLE_NAME
            f.MyJoinFields = New String() {"appointment_id"}
            f.RelJoinFields = New String() {"appointment_id"}
            f.SearchableObject = CType(New Appointment, SearchObject.ISearchableObjectProvider).getSearchableObject(New Appointment().GetType)
            al.Add(f)

            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DefaultHeaderName = "Patient For"
            f.DisplayName = "Patient For"
            f.RelationName = "PatientFor"
            f.FieldType = SearchObject.FieldType.Child
            f.SubItemType = SearchObject.SubItemType.One_To_One
            f.TableName = "PATIENT"
            f.XmlName = "PATIENTFOR"
            f.XmlTableName = TABLE_NAME
            f.MyJoinFields = New String() {"bill_patient_id"}
            f.RelJoinFields = New String() {"patient_id"}
            f.SearchableObject = CType(New Patient, SearchObject.ISearchableObjectProvider).getSearchableObject(New Patient().GetType)
            al.Add(f)

            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DefaultHeaderName = "Drawn By"
            f.DisplayName = "Drawn By"
            f.RelationName = "BillStaff"
            f.FieldType = SearchObject.FieldType.Child
            f.SubItemType = SearchObject.SubItemType.One_To_One
            f.TableName = "STAFF"
            f.XmlName = "BILLSTAFF"
            f.XmlTableName = TABLE_NAME
            f.MyJoinFields = New String() {"bill_drawn_by_id"}
            f.RelJoinFields = New String() {"staff_id"}
            f.SearchableObject = CType(New Staff, SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(Staff))
            al.Add(f)

            f = New SearchObject.Field
            f.DBFieldName = ""
            f.DefaultHeaderName = "Service Item"
            f.DisplayName = "Service Item"
            f.RelationName = "ServiceItem"
            f.FieldType = SearchObject.FieldType.Child
            f.SubItemType = SearchObject.SubItemType.One_To_Many
            f.TableName = "SERVICE_BILL_ITEM"
            f.XmlName = "SERVICEITEM"
            f.XmlTableName = TABLE_NAME
            f.MyJoinFields = New String() {"bill_id"}
            f.RelJoinFields = New String() {"bill_id"}
            f.SearchableObject = CType(New VoucherService, SearchObject.ISearchableObjectProvider).getSearchableObject(GetType(VoucherService))
            al.Add(f)
        End If

        Return al

    End Function
    ''' <summary>
    ''' The key used by the search layer to identify a bill row is the single integer column
    ''' BILL_ID.
    ''' </summary>
    Private Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim al As New SearchObject.Fields
        Dim f As SearchObject.Field

        f = New SearchObject.Field
        f.DBFieldName = "BILL_ID"
        f.DefaultHeaderName = ""
        f.FieldType = SearchObject.FieldType.Integer
        f.TableName = TABLE_NAME
        f.XmlName = "BILL_ID"
        f.XmlTableName = TABLE_NAME
        al.Add(f)

        Return al
    End Function


#Region "Methods to Support SearchableObject"

    ''' <summary>
    ''' Every searchable field can also be selected for output, with the same child relations.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator
        Return dsc.GetDataSet(rpt)
    End Function

    ''' <summary>
    ''' Renders one search condition as "column operator value", formatting the value by field type.
    ''' Enum, child and any other unlisted types fall through, and the function returns Nothing.
    ''' </summary>
    Private Function getDbString(ByVal sc As SearchObject.SearchCondition)
        Select Case sc.Field.FieldType
            Case SearchObject.FieldType.Text
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & DBFunction.StringToDB(sc.Value1)
            Case SearchObject.FieldType.Date
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & DBFunction.DateToDB(CType(sc.Value1, Date))
            Case SearchObject.FieldType.Time
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & DBFunction.TimeToDB(CType(sc.Value1, Date))
            Case SearchObject.FieldType.Integer, SearchObject.FieldType.Number
                Return sc.Field.DBFieldName & " " & sc.Operator.ToString & " " & sc.Value1
        End Select
    End Function

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Bill"
        End Get
    End Property

    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return TABLE_NAME
        End Get
    End Property

    ''' <summary>
    ''' Starts from the key fields and adds the doctor, appointment and patient ID columns, the join
    ''' keys of the Doctor, Appointment and Patient For relations. Payment and Service Item join on
    ''' BILL_ID, which the key already supplies.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim mf As SearchObject.Fields = getPkFields()
        Dim f As SearchObject.Field

        f = New SearchObject.Field
        f.DBFieldName = "bill_doctor_id"
        f.DisplayName = ""
        f.FieldType = SearchObject.FieldType.Integer
        f.TableName = TABLE_NAME
        f.DefaultHeaderName = ""
        f.XmlName = DoctorID
        f.XmlTableName = TABLE_NAME
        mf.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "appointment_id"
        f.DisplayName = ""
        f.FieldType = SearchObject.FieldType.Integer
        f.TableName = TABLE_NAME
        f.DefaultHeaderName = ""
        f.XmlName = "APPOINTMENT_ID"
        f.XmlTableName = TABLE_NAME
        mf.Add(f)

        f = New SearchObject.Field
        f.DBFieldName = "bill_patient_id"
        f.DisplayName = ""
        f.FieldType = SearchObject.FieldType.Integer
        f.TableName = TABLE_NAME
        f.DefaultHeaderName = ""
        f.XmlName = "BILL_PATIENT_ID"
        f.XmlTableName = TABLE_NAME
        mf.Add(f)

        Return mf
    End Function
    ''' <summary>
    ''' Delegates to DataSetCreator, passing this object's table name so conditions are built
    ''' against BILL.
    ''' </summary>
    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond

        Dim dsc As New DataSetCreator
        Return dsc.getWhereCond(rpt, TableName)

    End Function

    ''' <summary>
    ''' Tells the search layer that rows described here correspond to Voucher objects.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Voucher)
        End Get
    End Property

#End Region

End Class
