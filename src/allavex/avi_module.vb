Imports System.Drawing.Imaging
Imports System.IO

Namespace allavex
''' <summary>
''' Writes the animation as a standard AVI file: one video stream of uncompressed 24-bit frames
''' (DIB, bottom-up rows) with an idx1 index. The frame size is taken from the first frame.
''' </summary>
Module avi_module

    Friend frames_processed As Integer = 0 ' frames written to the open file.

    Friend Class AviWriter

        ' RIFF header, hdrl list (avih, strl with strh and strf) and the movi list header.
        Private Const HEADER_SIZE As Integer = 224
        Private fs As FileStream
        Private bw As BinaryWriter
        Private fps As Integer
        Private width, height, frame_bytes As Integer
        Private idx As New List(Of Integer) ' chunk offsets from the "movi" tag.

        ''' <summary>
        ''' Creates the file and leaves room for the headers, which Close writes once the frame
        ''' count is known. False when the file cannot be created, for example when it is in use.
        ''' </summary>
        Friend Function OpenAVIi(ByVal path As String, ByVal fpss As Integer) As Boolean
            Try
                fs = New FileStream(path, FileMode.Create, FileAccess.Write)
            Catch
                Return False
            End Try
            bw = New BinaryWriter(fs)
            fps = fpss
            If fps < 1 Then fps = 1
            width = 0 : height = 0 : frame_bytes = 0
            idx.Clear()
            frames_processed = 0
            bw.Write(New Byte(HEADER_SIZE - 1) {})
            Return True
        End Function

        ''' <summary>
        ''' Appends the frame as a "00db" chunk. A frame of another size is scaled to the first.
        ''' </summary>
        Friend Sub AddFrame(ByVal frame As Bitmap)
            If width = 0 Then
                width = frame.Width
                height = frame.Height
                frame_bytes = ((width * 3 + 3) \ 4) * 4 * height
            End If
            Dim fb As New Bitmap(width, height, PixelFormat.Format24bppRgb)
            Using g As Graphics = Graphics.FromImage(fb)
                g.DrawImage(frame, 0, 0, width, height)
            End Using
            Dim bd As BitmapData = fb.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            Dim row_bytes As Integer = frame_bytes \ height
            Dim row(row_bytes - 1) As Byte
            idx.Add(CInt(fs.Position) - (HEADER_SIZE - 4))
            bw.Write(System.Text.Encoding.ASCII.GetBytes("00db"))
            bw.Write(frame_bytes)
            ' DIB rows run from the bottom of the picture up.
            For y As Integer = height - 1 To 0 Step -1
                System.Runtime.InteropServices.Marshal.Copy(IntPtr.Add(bd.Scan0, y * bd.Stride), row, 0, Math.Min(row_bytes, Math.Abs(bd.Stride)))
                bw.Write(row)
            Next
            fb.UnlockBits(bd)
            fb.Dispose()
            frames_processed += 1
        End Sub

        ''' <summary>
        ''' Writes the index and then the headers over the space left at the start.
        ''' </summary>
        Friend Sub Close()
            If bw Is Nothing Then Exit Sub
            Dim movi_size As Integer = CInt(fs.Position) - (HEADER_SIZE - 4)
            fourcc("idx1") : bw.Write(idx.Count * 16)
            For Each ofs As Integer In idx
                fourcc("00db") : bw.Write(&H10) : bw.Write(ofs) : bw.Write(frame_bytes)
            Next
            Dim file_size As Integer = CInt(fs.Position)
            fs.Seek(0, SeekOrigin.Begin)
            fourcc("RIFF") : bw.Write(file_size - 8) : fourcc("AVI ")
            fourcc("LIST") : bw.Write(192) : fourcc("hdrl")
            fourcc("avih") : bw.Write(56)
            bw.Write(1000000 \ fps) : bw.Write(frame_bytes * fps) : bw.Write(0) : bw.Write(&H10)
            bw.Write(idx.Count) : bw.Write(0) : bw.Write(1) : bw.Write(frame_bytes)
            bw.Write(width) : bw.Write(height) : bw.Write(New Byte(15) {})
            fourcc("LIST") : bw.Write(116) : fourcc("strl")
            fourcc("strh") : bw.Write(56) : fourcc("vids") : fourcc("DIB ")
            bw.Write(0) : bw.Write(0) : bw.Write(0) : bw.Write(1) : bw.Write(fps) : bw.Write(0)
            bw.Write(idx.Count) : bw.Write(frame_bytes) : bw.Write(-1) : bw.Write(0)
            bw.Write(CShort(0)) : bw.Write(CShort(0)) : bw.Write(CShort(width)) : bw.Write(CShort(height))
            fourcc("strf") : bw.Write(40)
            bw.Write(40) : bw.Write(width) : bw.Write(height) : bw.Write(CShort(1)) : bw.Write(CShort(24))
            bw.Write(0) : bw.Write(frame_bytes) : bw.Write(0) : bw.Write(0) : bw.Write(0) : bw.Write(0)
            fourcc("LIST") : bw.Write(movi_size) : fourcc("movi")
            bw.Close()
            bw = Nothing
        End Sub

        Private Sub fourcc(ByVal tag As String)
            bw.Write(System.Text.Encoding.ASCII.GetBytes(tag))
        End Sub

    End Class

End Module
End Namespace
