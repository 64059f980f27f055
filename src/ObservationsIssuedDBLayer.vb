Option Strict Off

Imports System.Data
Imports HWSCommon
Imports SearchObject
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads the observations issued on a pathology request (PD_OBSERVATION_ISSUED) and describes the
''' table to the report search tool.
''' </summary>
Public Class ObservationsIssuedDBLayer
    Implements ISearchableObject

    ''' <summary>
    ''' Loads every observation issued on one request; the collection is empty when none match.
    ''' </summary>
    Public Shared Function getObservationsIssuedbyID(ByVal id As Integer) As ObservationsIssuedCollection
        ' The collection is created before the Try, so a request with no issued observations
        ' returns an empty collection rather than Nothing.
        Dim coll As New ObservationsIssuedCollection
        Dim handler As IDBHandler
        Try
            ' The handler comes from the shared pool for this one query and is handed back in the
            ' Finally block.
            handler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As IDbCommand = handler.getCommand
            ' The request ID is bound as a named parameter rather than joined into the SQL text.
            ' select * reads every column, but only three are copied onto each object.
            cmd.CommandText = "select * from PD_OBSERVATION_ISSUED where PD_REQUEST_ID = @PD_REQUEST_ID"
            cmd.Parameters.Add(New FbParameter("@PD_REQUEST_ID", id))
            Dim reader As IDataReader = handler.executeQry(cmd)
            While reader.Read
                Dim obs As New ObservationsIssued
                ' With Option Strict Off, each database value is converted at run time to the type
                ' the property declares.
                obs.RequestID = reader("PD_REQUEST_ID")
                obs.ObservationMasterID = reader("PD_OBSERVATION_MASTER_ID")
                ' ToString runs first, so a NULL name column reaches DBFunction.DBtoString as an
                ' empty string.
                obs.ObservationName = DBFunction.DBtoString(reader("PD_OBSERVATION_MASTER_NAME").ToString)
                coll.Add(obs)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
            ' The original message is written only when the ErrorHandler.TraceBS switch is
            ' enabled.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ObservationsIssuedDBLayer Method: getObservationsIssuedbyID " & ex.Message)
            ' Callers get a fixed message with no inner exception attached, so the cause survives
            ' only in the trace.
            Throw New Exception("Could not get all issued observations! (ObservationsIssuedDBLayer)")
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        End Try
        ' The loop adds one object per matching row, in the order the reader returns them.
        Return coll
    End Function

    ''' <summary>
    ''' The request ID and the observation master ID identify a row.
    ''' </summary>
    Private Function GetPkFields() As SearchObject.Fields Implements ISearchableObject.GetPkFields
        ' Each Field pairs a column with its XML name and type, and both key fields name this
        ' table for the column and for its XML.
        Dim fds As New SearchObject.Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "PD_REQUEST_ID"
        ' Key fields get an empty header and no DisplayName, unlike the name field offered in
        ' GetSearchableFields.
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.NumberL
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_ID"
        fld.XmlTableName = TableName
        fds.Add(fld)

        ' A new Field is created rather than reusing fld, because fds already holds the first one.
        fld = New SearchObject.Field
        fld.DBFieldName = "PD_OBSERVATION_MASTER_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.NumberL
        fld.TableName = TableName
        fld.XmlName = "PD_OBSERVATION_MASTER_ID"
        fld.XmlTableName = TableName
        fds.Add(fld)

        Return fds
    End Function

    ''' <summary>
    ''' The observation name is offered; with getChildren the pathology request it belongs to is
    ''' added as a one-to-one child.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements ISearchableObject.GetSearchableFields
        Dim fds As New SearchObject.Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "PD_OBSERVATION_MASTER_NAME"
        fld.DefaultHeaderName = "Obs. Name"
        fld.DisplayName = "Obs. Name"
        fld.FieldType = FieldType.StringL
        fld.TableName = TableName
        fld.XmlName = "PD_OBSERVATION_MASTER_NAME"
        fld.XmlTableName = TableName
        fds.Add(fld)

        ' With getChildren False, the result holds only the name field.
        If getChildren Then
            ' This PathologyRequest is created only so that getSearchableObject can supply the
            ' request table's search description.
            Dim objPdRequest As New PathologyRequest
            fld = New SearchObject.Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Path. Request"
            ' The child has no column of its own. CollectionL with OneToOne marks it as the single
            ' PD_REQUEST row reached through the relation.
            fld.FieldType = FieldType.CollectionL
            fld.SubItemType = SubItemType.OneToOne
            fld.TableName = "PD_REQUEST"
            fld.RelationName = "PD_REQUEST"
            fld.XmlName = "PD_REQUEST"
            fld.XmlTableName = TableName
            ' The join pairs this table's PD_REQUEST_ID with PD_REQUEST's PD_REQUEST_ID, one
            ' column on each side, matched by array position.
            fld.MyJoinFields = New String() {"PD_REQUEST_ID"}
            fld.RelJoinFields = New String() {"PD_REQUEST_ID"}
            fld.SearchableObject = objPdRequest.getSearchableObject(objPdRequest.GetType)
            fds.Add(fld)
        End If
        Return fds
    End Function

    ''' <summary>
    ''' Every searchable field is also selectable, including the request child when getChildren is
    ''' True.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As DataSet Implements ISearchableObject.GetDataSet
        ' DataSetCreator builds both the dataset and the where clause from the report definition;
        ' this class passes its table name only for the where clause.
        Dim dsc As New DataSetCreator
        Return dsc.GetDataSet(rpt)
    End Function

    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            Return "Path. Observation Issued"
        End Get
    End Property

    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "PD_OBSERVATION_ISSUED"
        End Get
    End Property

    ''' <summary>
    ''' The mandatory fields are the same two key columns, built afresh on each call.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements ISearchableObject.GetMandatoryFields
        Return GetPkFields()
    End Function

    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    ''' <summary>
    ''' Rows of this table are represented by ObservationsIssued, the type that
    ''' getObservationsIssuedbyID fills.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            Return GetType(ObservationsIssued)
        End Get
    End Property
End Class
