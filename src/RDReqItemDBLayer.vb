Option Strict Off

Imports System.Data
Imports HWSCommon
Imports SearchObject
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Writes the examinations asked for on a radiology request (RD_REQUEST_ISSUED) and describes the table to the report search tool.
''' </summary>
Public Class RDReqItemDBLayer
    Implements ISearchableObject

    ''' <summary>
    ''' Inserts a new line on the handler of the request being saved, so it shares its transaction. The side is stored as its number in text, as DBFunction.dbToSide reads it back. A line that is not new is left as it is.
    ''' </summary>
    Public Shared Sub Save(ByVal item As RDReqItem, ByVal hdlr As IDBHandler)
        If Not item.IsNew Then Exit Sub
        Dim cmd As IDbCommand = hdlr.getCommand
        cmd.CommandText = "insert into RD_REQUEST_ISSUED (RD_REQUEST_ID, RD_REQUEST_MASTER_ID, RD_REQUEST_MASTER_NAME, RD_REQUEST_ISSUED_SIDE) values (@RD_REQUEST_ID, @RD_REQUEST_MASTER_ID, @RD_REQUEST_MASTER_NAME, @RD_REQUEST_ISSUED_SIDE)"
            cmd.Parameters.Add(New FbParameter("@RD_REQUEST_ID", item.ID))
            cmd.Parameters.Add(New FbParameter("@RD_REQUEST_MASTER_ID", item.ItemID))
            cmd.Parameters.Add(New FbParameter("@RD_REQUEST_MASTER_NAME", If(item.ItemName Is Nothing, CObj(DBNull.Value), item.ItemName)))
            cmd.Parameters.Add(New FbParameter("@RD_REQUEST_ISSUED_SIDE", CInt(item.Side).ToString))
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
        fld.DBFieldName = "RD_REQUEST_MASTER_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.NumberL
        fld.TableName = TableName
        fld.XmlName = "RD_REQUEST_MASTER_ID"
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
        fld.DBFieldName = "RD_REQUEST_MASTER_NAME"
        fld.DefaultHeaderName = "Examination"
        fld.DisplayName = "Examination"
        fld.FieldType = FieldType.StringL
        fld.TableName = TableName
        fld.XmlName = "RD_REQUEST_MASTER_NAME"
        fld.XmlTableName = TableName
        fds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "RD_REQUEST_ISSUED_SIDE"
        fld.DefaultHeaderName = "Side"
        fld.DisplayName = "Side"
        fld.FieldType = FieldType.Text
        fld.TableName = TableName
        fld.XmlName = "RD_REQUEST_ISSUED_SIDE"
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
            Return "Rad. Request Items"
        End Get
    End Property

    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "RD_REQUEST_ISSUED"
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
            Return GetType(RDReqItem)
        End Get
    End Property
End Class
