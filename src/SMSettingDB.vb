' Keeps the settings file as text in the SETTING_FILES row with TYPE_ID 1 and passes it to and
' from callers as a MemoryStream. GetSMSetting reads that row into a stream. UpdateSetting writes
' a stream back, updating the row when it exists and inserting it otherwise. Each method takes a
' pooled handler and frees it with False after success, or with True after a failure before
' rethrowing.
Imports HWSCommon
Imports System.Data
Imports System.Text
Public Class SMSettingDB

    ''' <summary>
    ''' Returns an empty stream when the row is missing. Otherwise the stream holds the ASCII bytes
    ''' of the stored text, rewound to position 0 so it can be read at once.
    ''' </summary>
    Public Shared Function GetSMSetting() As IO.MemoryStream
        Dim cn As IDBHandler = Nothing
        Dim cm As System.Data.IDataReader
        Dim strSQL As String
        Dim result As IO.MemoryStream

        cn = DBPoolHandlerFactory.GetInstance.getNewHandler()
        result = New IO.MemoryStream()
        strSQL = "SELECT SETTING_FILE_DATA FROM SETTING_FILES where TYPE_ID = 1"
        Try
            cm = cn.executeQry(strSQL)
            If cm.Read Then
                result = New IO.MemoryStream()

                Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(cm.GetString(0))
                result.Write(bytes, 0, bytes.Length)
                result.Seek(0, IO.SeekOrigin.Begin)
            End If
            cm.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(cn, False)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(cn, True)
            Throw
        End Try
        Return result
    End Function

    Public Shared Sub UpdateSetting(ByVal ms As System.IO.MemoryStream)
        If ms Is Nothing Then
            Return
        End If
        ms.Seek(0, IO.SeekOrigin.Begin)

        Dim cn As IDBHandler = Nothing
        cn = DBPoolHandlerFactory.GetInstance.getNewHandler()

        Dim rs As IDataReader
        Dim cm As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim strSQL As String
        Dim rowExists As Boolean = False

        strSQL = "SELECT TYPE_ID FROM SETTING_FILES where TYPE_ID = 1"
        Try
            rs = cn.executeQry(strSQL)
            If rs.Read() Then
                rowExists = True
            End If
            rs.Close()

            ' The SELECT above decides between UPDATE and INSERT, so a single TYPE_ID 1 row is
            ' kept.
            If rowExists Then
                strSQL = "UPDATE SETTING_FILES SET SETTING_FILE_DATA=@SETTING_FILE_DATA " & _
                        "where TYPE_ID = 1"
            Else
                strSQL = "INSERT INTO SETTING_FILES (TYPE_ID,SETTING_FILE_DATA) " & _
                    "VALUES(1, @SETTING_FILE_DATA )"
            End If

            cm = CType(cn.getCommand, FirebirdSql.Data.FirebirdClient.FbCommand)
            cm.CommandText = strSQL
            ' The bytes are decoded as ASCII, so any byte above 127 is stored as '?'. The text
            ' goes in as a parameter rather than being spliced into the SQL.
            cm.Parameters.AddWithValue("@SETTING_FILE_DATA", System.Text.Encoding.ASCII.GetString(ms.ToArray()))
            cn.executeCmd(cm)

            DBPoolHandlerFactory.GetInstance.freeDBHandler(cn, False)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(cn, True)
            Throw
        End Try

    End Sub

End Class
