Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.odbc
Imports System.Data.SqlClient
Imports GPC.Patient
Imports GPC.SMShared
Imports clsUtil
Imports AllDataObjects.tracker
Imports AllDataObjects.Reviews
Imports SearchObject


Public Class AllergyDBLayer
    Implements ISearchableObject








    ''' <summary>
    ''' Saves every allergy in the collection through one pooled handler, so all of them share one
    ''' connection. The collection's dirty flag is cleared only after every item is written. Any
    ''' failure stops the loop, returns the handler with the flag set to True, and rethrows, so the
    ''' collection stays dirty.
    ''' </summary>
    Public Shared Sub save(ByVal vall As Allergies)
        Dim hdlr As IDBHandler
        Dim v As Allergy



        hdlr = DBPoolHandlerFactory.getInstance.getNewHandler()

        Try
            For Each v In vall
                save(v, hdlr)
            Next

            ' Each item has already cleared its own flags in the private save; this clears the
            ' collection-level flag.
            vall.clearDirty()

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Saves a single allergy on its own pooled handler. It frees the handler with False on success
    ''' and True on any exception, which is then rethrown.
    ''' </summary>
    Public Shared Sub save(ByVal vallergy As Allergy)
        Dim hdlr As IDBHandler


        hdlr = DBPoolHandlerFactory.getInstance.getNewHandler()

        Try
            save(vallergy, hdlr)

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Builds one stored-procedure call by string concatenation and runs it on the caller's
    ''' handler. The handler is neither acquired nor freed here. The argument order must match the
    ''' procedure's parameter list. An update starts with the ID, for example "execute procedure
    ''' allergy_update(7," followed by the patient ID and the remaining fields. An insert omits the
    ''' ID and reads it back from the first column of the result.
    ''' </summary>
    Private Shared Sub save(ByVal vallergy As Allergy, ByVal hdlr As HWSCommon.IDBHandler)
        Dim rdr As IDataReader
        Dim qry As String
        Dim sqry As String = "select * from allergy_insert("
        Dim uqry As String = "execute procedure allergy_update("


        ' IsNew picks both the statement text and, below, whether a result row is read.
        If vallergy.IsNew Then
            qry = sqry
        Else
            qry = uqry & vallergy.ID & ","
        End If

        qry &= DBFunction.IntToDB(vallergy.PatientID) & ","
        qry &= DBFunction.StringToDB(vallergy.AllergyName) & ","
        ' Type is stored as a one-letter code. SubstanceClass gives 'S' and Molecule gives 'M'.
        ' Every other value, ProductLine included, is written as 'P'.
        Select Case vallergy.Type
            Case AllergyType.SubstanceClass
                qry &= "'S',"
            Case AllergyType.Molecule
                qry &= "'M',"
            Case Else
                qry &= "'P',"
        End Select
        qry &= DBFunction.StringToDB(vallergy.Reaction) & ","
        qry &= DBFunction.StringToDB(vallergy.Notes) & ","
        qry &= DBFunction.StringToDB(vallergy.Warnings) & ","
        qry &= DBFunction.BoolToDB(vallergy.Active) & ","
        qry &= DBFunction.StringToDB(vallergy.AllergyRef) & ","
        qry &= DBFunction.BoolToDB(vallergy.NonDrug) & ","
        ' AppointmentID goes through the nullable converter, so an empty appointment reaches the
        ' procedure as a null argument.
        qry &= FBDBFunction.IntNullToDB(vallergy.AppointmentID) & ","
        qry &= DBFunction.StringToDB(vallergy.AllergyCode)

        qry &= ")"

        ' An update returns no row and runs as a command. An insert is a selectable procedure
        ' whose first column holds the new ALLERGY_ID.
        If (Not vallergy.IsNew) Then
            hdlr.executeCmd(qry)
        Else
            rdr = hdlr.executeQry(qry)
            If (rdr.Read()) Then
                ' If the insert returns no row, setId is not called and the object keeps its
                ' previous ID.
                vallergy.setId(rdr.Item(0))
            End If
        End If
        ' Clearing both flags makes any later save of this object take the update path with the
        ' stored ID.
        vallergy.clearDirty()
        vallergy.clearNew()


    End Sub

    ''' <summary>
    ''' Deletes by primary key only. The ID is formatted straight into the statement, so an allergy
    ''' that was never saved is sent with whatever ID it currently holds.
    ''' </summary>
    Public Shared Sub Delete(ByVal vallergy As Allergy)
        Dim qry As String
        Dim hdlr As IDBHandler
        qry = "delete from allergy where allergy_id={0}"
        hdlr = DBPoolHandlerFactory.getInstance.getNewHandler

        Try
            qry = String.Format(qry, vallergy.ID)
            hdlr.executeCmd(qry)

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads all allergy rows for one patient. When a collection is passed in, it is emptied and
    ''' refilled in place, and the same instance is returned. Otherwise a new collection is created.
    ''' A patient with no rows yields an empty collection.
    ''' </summary>
    Public Shared Function getByPatientID(ByVal id As Integer, Optional ByVal vallergies As Allergies = Nothing) As Allergies
        Dim qry As String
        Dim rdr As IDataReader
        Dim hdlr As IDBHandler
        Dim vall As Allergies

        If (vallergies Is Nothing) Then
            vall = New Allergies
        Else
            vall = vallergies
        End If

        vall.clear()

        qry = "select * from {0} where patient_id = {1}"
        qry = String.Format(qry, "ALLERGY", id)

        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler()
            rdr = hdlr.executeQry(qry)

            While rdr.Read()
                ' addNew creates the item inside the collection, and populateAllergy then fills it
                ' and marks it as existing and clean.
                populateAllergy(vall.addNew(), rdr)
            End While
            ' The items were just added, so the collection is marked unmodified after loading.
            vall.clearDirty()

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            ' Unlike the save methods, the handler is freed with False on both the success and the
            ' failure path.
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
            Throw ex
        End Try

        Return vall
    End Function

    ''' <summary>
    ''' Returns the allergy with the given primary key. If no row matches, vall is never assigned
    ''' and the function returns Nothing, so callers must check for it.
    ''' </summary>
    Public Shared Function getByID(ByVal id As Integer) As Allergy
        Dim qry As String
        Dim rdr As IDataReader
        Dim hdlr As IDBHandler
        Dim vall As Allergy

        qry = "select * from {0} where ALLERGY_ID = {1}"
        qry = String.Format(qry, "ALLERGY", id)

        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler()
            rdr = hdlr.executeQry(qry)

            If rdr.Read() Then
                vall = New Allergy
                populateAllergy(vall, rdr)
            End If

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
            Throw ex
        End Try

        Return vall
    End Function

    ''' <summary>
    ''' Copies one reader row into an allergy between BeginEdit and EndEdit. It then clears the
    ''' dirty and new flags, so the object counts as an unmodified, already-stored record. Callers
    ''' must have called Read on the reader first.
    ''' </summary>
    Private Shared Sub populateAllergy(ByVal vallergy As Allergy, ByVal reader As IDataReader)
        Dim [type] As String

        vallergy.BeginEdit()

        vallergy.setId(DBFunction.DBToInt(reader, "ALLERGY_ID"))
        vallergy.setPatientId(DBFunction.DBToInt(reader, "PATIENT_ID"))
        vallergy.AllergyName = DBFunction.DBtoString(reader("ALLERGY_NAME"))
        [type] = DBFunction.DBtoString(reader("ALLERGY_TYPE"))
        ' The letter codes are the reverse of the mapping in save. Any other stored code leaves
        ' Type at whatever value the object already had.
        If [type] = "S" Then
            vallergy.Type = AllergyType.SubstanceClass
        ElseIf [type] = "M" Then
            vallergy.Type = AllergyType.Molecule
        ElseIf [type] = "P" Then
            vallergy.Type = AllergyType.ProductLine
        End If
        vallergy.Reaction = DBFunction.DBtoString(reader("ALLERGY_REACTION"))
        vallergy.Notes = DBFunction.DBtoString(reader("ALLERGY_NOTES"))
        vallergy.Warnings = DBFunction.DBtoString(reader("ALLERGY_WARNINGS"))
        vallergy.Active = DBFunction.DBToBool(reader("ALLERGY_IS_ACTIVE"))
        vallergy.AllergyRef = DBFunction.DBtoString(reader("ALLERGY_REFERENCE"))
        ' ALLERGY_OLD is read into the text-only flag, and ALLERGY_DATE_ADDED into DateAdded.
        ' Neither column is passed back by save.
        vallergy.setTextOnly(DBFunction.DBToBool(reader("ALLERGY_OLD")))
        vallergy.NonDrug = DBFunction.DBToBool(reader("ALLERGY_NON_DRUG"))
        vallergy.AppointmentID = FBDBFunction.DBToNullInt(reader, "APPOINTMENT_ID")
        vallergy.DateAdded = FBDBFunction.DBToNullDate(reader("ALLERGY_DATE_ADDED"))
        vallergy.AllergyCode = DBFunction.DBtoString(reader("ALLERGY_CODE"))

        vallergy.clearDirty()
        vallergy.clearNew()
        vallergy.EndEdit()
    End Sub


    ''' <summary>
    ''' The key is the single ALLERGY_ID field, in the table named by TableName.
    ''' </summary>
    Private Function getPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim soFields As New SearchObject.Fields
        Dim soField As SearchObject.Field

        soField = New SearchObject.Field
        soField.DBFieldName = "ALLERGY_ID"
        soField.DefaultHeaderName = ""
        soField.FieldType = SearchObject.FieldType.IntegerType
        soField.TableName = Me.TableName
        soField.XmlName = "ALLERGY_ID"
        soField.XmlTableName = Me.TableName
        soFields.Add(soField)

        Return soFields
    End Function


    ''' <summary>
    ''' Lists the four ALLERGY columns offered to the search framework. When getChildren is True, it
    ''' also adds a related Patient entry joined on patient_id at both ends. The Patient entry takes
    ''' its own searchable definition from the Patient provider. Passing False returns only the four
    ''' direct columns.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim soFields As New SearchObject.Fields
        Dim soField As SearchObject.Field

        soField = New SearchObject.Field
        soField.DBFieldName = "ALLERGY_NAME"
        soField.DefaultHeaderName = "Name"
        soField.DisplayName = "Name"
        soField.FieldType = SearchObject.FieldType.StringType
        soField.TableName = Me.TableName
        soField.XmlName = "ALLERGY_NAME"
        soField.XmlTableName = Me.TableName
        soFields.Add(soField)

        soField = New SearchObject.Field
        soField.DBFieldName = "ALLERGY_REACTION"
        soField.DefaultHeaderName = "Reaction"
        soField.DisplayName = "Reaction"
        soField.FieldType = SearchObject.FieldType.StringType
        soField.TableName = Me.TableName
        soField.XmlName = "ALLERGY_REACTION"
        soField.XmlTableName = Me.TableName
        soFields.Add(soField)

        soField = New SearchObject.Field
        soField.DBFieldName = "ALLERGY_NOTES"
        soField.DefaultHeaderName = "Notes"
        soField.DisplayName = "Notes"
        soField.FieldType = SearchObject.FieldType.StringType
        soField.TableName = Me.TableName
        soField.XmlName = "ALLERALLERGY_NOTES"
        soField.XmlTableName = Me.TableName
        soFields.Add(soField)


        soField = New SearchObject.Field
        soField.DBFieldName = "ALLERGY_WARNINGS"
        soField.DefaultHeaderName = "Warning"
        soField.DisplayName = "Warning"
        soField.FieldType = SearchObject.FieldType.TextType
        soField.TableName = Me.TableName
        soField.XmlName = "ALLERGY_WARNINGS"
        soField.XmlTableName = Me.TableName
        soFields.Add(soField)

        If getChildren Then
            soField = New SearchObject.Field
            soField.DBFieldName = ""
            soField.DefaultHeaderName = ""
            soField.DisplayName = "Patient"
            soField.FieldType = SearchObject.FieldType.RelatedType
            soField.SubItemType = SearchObject.SubItemType.IsRelated
            soField.TableName = "PATIENT"
            soField.RelationName = "PATIENT"
            soField.XmlName = "PATIENT"
            soField.XmlTableName = Me.TableName
            ' MyJoinFields and RelJoinFields pair up by position, so this joins ALLERGY.patient_id
            ' to PATIENT.patient_id.
            soField.MyJoinFields = New String() {"patient_id"}
            soField.RelJoinFields = New String() {"patient_id"}
            soField.SearchableObject = CType(New Patient, SearchObject.ISearchableObjectProvider).getSearchableObject(New Patient().GetType)
            soFields.Add(soField)
        End If

        Return soFields
    End Function

    ''' <summary>
    ''' Selectable fields are exactly the searchable ones, including the optional Patient relation.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Dataset building and the where-clause builder below both delegate to DataSetCreator with the
    ''' report. Only the where clause also passes TableName.
    ''' </summary>
    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dcr As New DataSetCreator
        Return dcr.GetDataSet(rpt)
    End Function

    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Allergy"
        End Get
    End Property

    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "ALLERGY"
        End Get
    End Property


    ''' <summary>
    ''' Returns the primary-key field plus patient_id, both tagged with the ALLERGY table.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim soField As SearchObject.Field
        Dim soFields As SearchObject.Fields

        soFields = getPkFields()

        soField = New SearchObject.Field
        soField.DBFieldName = "patient_id"
        soField.DisplayName = ""
        soField.FieldType = SearchObject.FieldType.IntegerType
        soField.TableName = Me.TableName
        soField.DefaultHeaderName = ""
        soField.XmlName = "PATIENT_ID"
        soField.TableName = Me.TableName
        soField.XmlTableName = Me.TableName

        soFields.Add(soField)

        Return soFields
    End Function


    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim dcr As New DataSetCreator
        Return dcr.getWhereCond(rpt, Me.TableName)
    End Function
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Allergy)
        End Get
    End Property


End Class

''' <summary>
''' Pairs a schedule interval enum value with its length in minutes. i is 0 when no minute count is
''' known.
''' </summary>
Public Class AppInterval
    Dim i As Integer = 0
    Dim intvl As Janus.Windows.Schedule.Interval

    Public ReadOnly Property IntVal() As Integer
        Get
            Return i
        End Get
    End Property

    Public ReadOnly Property IntValStr() As String
        Get
            ' A zero count shows as a single space rather than "0".
            If i = 0 Then
                Return " "
            Else
                Return "" & i
            End If
        End Get
    End Property

    Public ReadOnly Property Interval() As Janus.Windows.Schedule.Interval
        Get
            Return intvl
        End Get
    End Property

    ''' <summary>
    ''' Private, so an empty instance can only be obtained through GetEmpty. Such an instance has i
    ''' = 0 and the enum's default value.
    ''' </summary>
    Private Sub New()

    End Sub

    Shared Function GetEmpty() As AppInterval
        Dim ai As New AppInterval

        Return ai
    End Function

    ''' <summary>
    ''' The caller supplies both values, so they are stored as given with no check that they agree.
    ''' </summary>
    Public Sub New(ByVal inv As Janus.Windows.Schedule.Interval, ByVal ij As Integer)
        i = ij
        intvl = inv
    End Sub

    ''' <summary>
    ''' Derives minutes from the interval, for example Hour gives 60 and Minutes15 gives 15. Any
    ''' enum value not listed leaves i at 0.
    ''' </summary>
    Public Sub New(ByVal inv As Janus.Windows.Schedule.Interval)
        intvl = inv
        Select Case intvl
            Case Janus.Windows.Schedule.Interval.Minutes15
                i = 15
            Case Janus.Windows.Schedule.Interval.Minutes5
                i = 5
            Case Janus.Windows.Schedule.Interval.Minutes6
                i = 6
            Case Janus.Windows.Schedule.Interval.Hour
                i = 60
            Case Janus.Windows.Schedule.Interval.Minutes10
                i = 10
            Case Janus.Windows.Schedule.Interval.Minutes30
                i = 30
        End Select
    End Sub

    ''' <summary>
    ''' Reverse of the constructor mapping. Any unlisted number falls back to Minutes6. For example,
    ''' GetByInt(20) returns Minutes6, and New AppInterval(that).IntVal is then 6, not 20.
    ''' </summary>
    Shared Function GetByInt(ByVal i As Integer) As Janus.Windows.Schedule.Interval

        Select Case i
            Case 15
                Return Janus.Windows.Schedule.Interval.Minutes15
            Case 5
                Return Janus.Windows.Schedule.Interval.Minutes5
            Case 6
                Return Janus.Windows.Schedule.Interval.Minutes6
            Case 60
                Return Janus.Windows.Schedule.Interval.Hour
            Case 10
                Return Janus.Windows.Schedule.Interval.Minutes10
            Case 30
                Return Janus.Windows.Schedule.Interval.Minutes30
            Case Else
                Return Janus.Windows.Schedule.Interval.Minutes6
        End Select
    End Function

End Class
