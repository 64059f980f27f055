''' <summary>
''' Column and table names of the radiology providers (RD_RADIOLOGY) and requests (RD_REQUEST), as
''' RadiologyDBLayer names them when it describes its fields to the report search.
''' </summary>
Partial Public Class Radiology
    Public Const DB_FIELD_ID As String = "RD_RADIOLOGY_ID"
    Public Const DB_FIELD_CODE As String = "RD_RADIOLOGY_CODE"
    Public Const DB_FIELD_NAME As String = "RD_RADIOLOGY_NAME"
    Public Const DB_FIELD_ADDRESS1 As String = "RD_RADIOLOGY_ADDRESS1"
    Public Const DB_FIELD_ADDRESS2 As String = "RD_RADIOLOGY_ADDRESS2"
    Public Const DB_FIELD_SUBURB As String = "RD_RADIOLOGY_SUBURB"
    Public Const DB_FIELD_STATE As String = "RD_RADIOLOGY_STATE"
    Public Const DB_FIELD_PCODE As String = "RD_RADIOLOGY_PCODE"
    Public Const DB_FIELD_COUNTRY As String = "RD_RADIOLOGY_COUNTRY"
    Public Const DB_FIELD_PHONE1 As String = "RD_RADIOLOGY_PHONE1"
    Public Const DB_FIELD_PHONE2 As String = "RD_RADIOLOGY_PHONE2"
    Public Const DB_FIELD_FAX As String = "RD_RADIOLOGY_FAX"
    Public Const DB_FIELD_EMAIL As String = "RD_RADIOLOGY_EMAIL"
    Public Const DB_FIELD_WEB As String = "RD_RADIOLOGY_WEB"
    Public Const DB_FIELD_DELETED As String = "RD_RADIOLOGY_DELETED"
    Public Const DB_FIELD_IS_DEFAULT As String = "RD_RADIOLOGY_IS_DEFAULT"
End Class

Partial Public Class RadiologyRequest
    Public Const TABLE_NAME As String = "RD_REQUEST"
    Public Const DB_FIELD_RADIOLOGY_ID As String = "RD_REQUEST_RADIOLOGY_ID"
End Class
