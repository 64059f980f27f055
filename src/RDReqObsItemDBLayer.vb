Option Strict Off

Imports System.Data
Imports HWSCommon
Imports SearchObject
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Writes the observations asked for on a radiology request (RD_OBSERVATION_ISSUED) and describes the table to the report search tool.
''' </summary>
Public Class RDReqObsItemDBLayer
    Implements ISearchableObject

    ''' <summary>
    ''' Inserts a new line on the handler of the request being saved, so it shares its transaction. A line that is not new is left as it is.
    ''' </summary>
    Public Shared Sub Save(ByVal item As RDReqObsItem, ByVal hdlr As IDBHandler)
        If Not item.IsNew Then Exit Sub
        Dim cmd As IDbCommand = hdlr.getCommand
        cmd.CommandText = "insert into RD_OBSERVATION_ISSUED (RD_REQUEST_ID, RD_OBSERVATION_MASTER_ID, RD_OBSERVATION_MASTER_NAME) values (@RD_REQUEST_ID, @RD_OBSERVATION_MASTER_ID, @RD_OBSERVATION_MASTER_NAME)"
            cmd.Parameters.Add(New FbParameter("@RD_REQUEST_ID", item.ID))
            cmd.Parameters.Add(New FbParameter("@RD_OBSERVATION_MASTER_ID", item.ItemID))
            cmd.Parameters.Add(New FbParameter("@RD_OBSERVATION_MASTER_NAME", If(item.ItemName Is Nothing, CObj(DBNull.Value), item.ItemName)))
        hdlr.executeCmd(cmd)
        item.clearDirty()
        item.clearNew()
    End Sub

    ''' <summary>
    ''' A row is identified by its request and its master item.
    ''' </summary>
    Private Function GetPkFields() As SearchObject.Fields Implements ISearchableObject.GetPkFields
        Dim fds As New SearchObject.Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "RD_REQUEST_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.NumberL
        fld.TableName = TableName
        fld.XmlName = "RD_REQUEST_ID"
        fld.XmlTableName = TableName
        fds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "RD_OBSERVATION_MASTER_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.NumberL
        fld.TableName = TableName
        fld.XmlName = "RD_OBSERVATION_MASTER_ID"
        fld.XmlTableName = TableName
        fds.Add(fld)

        Return fds
    End Function

    ''' <summary>
    ''' The item's name (and side) can be searched; the radiology request itself is reached from
    ''' RadiologyRequestDBLayer, which lists this table as its child.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements ISearchableObject.GetSearchableFields
        Dim fds As New SearchObject.Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "RD_OBSERVATION_MASTER_NAME"
        fld.DefaultHeaderName = "Observation"
        fld.DisplayName = "Observation"
        fld.FieldType = FieldType.StringL
        fld.TableName = TableName
        fld.XmlName = "RD_OBSERVATION_MASTER_NAME"
        fld.XmlTableName = TableName
        fds.Add(fld)

        Return fds
    End Function

    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements ISearchableObject.GetSelectableFields
        Return GetSearchableFields()
    End Function

    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As DataSet Implements ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator
        Return dsc.GetDataSet(rpt)
    End Function

    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            Return "Rad. Observations"
        End Get
    End Property

    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "RD_OBSERVATION_ISSUED"
        End Get
    End Property

    Public Function GetMandatoryFields() As SearchObject.Fields Implements ISearchableObject.GetMandatoryFields
        Return GetPkFields()
    End Function

    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator
        Return dsc.getWhereCond(rpt, TableName)
    End Function

    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            Return GetType(RDReqObsItem)
        End Get
    End Property
End Class
