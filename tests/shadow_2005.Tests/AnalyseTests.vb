Imports shadow_2005
Imports System.IO
Imports System.Reflection

''' <summary>
''' The Analyse window's jobs. Each test starts the program, adds a tree standing in the south end
''' of a new area, sets June 21st at noon and a scan range of June from 8am to 8pm, opens Tools >
''' Open Analyse Window and, unless told not to, runs Scanner > Start New Scan at 60 minutes.
''' </summary>
Public Class AnalyseTests
    Implements IDisposable
    ''' <summary>
    ''' Public and NonPublic together let the helpers reach designer controls and private members
    ''' alike.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder, which Dispose
    ''' deletes.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ana_tests_" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        ' WithAnalyser creates the folder, so it may not exist, and Directory.Delete would throw
        ' DirectoryNotFoundException on a missing one.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
    End Sub

    Private Shared Function Invoke(o As Object, name As String, ParamArray args() As Object) As Object
        ' GetMethod by name alone throws AmbiguousMatchException for an overloaded name; passing
        ' no arguments calls a parameterless method.
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Shared Function Field(o As Object, name As String, Optional t As Type = Nothing) As Object
        ' t lets a caller read a private field declared on a base type, which GetField on the
        ' derived type does not return; Pick uses it for FileDialog.
        Return If(t, o.GetType()).GetField(name, Flags).GetValue(o)
    End Function

    Private Sub WithAnalyser(job As Action(Of Form1, analyse), Optional scanFirst As Boolean = True)
        Directory.CreateDirectory(dir)
        ' Every message box during the run is answered Yes.
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.OnForm = Function(f)
                        ' The callback is called again while it returns False, so setup waits
                        ' until the main form's handle exists.
                        If Not (TypeOf f Is Form1 AndAlso f.IsHandleCreated) Then Return False
                        ' A tree is added and then an area, so current_tree and current_area point
                        ' at the new ones when the tree is placed.
                        Invoke(f, "atree_m_Click", Nothing, EventArgs.Empty)
                        Invoke(f, "add_area")
                        ' The tree is placed from the new area's own point coordinates, so where
                        ' it stands follows the shape add_area gives.
                        trees_xpos(current_tree) = areas_poz(current_area - 1, 1, 0)
                        trees_ypos(current_tree) = areas_poz(current_area - 1, 4, 1) - 30
                        ' cmin is minutes past midnight, so 720 is 12 × 60; cmonth and cday count
                        ' from zero, as the raw-text test pairs Scanned(w, 5, 20, 720) with a line
                        ' starting 6,21.
                        cmin = 720 : cday = 20 : cmonth = 5
                        ' dsp_scrn recomputes curr_overlap_area and overlap_area, which the tests
                        ' read as the plan view's shade.
                        Invoke(f, "dsp_scrn")
                        ' The month range is zero-based with an exclusive end: 5 to 6 gives the 30
                        ' NewDay records asserted below, and 5 to 7 gives 61.
                        scan_start_v = 5 : scan_end_v = 6 : scan_start_h = 8 : scan_end_h = 20
                        ana_ctree = True
                        ' oaw shows the module's analyse_win, which is the window handed to the
                        ' job; acc_60 sets the 60-minute interval that the status text later
                        ' reports.
                        DirectCast(f, Form1).oaw.PerformClick()
                        analyse_win.acc_60.PerformClick()
                        ' Tests that change settings before their own scan pass False here.
                        If scanFirst Then analyse_win.MenuItem16.PerformClick()
                        job(DirectCast(f, Form1), analyse_win)
                        f.Close()
                        Return True
                    End Function
        ' Closing the program disposes the module's pens and analyser; a start in this process
        ' makes them anew, as a new process would.
        ui.Run(Sub()
                   ' Invoking the type initializer re-runs main_code's Shared constructor on the
                   ' type already loaded, so its Shared fields are set again before Main.
                   GetType(main_code).TypeInitializer.Invoke(Nothing, Nothing)
                   Form1.Main()
               End Sub, 180)
    End Sub

    ' Answers the dialog that menu opens as a user would: a file dialog with file typed in and its
    ' Open or Save button, any other with its OK button.
    Private Shared Sub Pick(dlg As CommonDialog, file As String, menu As MenuItem)
        ' File dialogs keep these fields on FileDialog, so kind sends GetField there; any other
        ' dialog keeps its own type.
        Dim kind = If(TypeOf dlg Is FileDialog, GetType(FileDialog), dlg.GetType())
        ' A Windows Forms timer ticks on this thread while the dialog's modal loop runs, so its
        ' handler can reach the dialog that the PerformClick below blocks on.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = DirectCast(Field(dlg, "form", kind), Form)
                               ' Until the dialog's form exists and shows, a tick does nothing and
                               ' the next one tries again 100 ms later.
                               If f Is Nothing OrElse Not f.Visible Then Exit Sub
                               t.Stop()
                               ' With no file, as for the print dialog, the accept button is
                               ' pressed instead of typing a name.
                               If file Is Nothing Then DirectCast(Field(dlg, "accept_button", kind), Button).PerformClick() : Exit Sub
                               DirectCast(Field(dlg, "fileNameComboBox", kind), ComboBox).Text = file
                               DirectCast(Field(dlg, "openSaveButton", kind), Button).PerformClick()
                           End Sub
        t.Start()
        ' PerformClick returns only after the dialog has closed, so the timer is disposed after
        ' the answer.
        menu.PerformClick()
        t.Dispose()
    End Sub

    Private Shared Sub Mouse(w As analyse, what As String, x As Integer, y As Integer)
        ' Calls Control's protected OnMouseDown, OnMouseMove or OnMouseUp on the picture box, so
        ' the window's handlers run as for a left-button press at x and y.
        GetType(Control).GetMethod("OnMouse" & what, Flags).Invoke(w.ana_pb, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' The scan's value for a day and minute, as the reader gets it back from the scan file.
    Private Shared Function Scanned(w As analyse, m As Byte, d As Byte, t As Short) As Byte
        ' get_dayz_code fills socky with one day's values, indexed by minute, for a month and day
        ' counted from zero.
        Assert.True(Invoke(w, "get_dayz_code", m, d, t, CByte(1), False))
        Return DirectCast(Field(w, "socky"), Byte())(t)
    End Function

    Private Shared Function ScanFile() As String()
        ' The scan file sits under napp_path and is rewritten by each scan or load, so every read
        ' shows the current buffer.
        Return File.ReadAllLines(napp_path & "ana_year_scan_file.tmp")
    End Function

    <Fact>
    Public Sub Open_window_shows_an_empty_scan_buffer()
        WithAnalyser(Sub(f, w)
                         Assert.True(w.Visible)
                         Assert.Contains("Scan buffer is empty", w.ai22_lab.Text)
                         Assert.Equal("", w.atb.Text)
                         ' mn_ss saves the scan, and it stays disabled while there is nothing to
                         ' save.
                         Assert.False(w.mn_ss.Enabled)
                     End Sub, False)
    End Sub

    <Fact>
    Public Sub Start_new_scan_writes_the_shaded_share_that_the_plan_view_shows()
        WithAnalyser(Sub(f, w)
                         Dim noon = 100 * curr_overlap_area / area_area
                         ' 900 minutes is 3pm, which gives a second plan-view figure to compare
                         ' with the same minute of the scan.
                         cmin = 900 : Invoke(f, "dsp_scrn")
                         Dim three = 100 * curr_overlap_area / area_area
                         ' The scan runs after both readings, so it is compared against what the
                         ' plan view showed at each time.
                         w.MenuItem16.PerformClick()
                         Assert.InRange(noon, 50, 100)
                         ' Scanned returns a whole-number byte, and the two-point band allows for
                         ' that rounding.
                         Assert.InRange(Scanned(w, 5, 20, 720), noon - 2, noon + 2)
                         Assert.InRange(Scanned(w, 5, 20, 900), three - 2, three + 2)
                         Dim lines = ScanFile()
                         Assert.Equal({"ScanStat", "1", "ScanId"}, lines.Take(3))
                         Assert.Equal(30, lines.Count(Function(l) l = "NewDay"))
                         Assert.Equal("EndScan", lines.Last())
                         ' anaz is True while a scan runs, as the Escape test relies on, and must
                         ' be False once the scan ends.
                         Assert.False(anaz)
                         ' And rather than AndAlso, so both menus are read.
                         Assert.True(w.mn_ss.Enabled And w.tsb.Enabled)
                     End Sub, False)
    End Sub

    <Fact>
    Public Sub Scanning_all_trees_merges_their_shade_as_the_plan_view_does()
        WithAnalyser(Sub(f, w)
                         Invoke(f, "atree_m_Click", Nothing, EventArgs.Empty)
                         ' A second tree at the area's point 0 adds shade that the first does not
                         ' cover.
                         trees_xpos(current_tree) = areas_poz(current_area - 1, 0, 0)
                         trees_ypos(current_tree) = areas_poz(current_area - 1, 0, 1)
                         Invoke(f, "dsp_scrn")
                         Dim one = 100 * curr_overlap_area / area_area, all = 100 * overlap_area / area_area
                         ' acto switches the scan to all trees, which the text box later reports
                         ' as Multiple - All Trees.
                         w.acto.PerformClick()
                         w.MenuItem16.PerformClick()
                         ' The two figures are more than 5 apart, so with the ±2 band only the
                         ' merged figure can match the scan.
                         Assert.True(all > one + 5)
                         Assert.InRange(Scanned(w, 5, 20, 720), all - 2, all + 2)
                         Assert.Contains("Multiple - All Trees", w.atb.Text)
                     End Sub, False)
    End Sub

    <Fact>
    Public Sub Escape_stops_the_scan_and_keeps_what_was_scanned()
        WithAnalyser(Sub(f, w)
                         ' End month 10 gives months 5 to 9, 30 + 31 + 31 + 30 + 31 = 153 days,
                         ' more than the upper bound asserted below, so reaching that bound shows
                         ' the scan stopped early.
                         scan_end_v = 10
                         Dim t As New Timer With {.Interval = 1}
                         ' The 1 ms timer waits for anaz, then stops itself and sends Escape
                         ' through the window's OnKeyDown; this only works because the timer ticks
                         ' while the scan runs.
                         AddHandler t.Tick, Sub() If anaz Then t.Stop() : Invoke(w, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                         t.Start()
                         w.MenuItem16.PerformClick()
                         t.Dispose()
                         Dim lines = ScanFile()
                         Assert.InRange(lines.Count(Function(l) l = "NewDay"), 1, 121)
                         Assert.Equal("EndScan", lines.Last())
                         Assert.False(anaz)
                         Assert.True(w.mn_ss.Enabled)
                     End Sub, False)
    End Sub

    <Fact>
    Public Sub Point_target_scan_marks_shaded_minutes_with_100()
        WithAnalyser(Sub(f, w)
                         Invoke(f, "add_point")
                         areas_poz(current_area - 1, 0, 0) = CShort(trees_xpos(current_tree))
                         ' The point target is placed 40 less than the tree's y, on the tree's x.
                         areas_poz(current_area - 1, 0, 1) = CShort(trees_ypos(current_tree) - 40)
                         ' As drawing a tree with a crown base over 10 m in a low sun leaves it: the scan
                         ' works out its own.
                         shad_shgt = 150000
                         w.MenuItem16.PerformClick()
                         ' A point target stores 100 for a shaded minute rather than a share.
                         Assert.Equal(100, Scanned(w, 5, 20, 720))
                         Assert.Contains("POINT (New Point)", w.atb.Text)
                         Assert.False(w.dfyg.Enabled)
                     End Sub, False)
    End Sub

    <Fact>
    Public Sub Views_recolour_and_relayout_the_graph()
        WithAnalyser(Sub(f, w)
                         ' The pixel column 240 is (720 − 120) / 2.5, the noon column on the scale
                         ' the day-and-time test uses; ofst_x is read again on each call because
                         ' the views move the layout.
                         Dim at = Function() DirectCast(w.ana_pb.Image, Bitmap).GetPixel(CInt(Field(w, "ofst_x")) + 240, CInt(Invoke(w, "calc_vpix", CByte(5), CByte(20))))
                         Assert.Equal(ana_col_100.ToArgb(), at().ToArgb())
                         w.vgs.PerformClick()
                         Dim grey = at()
                         ' After vgs the pixel has equal channels and is dark.
                         Assert.True(grey.R = grey.G And grey.G = grey.B And grey.R < 100)
                         w.vbwb.PerformClick()
                         Assert.Equal(Color.FromArgb(0, 0, 0).ToArgb(), at().ToArgb())
                         ' hpg moves the graph's top offset from 36 to 85.
                         Assert.Equal(36, CInt(Field(w, "ofst_y")))
                         w.hpg.PerformClick()
                         Assert.Equal(85, CInt(Field(w, "ofst_y")))
                         Assert.Equal(Color.Black.ToArgb(), at().ToArgb())
                         w.hpg.PerformClick()
                         w.dfyg.PerformClick()
                         w.myp.PerformClick()
                         Assert.Contains("Period: ALL DAYS", w.atb.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Picking_a_day_and_time_redraws_the_percentages_for_it()
        WithAnalyser(Sub(f, w)
                         w.dfyg.PerformClick()
                         ' For 10am: (600 − 120) / 2.5 = 192 pixels after ofst_x + 1.
                         Dim x = CInt(Field(w, "ofst_x")) + 1 + (600 - 120) / 2.5
                         ' The row comes from calc_vpix for month 5, day 9, both zero-based, hence
                         ' the 10th in the period text.
                         Mouse(w, "Down", x, Invoke(w, "calc_vpix", CByte(5), CByte(9)))
                         Mouse(w, "Up", x, 0)
                         Assert.Contains("Period: 10th June", w.atb.Text)
                         ' The text shows that minute's scan value in brackets, read back here
                         ' with Scanned.
                         Assert.Contains("10.00am  (" & Scanned(w, 5, 9, 600) & "%)", w.atb.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Dragging_the_end_month_marker_sets_the_next_scan_range()
        WithAnalyser(Sub(f, w)
                         ' Four pixels past mark_x lands on the month markers; the press is on
                         ' month 6's row, where the end marker sits after setup.
                         Dim x = CInt(Field(w, "mark_x")) + 4
                         Mouse(w, "Down", x, Invoke(w, "calc_vmpix", CByte(6)))
                         ' The move goes 20 pixels past month 7's row, and the end month still
                         ' lands on 7.
                         Mouse(w, "Move", x, Invoke(w, "calc_vmpix", CByte(7)) + 20)
                         Mouse(w, "Up", x, 0)
                         Assert.Equal(7, scan_end_v)
                         w.MenuItem16.PerformClick()
                         Dim lines = ScanFile()
                         ' The line after ScanVe holds the end month, and the 61 days are 30 + 31
                         ' for months 5 and 6, since the end is exclusive.
                         Assert.Equal("7", lines(Array.IndexOf(lines, "ScanVe") + 1))
                         Assert.Equal(61, lines.Count(Function(l) l = "NewDay"))
                     End Sub, False)
    End Sub

    <Fact>
    Public Sub Save_and_load_scan_file_bring_a_scan_back()
        WithAnalyser(Sub(f, w)
                         Dim axf = Path.Combine(dir, "june.axf")
                         ' mn_ss through the save dialog writes the buffer, which must equal the
                         ' temp scan file line for line.
                         Pick(w.sfd, axf, w.mn_ss)
                         Assert.Equal(ScanFile(), File.ReadAllLines(axf))
                         ' A 30-minute rescan replaces the buffer, so the reload must bring the
                         ' 60-minute scan back.
                         w.acc_30.PerformClick()
                         w.MenuItem16.PerformClick()
                         Assert.Contains("Interval:  30 mins.", w.atb.Text)
                         Pick(w.ofd, axf, w.MenuItem11)
                         Assert.Contains("Interval:  60 mins.", w.atb.Text)
                         Assert.Equal(File.ReadAllLines(axf), ScanFile())
                     End Sub)
    End Sub

    <Fact>
    Public Sub Loading_a_file_that_holds_no_scan_empties_the_buffer()
        WithAnalyser(Sub(f, w)
                         Dim junk = Path.Combine(dir, "junk.axf")
                         File.WriteAllText(junk, "not a scan")
                         Pick(w.ofd, junk, w.MenuItem11)
                         Assert.Contains("Scan buffer is empty", w.ai22_lab.Text)
                         Assert.Equal("", w.atb.Text)
                         Assert.False(w.mn_ss.Enabled)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Loading_a_scan_file_with_an_unreadable_height_leaves_the_buffer_free_for_the_next_load()
        WithAnalyser(Sub(f, w)
                         Dim good = Path.Combine(dir, "good.axf"), bad = Path.Combine(dir, "bad.axf")
                         Pick(w.sfd, good, w.mn_ss)
                         Dim lines = File.ReadAllLines(good)
                         ' Only the value after ScanStatHeight is made unreadable; the rest of the
                         ' file stays valid.
                         lines(Array.IndexOf(lines, "ScanStatHeight") + 1) = "high"
                         File.WriteAllLines(bad, lines)
                         ' The failed load must not leave the buffer held, so the good file loads
                         ' right after it and must match.
                         Pick(w.ofd, bad, w.MenuItem11)
                         Pick(w.ofd, good, w.MenuItem11)
                         Assert.Equal(File.ReadAllLines(good), ScanFile())
                         Assert.Contains("Interval:  60 mins.", w.atb.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Raw_text_file_holds_one_line_per_shaded_minute()
        WithAnalyser(Sub(f, w)
                         Dim txt = Path.Combine(dir, "june.txt")
                         Pick(w.sfd, txt, w.mn_st)
                         Dim lines = File.ReadAllLines(txt)
                         ' The text file has one line for each NewTime record in the scan file.
                         Assert.Equal(ScanFile().Count(Function(l) l = "NewTime"), lines.Length)
                         ' The line reads month and day counted from one, the day's number in the
                         ' year, the minute, and then the scanned value.
                         Assert.Contains("6,21,172,720," & Scanned(w, 5, 20, 720), lines)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Saved_and_copied_images_leave_the_markers_out()
        WithAnalyser(Sub(f, w)
                         Dim bmp = Path.Combine(dir, "graph.BMP")
                         Dim x = CInt(Field(w, "mark_x")) + 4, y = CInt(Invoke(w, "calc_vpix", CByte(5), CByte(20)))
                         ' On screen, the red marker covers this pixel.
                         Assert.Equal(Color.Red.ToArgb(), DirectCast(w.ana_pb.Image, Bitmap).GetPixel(x, y).ToArgb())
                         ' MenuItem1 saves the graph at the picture box's width, with white where
                         ' the marker was.
                         Pick(w.sfd, bmp, w.MenuItem1)
                         Using saved As New Bitmap(bmp)
                             Assert.Equal(w.ana_pb.Width, saved.Width)
                             Assert.Equal(Color.White.ToArgb(), saved.GetPixel(x, y).ToArgb())
                         End Using
                         ' After MenuItem5, the on-screen image still has its marker.
                         w.MenuItem5.PerformClick()
                         Assert.Equal(Color.Red.ToArgb(), DirectCast(w.ana_pb.Image, Bitmap).GetPixel(x, y).ToArgb())
                     End Sub)
    End Sub

    <Fact>
    Public Sub Print_image_prints_the_graph_on_one_page()
        WithAnalyser(Sub(f, w)
                         Dim pages = 0
                         ' Counting PrintPage events on pdoc shows how many pages the print asks
                         ' for; Pick answers the print dialog with its accept button.
                         AddHandler w.pdoc.PrintPage, Sub(s, e) pages += 1
                         Pick(w.pdia, Nothing, w.MenuItem6)
                         Assert.Equal(1, pages)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Textbox_modes_list_the_graphs_and_save_to_a_file()
        WithAnalyser(Sub(f, w)
                         Assert.Contains("[Day,range,(duration)]", w.atb.Text)
                         ' nl is the newline the box puts before each day row.
                         Assert.Contains(nl & "21st   ", w.atb.Text)
                         w.dftg.PerformClick()
                         ' get_dayz_code also fills socky_ver, read at 171, the zero-based form of
                         ' the day number 172 in the raw-text test.
                         Invoke(w, "get_dayz_code", CByte(5), CByte(20), CShort(720), CByte(1), False)
                         Assert.Contains("21st June  (" & DirectCast(Field(w, "socky_ver"), Byte())(171) & "%)", w.atb.Text)
                         Dim txt = Path.Combine(dir, "box.txt")
                         Assert.True(w.tsb.Enabled)
                         Pick(w.sfd, txt, w.tsb)
                         Assert.Equal(w.atb.Text, File.ReadAllText(txt))
                     End Sub)
    End Sub

    <Fact>
    Public Sub Close_hides_the_window_and_keeps_the_scan()
        WithAnalyser(Sub(f, w)
                         Dim text = w.atb.Text
                         ' MenuItem2 hides the window rather than disposing it, so oaw shows the
                         ' same window again with its text unchanged.
                         w.MenuItem2.PerformClick()
                         Assert.False(w.Visible)
                         Assert.False(w.IsDisposed)
                         f.oaw.PerformClick()
                         Assert.True(w.Visible)
                         Assert.Equal(text, w.atb.Text)
                     End Sub)
    End Sub
End Class
