' Extracts the preview image embedded in a DWG file and returns it as a standalone Bitmap, or
' Nothing when there is none. GetBitmap follows a pointer near the start of the file to an image
' directory, walks its entries and decodes the first entry of a type it handles. Type 2 data is
' rebuilt into a complete bitmap file in memory, and type 6 data is decoded as it is. Every
' exception, including a missing or unreadable file, ends in Nothing.
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Geometry
Imports AcColor = Autodesk.AutoCAD.Colors

''' <summary>
''' Class used to find the Thumbnail in a DWG file.
''' </summary>
Friend NotInheritable Class ThumbnailReader

    ''' <summary>
    ''' Private constructor
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Get the thumbnail image stored in the DWG file, if there is one
    ''' </summary>
    ''' <param name="fileName">The DWG file name</param>
    ''' <returns>The thumbnail, if there is one, or Nothing</returns>
    Friend Shared Function GetBitmap(ByVal fileName As String) As Bitmap
        Try
            Dim fi As System.IO.FileInfo = New FileInfo(fileName)
            ' Only the exact extensions ".dwg" and ".DWG" pass; mixed case such as ".Dwg" returns
            ' Nothing before the file is opened.
            If fi.Extension <> ".dwg" And fi.Extension <> ".DWG" Then Return Nothing

            ' FileShare.ReadWrite lets the file be read while another program holds it open for
            ' writing.
            Using fs As FileStream = New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using br As BinaryReader = New BinaryReader(fs)

                    fs.Seek(&HD, SeekOrigin.Begin)

                    Dim seekerInt As Integer = br.ReadInt32()
                    ' The directory lies 20 bytes past the Int32 stored at that fixed position;
                    ' for example, a stored 100 puts it at byte 120.
                    Dim offset As Integer = 20 + seekerInt

                    fs.Seek(offset, SeekOrigin.Begin)

                    Dim numImages As Byte = br.ReadByte()

                    ' A count of 0 or 1 returns Nothing without reading any entry.
                    If numImages <= 1 Then
                        Return Nothing
                    End If

                    Dim adress, size As Integer
                    Dim imageType As Byte
                    ' Each directory entry is 9 bytes: a type byte, the Int32 start of the image
                    ' data and its Int32 length. Entries of other types are skipped, and the first
                    ' entry of type 2, 3 or 6 ends the search.
                    For img As Short = 1 To numImages
                        imageType = br.ReadByte()
                        adress = br.ReadInt32()
                        size = br.ReadInt32()

                        If (imageType = 2) Then
                            fs.Seek(adress, SeekOrigin.Begin)
                            ' Reads two header fields from the stored data, the UInt16 at 14 bytes
                            ' in and the UInt32 at 20 bytes in; the stream is then rewound so the
                            ' data is copied whole.
                            br.ReadBytes(14)
                            Dim bitsPerPixel As UInt16 = br.ReadUInt16()
                            br.ReadBytes(4)
                            Dim colorTableSize As UInt32 = br.ReadUInt32()

                            fs.Seek(adress, SeekOrigin.Begin)
                            Dim data As Byte() = br.ReadBytes(size)
                            ' For 8 bits per pixel or fewer, a palette of 4 bytes per colour is
                            ' counted; for example, 8 bits gives 4 * 256 = 1024. Deeper images get
                            ' 0.
                            Dim colorCount As UInteger = CUInt(If((bitsPerPixel < 9), (4 * (2 ^ bitsPerPixel)), 0))
                            Using msBmp As MemoryStream = New MemoryStream()
                                Using bw As BinaryWriter = New BinaryWriter(msBmp)
                                    ' The stored data lacks a bitmap file header, so one is
                                    ' written in front of it: signature, total size, two reserved
                                    ' zero words and the pixel offset, which is 54 bytes plus the
                                    ' palette, e.g. 1078 for 8 bits per pixel.
                                    bw.Write(CUShort(&H4D42))
                                    bw.Write(CUInt(&H36 + colorCount + colorTableSize))
                                    bw.Write(CUShort(0))
                                    bw.Write(CUShort(0))
                                    bw.Write(CUInt(&H36 + colorCount))
                                    bw.Write(data)
                                    msBmp.Position = 0
                                    Using thumb As Bitmap = New Bitmap(msBmp)
                                        ' A Bitmap built from a stream needs that stream for its
                                        ' whole life, so a copy is returned before the stream is
                                        ' disposed.
                                        Return New Bitmap(thumb)
                                    End Using
                                End Using
                            End Using
                        ElseIf (imageType = 6) Then
                            fs.Seek(adress, SeekOrigin.Begin)
                            Using ms As MemoryStream = New MemoryStream()
                                ' Copies everything from the image start to the end of the file,
                                ' since the second argument is only the buffer size; the decoder
                                ' then reads from the start of that copy.
                                fs.CopyTo(ms, adress)
                                ms.Position = 0
                                Using thumb As Image = Bitmap.FromStream(ms)
                                    Return New Bitmap(thumb)
                                End Using
                            End Using
                        ElseIf (imageType = 3) Then
                            ' Type 3 ends the search with Nothing even if a later entry holds a
                            ' usable image.
                            Return Nothing
                        End If
                    Next

                End Using

            End Using
        Catch Exception As System.Exception
            Return Nothing
        End Try

        ' Reached when no entry has type 2, 3 or 6.
        Return Nothing
    End Function
End Class
