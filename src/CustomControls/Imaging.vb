Imports System.Drawing

Namespace Global.CustomControls

    ''' <summary>
    ''' Image helpers of the clinical notes.
    ''' </summary>
    Public Module Imaging

        ''' <summary>
        ''' Gives a copy of the image file with the exam's values written ("burnt") into it: data
        ''' holds the placeholder's parameters as ASCII text (name=value pairs separated by spaces),
        ''' each drawn on its own line at the top left. The copy is scaled to size unless size is
        ''' empty; with stampUser the user's name and today's date are drawn at the bottom. Gives
        ''' Nothing when the file cannot be read as an image.
        ''' </summary>
        Public Function GetBurntImage(ByVal userName As String, ByVal imageFile As String, ByVal data As Byte(), ByVal size As Size, ByVal stampUser As Boolean) As Bitmap
            Dim src As Image
            Try
                Using fs As New System.IO.FileStream(imageFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                    src = Image.FromStream(fs)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try

            Dim w As Integer = src.Width
            Dim h As Integer = src.Height
            If size.Width > 0 AndAlso size.Height > 0 Then
                w = size.Width
                h = size.Height
            End If
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.DrawImage(src, 0, 0, w, h)
                src.Dispose()
                Using fnt As New Font(FontFamily.GenericSansSerif, 8.0F)
                    Dim y As Single = 2
                    If Not data Is Nothing AndAlso data.Length > 0 Then
                        Dim txt As String = System.Text.Encoding.ASCII.GetString(data)
                        For Each part As String In txt.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                            g.DrawString(part, fnt, Brushes.Black, 2, y)
                            y += fnt.GetHeight(g)
                        Next
                    End If
                    If stampUser Then
                        Dim stamp As String = userName & " " & Today.ToString("dd\/MM\/yyyy")
                        g.DrawString(stamp, fnt, Brushes.Black, 2, h - fnt.GetHeight(g) - 2)
                    End If
                End Using
            End Using
            Return bmp
        End Function

    End Module

End Namespace
