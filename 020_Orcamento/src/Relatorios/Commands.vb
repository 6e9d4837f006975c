Namespace Relatorios
Module Commands
    ''' <summary>
    ''' Returns Png when the name has no dot or an unrecognised extension. Only the first three
    ''' letters after the last dot are compared.
    ''' </summary>
    Public Function GetFormat(filename As String) As System.Drawing.Imaging.ImageFormat
        Dim fileFormat As System.Drawing.Imaging.ImageFormat
        fileFormat = System.Drawing.Imaging.ImageFormat.Png

        If filename.Contains(".") Then
            Dim extension As String = filename.Substring(filename.LastIndexOf(".") + 1)

            ' Truncating lets four-letter forms match, so "scan.tiff" gives Tiff.
            If extension.Length > 3 Then
                extension = extension.Substring(0, 3)
            End If

            ' Lowercasing makes the match case-insensitive, so "IMG.BMP" gives Bmp.
            Select Case extension.ToLower
                Case "bmp"
                    fileFormat = System.Drawing.Imaging.ImageFormat.Bmp
                Case "gif"
                    fileFormat = System.Drawing.Imaging.ImageFormat.Gif
                Case "jpg", "jpe"
                    fileFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "tif"
                    fileFormat = System.Drawing.Imaging.ImageFormat.Tiff
                Case "wmf"
                    fileFormat = System.Drawing.Imaging.ImageFormat.Wmf
                Case Else
                    fileFormat = System.Drawing.Imaging.ImageFormat.Png
            End Select
        End If

        Return fileFormat
    End Function
End Module
End Namespace
