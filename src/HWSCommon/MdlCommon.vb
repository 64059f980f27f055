Imports System.IO

Namespace Global.HWSCommon

    ''' <summary>
    ''' Common values and helpers: the product the practice runs, the login name, the program's
    ''' folders (GetPath) and file opening with retries (GetFilestream).
    ''' </summary>
    Public Module MdlCommon

        ''' <summary>The product editions; SPComplete and AHComplete are the same editions as Specialist and AllieidHealth.</summary>
        Public Enum Product
            General = 1
            Specialist = 2
            SPComplete = 2
            AllieidHealth = 3
            AHComplete = 3
            Medesk = 4
        End Enum

        ''' <summary>The program's folders, each a subfolder of BasePath named after the value.</summary>
        Public Enum Paths
            Config
            Lookups
            ERPath
            ExamImagePath
            NULL_IMAGES
            Patient
            Layouts
            User_Settings
            FileRTFImages
            FollowUpImgFolder
            CNS
            ExamImage
            Images
            PATH_MASTER_IMAGES
            LCM_IMG_DIR
            AnnotationBackground
            LocalPaths
            StaffFolder
            OBROVIKCommonApplicationFolder
            Img
        End Enum

        ''' <summary>The edition the practice runs (set from the system settings).</summary>
        Public ProductType As Product = Product.General

        ''' <summary>The name of the user logged in.</summary>
        Public mv_loginName As String = ""

        ''' <summary>Hours after its creation during which a task or task action may still be edited.</summary>
        Public HourLimit As Integer = 24

        ''' <summary>The folder under which GetPath's folders lie; the program's folder unless set.</summary>
        Public BasePath As String = AppDomain.CurrentDomain.BaseDirectory

        ''' <summary>The folder of p under BasePath (made when missing), ending with a separator.</summary>
        Public Function GetPath(ByVal p As Paths) As String
            Dim dir As String = System.IO.Path.Combine(BasePath, p.ToString())
            Directory.CreateDirectory(dir)
            Return dir & System.IO.Path.DirectorySeparatorChar
        End Function

        ''' <summary>
        ''' Opens a file, trying again up to retries times, waitMs apart, while it is in use.
        ''' When it still fails: showError shows the message, and silentFail gives Nothing instead
        ''' of throwing.
        ''' </summary>
        Public Function GetFilestream(ByVal fileName As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare, _
                                      Optional ByVal retries As Integer = 0, Optional ByVal waitMs As Integer = 0, _
                                      Optional ByVal showError As Boolean = False, Optional ByVal silentFail As Boolean = False) As FileStream
            Dim attempt As Integer = 0
            Do
                Try
                    Return New FileStream(fileName, mode, access, share)
                Catch ex As IOException When attempt < retries AndAlso Not TypeOf ex Is FileNotFoundException AndAlso Not TypeOf ex Is DirectoryNotFoundException
                    attempt += 1
                    If waitMs > 0 Then Threading.Thread.Sleep(waitMs)
                Catch ex As Exception
                    If showError Then showExclamation(ex.Message)
                    If silentFail Then Return Nothing
                    Throw
                End Try
            Loop
        End Function

        ''' <summary>The path as the file system names it (no short 8.3 names here).</summary>
        Public Function getShortName(ByVal longName As String) As String
            Return longName
        End Function

        ''' <summary>True for Nothing, DBNull and text that is empty or spaces.</summary>
        Public Function IsBlank(ByVal value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return True
            Return Trim(CStr(value)) = ""
        End Function

        ''' <summary>
        ''' text when value holds something (not blank, not 0, not the empty date), else "".
        ''' </summary>
        Public Function IfString(ByVal value As Object, ByVal text As String) As String
            If IsBlank(value) Then Return ""
            If TypeOf value Is Date AndAlso CDate(value) = Nothing Then Return ""
            If IsNumeric(value) AndAlso Not TypeOf value Is String AndAlso CDbl(value) = 0 Then Return ""
            Return text
        End Function

        ''' <summary>Writes the bytes of base64 text into stream.</summary>
        Public Sub FromBase64(ByVal text As String, ByVal stream As Stream)
            Dim bytes As Byte() = Convert.FromBase64String(text)
            stream.Write(bytes, 0, bytes.Length)
        End Sub

        ''' <summary>The practice's colour scheme, applied to the forms the library shows.</summary>
        Public NotInheritable Class Theme
            Private Sub New()
            End Sub

            ''' <summary>Back and fore colours of the scheme; Color.Empty leaves a form's own.</summary>
            Public Shared BackColor As System.Drawing.Color = System.Drawing.Color.Empty
            Public Shared ForeColor As System.Drawing.Color = System.Drawing.Color.Empty

            Public Shared Sub LoadColorSchemeInSingleForm(ByVal frm As Form)
                If BackColor <> System.Drawing.Color.Empty Then frm.BackColor = BackColor
                If ForeColor <> System.Drawing.Color.Empty Then frm.ForeColor = ForeColor
            End Sub
        End Class

        ''' <summary>Shows a warning to the user.</summary>
        Public Sub showExclamation(ByVal message As String)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, message)
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Sub

    End Module

End Namespace
