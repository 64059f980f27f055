Imports System.IO

Namespace Global.HWSCommon

    ''' <summary>
    ''' The document store: files kept under StorePath, each under the name storeDocument gives
    ''' back ("patientnumber_uniqueid.ext", upper case), which the records keep and getDocument
    ''' turns back into the file's path.
    ''' </summary>
    Public NotInheritable Class DocumentStoreManager

        Private Sub New()
        End Sub

        Private Shared mStorePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DocumentStore")

        ''' <summary>The folder of the store.</summary>
        Public Shared Property StorePath() As String
            Get
                Return mStorePath
            End Get
            Set(ByVal value As String)
                mStorePath = value
            End Set
        End Property

        Private Shared Function fullPath(ByVal name As String) As String
            Return Path.Combine(mStorePath, Path.GetFileName(Trim(name)).ToUpperInvariant())
        End Function

        ''' <summary>Keeps the content of stream (from its start) as a new document and gives its name.</summary>
        Public Shared Function storeDocument(ByVal stream As Stream, ByVal patientNumber As Integer, ByVal extension As String) As String
            Directory.CreateDirectory(mStorePath)
            Dim name As String = (patientNumber & "_" & Guid.NewGuid().ToString("N") & "." & Trim(extension).TrimStart("."c)).ToUpperInvariant()
            If stream.CanSeek Then stream.Seek(0, SeekOrigin.Begin)
            Using f As New FileStream(fullPath(name), FileMode.CreateNew, FileAccess.Write)
                stream.CopyTo(f)
            End Using
            Return name
        End Function

        ''' <summary>The path of a stored document; a FileNotFoundException when there is none.</summary>
        Public Shared Function getDocument(ByVal name As String) As String
            Dim p As String = fullPath(name)
            If Not File.Exists(p) Then Throw New FileNotFoundException("No document " & name & " in the store", p)
            Return p
        End Function

        ''' <summary>Removes a stored document; gives its name, or "-1" when there was none to remove.</summary>
        Public Shared Function deleteDocument(ByVal name As String) As String
            If MdlCommon.IsBlank(name) Then Return "-1"
            Dim p As String = fullPath(name)
            If Not File.Exists(p) Then Return "-1"
            File.Delete(p)
            Return name
        End Function

        ''' <summary>
        ''' Stores the file at obj.FileName and puts the stored name in its place. False when the
        ''' file could not be stored.
        ''' </summary>
        Public Shared Function SaveFileToServer(ByVal obj As IHaveFile, ByVal patientNumber As Integer) As Boolean
            Try
                Using f As New FileStream(obj.FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                    obj.FileName = storeDocument(f, patientNumber, Path.GetExtension(obj.FileName))
                End Using
                Return True
            Catch ex As Exception
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "DocumentStoreManager.SaveFileToServer: " & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>Stores a downloaded pathology file (no patient yet); gives its name, or "-1" when it failed.</summary>
        Public Shared Function storePathology(ByVal file As String) As String
            Try
                Using f As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Return storeDocument(f, 0, Path.GetExtension(file))
                End Using
            Catch ex As Exception
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "DocumentStoreManager.storePathology: " & ex.Message)
                Return "-1"
            End Try
        End Function
    End Class

End Namespace
