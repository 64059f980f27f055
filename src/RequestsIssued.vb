' Holds rows of the PD_REQUEST_ISSUED table and describes that table to the search framework.
' RequestsIssued carries one row, and RequestsIssuedCollection is a bindable list of them.
' RequestsIssuedDBLayer.getRequestsIssuedbyID builds a query for one request id, turns each row
' into a RequestsIssued and adds it to the collection. The ISearchableObject members return key,
' searchable and selectable field lists, and hand data set and where-clause building to
' DataSetCreator with this table's name. Option Strict Off lets the Object values read from the
' data reader go straight into Integer properties.
Option Strict Off

Imports System.Data
Imports HWSCommon
Imports SearchObject

Public Class RequestsIssued
    Implements ISearchableObjectProvider
    Public Function getSearchableObject(ByVal typ As Type) As ISearchableObject Implements ISearchableObjectProvider.getSearchableObject
        ' The typ argument is ignored, so every call returns a new DB layer whatever type is asked
        ' for.
        Return New RequestsIssuedDBLayer
    End Function

#Region "Members"
    ''' <summary>
    ''' Both IDs stay at -1 until they are set, for example on items created through AddNew.
    ''' </summary>
    Private mvarRequestID As Integer = -1
    Private mvarRequestMasterID As Integer = -1
    Private mvarRequestName As String
    Private mvarRequestCode As String
    Private mvarRequestCodeType As String
    ''' <summary>
    ''' getRequestsIssuedbyID never sets this, so loaded items keep Nothing here.
    ''' </summary>
    Private mvarPlacerNo As String
#End Region

#Region "Properties"
    Public Property RequestID() As Integer
        Get
            Return mvarRequestID
        End Get

        Set(ByVal Value As Integer)
            mvarRequestID = Value
        End Set
    End Property

    Public Property RequestMasterID() As Integer
        Get
            Return mvarRequestMasterID
        End Get

        Set(ByVal Value As Integer)
            mvarRequestMasterID = Value
        End Set
    End Property

    Public Property RequestName() As String
        Get
            Return mvarRequestName
        End Get

        Set(ByVal Value As String)
            mvarRequestName = Value
        End Set
    End Property

    Public Property RequestCode() As String
        Get
            Return mvarRequestCode
        End Get

        Set(ByVal Value As String)
            mvarRequestCode = Value
        End Set
    End Property

    Public Property RequestCodeType() As String
        Get
            Return mvarRequestCodeType
        End Get

        Set(ByVal Value As String)
            mvarRequestCodeType = Value
        End Set
    End Property

    Public Property PlacerNo() As String
        Get
            Return mvarPlacerNo
        End Get

        Set(ByVal Value As String)
            mvarPlacerNo = Value
        End Set
    End Property


#End Region

End Class

Public Class RequestsIssuedCollection
    Inherits BindingListAdapter

#Region "Methods"
    Public Sub Add(ByVal item As RequestsIssued)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As RequestsIssued)
        List.Remove(item)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Default lets callers write coll(i); the CType throws if the stored item is not a
    ''' RequestsIssued.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As RequestsIssued
        Get
            Return CType(List.Item(index), RequestsIssued)
        End Get

    End Property

#End Region

    ''' <summary>
    ''' Binding controls call this for a new row; the blank item is added first and then returned so
    ''' it can be edited in place.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim obj As New RequestsIssued
        List.Add(obj)
        Return obj
    End Function

End Class

Public Class RequestsIssuedDBLayer
    Implements ISearchableObject
    Public Shared Function getRequestsIssuedbyID(ByVal id As Integer) As RequestsIssuedCollection
        Dim coll As New RequestsIssuedCollection
        ' id is an Integer, so the concatenated text is only its decimal digits; for example, 42
        ' gives "... where PD_REQUEST_ID = 42".
        Dim sqlStr As String = "select * from PD_REQUEST_ISSUED " & _
                                "where PD_REQUEST_ID = " & id

        Dim handler As IDBHandler
        Dim reader As IDataReader = Nothing
        Try
            handler = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = handler.executeQry(sqlStr)
            While reader.Read
                Dim req As New RequestsIssued
                ' These two columns go through implicit conversion rather than DBtoString, so a
                ' database null in either fails here and lands in the Catch below.
                req.RequestID = reader("PD_REQUEST_ID")
                req.RequestMasterID = reader("PD_REQUEST_MASTER_ID")
                req.RequestName = DBtoString(reader("PD_REQUEST_MASTER_NAME"))
                req.RequestCode = DBtoString(reader("PD_REQUEST_MASTER_CODE"))
                req.RequestCodeType = DBtoString(reader("PD_REQUEST_MASTER_CODE_TYPE"))
                coll.Add(req)
            End While

        Catch ex As Exception
            ' The message is traced only when the switch is enabled; callers then get a generic
            ' exception without the original one attached.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: RequestsIssuedDBLayer Method: getRequestsIssuedbyID " & ex.Message)
            Throw New Exception("Could not get all issued requests! (RequestsIssuedDBLayer)")
        Finally
            ' reader is still Nothing if getting the handler or running the query failed, hence
            ' the check.
            If Not reader Is Nothing Then reader.Close()
            ' Runs on success and on failure, so the pooled handler is handed back on every path.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(handler, False)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' The key is the pair of request id and master id, both long numbers with no header text.
    ''' </summary>
    Private Function GetPkFields() As SearchObject.Fields Implements ISearchableObject.GetPkFields
        Dim fds As New SearchObject.Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "PD_REQUEST_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.NumberL
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_ID"
        fld.XmlTableName = TableName
        fds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "PD_REQUEST_MASTER_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = FieldType.NumberL
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_MASTER_ID"
        fld.XmlTableName = TableName
        fds.Add(fld)

        Return fds
    End Function
    ''' <summary>
    ''' With getChildren True, a one-to-one child link to PD_REQUEST is added, joined on
    ''' PD_REQUEST_ID at both ends; with False, only the name field is returned.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements ISearchableObject.GetSearchableFields
        Dim fds As New SearchObject.Fields
        Dim fld As SearchObject.Field

        fld = New SearchObject.Field
        fld.DBFieldName = "PD_REQUEST_MASTER_NAME"
        fld.DefaultHeaderName = "Req. Name"
        fld.DisplayName = "Req. Name"
        fld.FieldType = FieldType.StringL
        fld.TableName = TableName
        fld.XmlName = "PD_REQUEST_MASTER_NAME"
        fld.XmlTableName = TableName
        fds.Add(fld)

        ' This object is created on every call but is used only inside the getChildren branch.
        Dim objPdRequest As New PathologyRequest

        If getChildren Then
            fld = New SearchObject.Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Path. Request"
            fld.FieldType = FieldType.CollectionL
            fld.SubItemType = SubItemType.OneToOne
            fld.TableName = "PD_REQUEST"
            fld.RelationName = "PD_REQUEST"
            fld.XmlName = "PD_REQUEST"
            fld.XmlTableName = TableName
            fld.MyJoinFields = New String() {"PD_REQUEST_ID"}
            fld.RelJoinFields = New String() {"PD_REQUEST_ID"}
            ' The nested field's searchable object comes from PathologyRequest acting as its own
            ' provider.
            fld.SearchableObject = (CType(objPdRequest, ISearchableObjectProvider)).getSearchableObject(objPdRequest.GetType)

            fds.Add(fld)
        End If
        Return fds
    End Function
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements ISearchableObject.GetSelectableFields
        ' The selectable fields are the searchable set, children included when asked for.
        Return GetSearchableFields(getChildren)
    End Function

    Private Function GetDataSet(ByVal rpt As SearchObject.Report) As DataSet Implements ISearchableObject.GetDataSet
        Dim dsc As New DataSetCreator
        Return dsc.GetDataSet(rpt)
    End Function
    Public ReadOnly Property DisplayText() As String Implements ISearchableObject.DisplayText
        Get
            Return "Path. Request Issued"
        End Get
    End Property
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "PD_REQUEST_ISSUED"
        End Get
    End Property
    ''' <summary>
    ''' Mandatory fields are exactly the key fields, so both ID columns are always part of the field
    ''' set a report needs.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim fds As SearchObject.Fields = GetPkFields()
        Return fds
    End Function
    ''' <summary>
    ''' Passes this table's name so the condition is built against PD_REQUEST_ISSUED.
    ''' </summary>
    Private Function GetWhereCond(ByVal rpt As SearchObject.Report) As String Implements ISearchableObject.GetWhereCond
        Dim dsc As New DataSetCreator
        Return dsc.getWhereCond(rpt, TableName)
    End Function
    Public ReadOnly Property ObjectType() As System.Type Implements ISearchableObject.ObjectType
        Get
            Return GetType(RequestsIssued)
        End Get
    End Property
End Class
