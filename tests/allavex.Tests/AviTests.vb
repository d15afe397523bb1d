Imports System.Drawing
Imports System.IO
Imports allavex
Imports Xunit

' Make AVI: animator hands each frame to avi_module.AviWriter, which writes a RIFF AVI file.
Public Class AviTests

    Private Shared Function i32(d As Byte(), ofs As Integer) As Integer
        Return BitConverter.ToInt32(d, ofs)
    End Function

    ''' <summary>
    ''' Reads the four-character chunk code at ofs, which RIFF stores in ASCII.
    ''' </summary>
    Private Shared Function tag(d As Byte(), ofs As Integer) As String
        Return System.Text.Encoding.ASCII.GetString(d, ofs, 4)
    End Function

    Private Shared Function avi_work_space() As String
        ' Each test gets a fresh work folder with the Active\Animation folder the animator writes
        ' into, and anim_autoFNm set so the program names the file.
        Dim wp As String = Path.Combine(Path.GetTempPath(), "h7_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(wp, "Active", "Animation"))
        system_work_path = wp
        anim_autoFNm = True
        data_count = 0                      ' an empty site, whatever the tests before it left
        For k As Integer = 0 To 11          ' as the main window's start fills them
            months(k) = MonthName(k + 1) : months_dc(k) = 30
        Next
        Return wp
    End Function

    ' 10 am to 2 pm in half minutes, then Create, with a click of the given button already
    ' waiting for the frame loop's DoEvents.
    Private Shared Sub create_with_click_waiting(an As animator, waiting As Button)
        an.ts_st_combo.SelectedIndex = 7
        an.ts_et_combo.SelectedIndex = 1
        an.iv_et_combo.SelectedIndex = 1
        ' BeginInvoke only queues the click, so it runs at the first DoEvents inside the frame
        ' loop that Button1's click starts, not before it.
        an.BeginInvoke(New Action(AddressOf waiting.PerformClick))
        an.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub Make_avi_writes_one_frame_per_time_step_of_the_map_size()
        Dim wp As String = avi_work_space()
        Dim an As animator = Nothing
        Dim u As New UiDriver()
        u.Run(Sub()
                  an = New animator()
                  an.Show()
                  ' Create clicked again while frames are written starts no second file.
                  create_with_click_waiting(an, an.Button1)
              End Sub)
        ' 10 am to 2 pm is 240 minutes, 480 half-minute steps, and the first time makes 481
        ' frames.
        Assert.Equal("481", an.pro_tt_lab.Text)
        Assert.Equal("ArbShad_21st_June.avi", Path.GetFileName(avi_LAST_filename))
        ' A second file would have taken the _1 name.
        Assert.False(File.Exists(Path.Combine(wp, "Active", "Animation", "ArbShad_21st_June_1.avi")))
        Dim d As Byte() = File.ReadAllBytes(Path.Combine(wp, "Active", "Animation", "ArbShad_21st_June.avi"))
        Assert.Equal("RIFF", tag(d, 0))
        ' The RIFF size counts everything after its own tag and size field, 8 bytes.
        Assert.Equal(d.Length - 8, i32(d, 4))
        Assert.Equal(481, i32(d, 48))
        ' The frames have the size of the map bitmap m_bit.
        Assert.Equal(m_bit.Width, i32(d, 64))
        Assert.Equal(m_bit.Height, i32(d, 68))
        Directory.Delete(wp, True)
    End Sub

    <Fact>
    Public Sub Closing_the_dialog_while_frames_are_written_stops_after_the_frame_and_closes_the_file()
        Dim wp As String = avi_work_space()
        ' OnForm gets the animator once ShowDialog shows it, from the program's loop, and queues
        ' Button2's click into the frame loop.
        Dim u As New UiDriver With {.OnForm = Function(f)
                                                   create_with_click_waiting(DirectCast(f, animator), DirectCast(f, animator).Button2)
                                                   Return True
                                               End Function}
        u.Run(Sub()
                  Using an As New animator()
                      an.ShowDialog()
                  End Using
              End Sub)
        Dim d As Byte() = File.ReadAllBytes(avi_LAST_filename)
        ' A size field matching the file length and a frame count of 1 show that the file was
        ' closed after the first frame.
        Assert.Equal(d.Length - 8, i32(d, 4))
        Assert.Equal(1, i32(d, 48))
        Directory.Delete(wp, True)
    End Sub

    <Fact>
    Public Sub Frames_written_give_a_riff_avi_with_their_count_size_and_rows_bottom_up()
        Dim f As String = Path.Combine(Path.GetTempPath(), "h7_" & Guid.NewGuid().ToString("N") & ".avi")
        Dim w As New avi_module.AviWriter()
        Assert.True(w.OpenAVIi(f, 25))
        For i As Integer = 0 To 2
            Using b As New Bitmap(70, 40)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(Color.Blue)
                End Using
                b.SetPixel(0, 0, Color.Red)
                w.AddFrame(b)
            End Using
        Next
        w.Close()
        Assert.Equal(3, frames_processed)

        Dim d As Byte() = File.ReadAllBytes(f)
        Assert.Equal("RIFF", tag(d, 0))
        Assert.Equal(d.Length - 8, i32(d, 4))
        Assert.Equal("AVI ", tag(d, 8))
        Assert.Equal("avih", tag(d, 24))
        Assert.Equal(3, i32(d, 48))      ' total frames
        Assert.Equal(70, i32(d, 64))
        Assert.Equal(40, i32(d, 68))
        Assert.Equal("vids", tag(d, 108))
        Assert.Equal(1, i32(d, 128))     ' scale
        Assert.Equal(25, i32(d, 132))    ' rate
        Assert.Equal(3, i32(d, 140))     ' stream length
        Assert.Equal(24, BitConverter.ToInt16(d, 186))
        Assert.Equal("movi", tag(d, 220))
        ' 70 pixels of 3 bytes make rows of 212 bytes; the top-left red pixel is in the last row.
        Assert.Equal("00db", tag(d, 224))
        Assert.Equal(212 * 40, i32(d, 228))
        ' Frame data starts at 232, after the 00db tag and its size; pixels are stored blue,
        ' green, red, so the red pixel reads 0, 0, 255 and the blue bottom row 255, 0, 0.
        Dim top_row As Integer = 232 + 212 * 39
        Assert.Equal({0, 0, 255}, {CInt(d(top_row)), CInt(d(top_row + 1)), CInt(d(top_row + 2))})
        Assert.Equal({255, 0, 0}, {CInt(d(232)), CInt(d(233)), CInt(d(234))})
        ' idx1 follows three chunks of 8 header bytes and 8480 data bytes each, and holds one
        ' 16-byte entry per frame.
        Dim idx As Integer = 224 + 3 * (8 + 212 * 40)
        Assert.Equal("idx1", tag(d, idx))
        Assert.Equal(3 * 16, i32(d, idx + 4))
        ' The second entry's offset field lies 8 bytes into it; movi at 220 puts the first chunk
        ' at offset 4 and the second at 4 + 8 + 8480.
        Assert.Equal(4 + 8 + 212 * 40, i32(d, idx + 8 + 16 + 8))   ' second frame's offset from "movi"
        File.Delete(f)
    End Sub

    <Fact>
    Public Sub A_file_that_cannot_be_made_is_refused()
        Dim w As New avi_module.AviWriter()
        ' The folder named by a new Guid does not exist, so the file cannot be made and OpenAVIi
        ' returns False rather than throwing.
        Assert.False(w.OpenAVIi(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "x.avi"), 25))
    End Sub

End Class
