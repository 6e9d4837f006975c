' Maps a file name's extension to a System.Drawing image format, falling back to PNG whenever the
' extension is absent or not recognised.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Module Commands

    ''' <summary>
    ''' Only the text after the last dot counts, cut to three letters and lowercased, so
    ''' "photo.JPEG" gives "jpe" and maps to Jpeg, and "scan.tiff" gives "tif" and maps to Tiff.
    ''' </summary>
    Public Function GetFormat(filename As String) As System.Drawing.Imaging.ImageFormat
        Dim imgFormat As System.Drawing.Imaging.ImageFormat = System.Drawing.Imaging.ImageFormat.Png
        ' A name with no dot skips the lookup and keeps the PNG default.
        If (filename.Contains(".")) Then
            Dim extension As String = filename.Substring(filename.LastIndexOf(".") + 1)
            If (extension.Length > 3) Then
                extension = extension.Substring(0, 3)
            End If
            Select Case (extension.ToLower())
                Case "bmp"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Bmp
                Case "gif"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Gif
                Case "jpg", "jpe"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "tif"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Tiff
                Case "wmf"
                    imgFormat = System.Drawing.Imaging.ImageFormat.Wmf
                ' Unknown extensions, including the empty one left by a trailing dot, also end as
                ' PNG.
                Case Else
                    imgFormat = System.Drawing.Imaging.ImageFormat.Png
            End Select
        End If
        Return imgFormat
    End Function

End Module
