' Runs shadow scans over target areas and points and draws the results as a day-by-minute chart,
' with one pixel row per day of the year and one column per 2.5 minutes from 2am, plus a key and a
' scan details block beside it. A scan started from scan_but walks every chosen target, month, day
' and sample time and asks the shadow module whether any tree or house shadow covers the target.
' For each target it writes a letter-keyed header and one X line per sampled minute to a .tmp
' file, then copies that to a uniquely named .ssf file in the dump folder. The same X lines are
' drawn at once through do_a_graph_line_chunk; later, load_disp_shadd_file reads them back to
' redraw a saved scan, and load_calc_shadd_filee reads them to build a clipboard table. The Dsp_
' fields hold the header of whichever scan is shown, and disp_whichy picks overlap-percentage or
' free-area colouring. ANAzzING is checked after each day while Application.DoEvents runs, so the
' STOP button and form closing can end a scan early.
Imports System.Math
Imports System.IO
Namespace allavex
Public Class ana_form
    ''' <summary>
    ''' Drawing surface over an_bit, created in setup_screenn; every drawing method here uses it, so
    ''' setup_screenn must run before any of them.
    ''' </summary>
    Dim an_gra As Graphics
    Dim an_bit As Bitmap
    Dim ana_loop As Short
    Dim ana_loop2 As Short
    Dim ana_loop3 As Short
    ''' <summary>
    ''' Current pixel row, shared by the key drawing, the chunk drawer and the scan progress marker;
    ''' each of them overwrites it.
    ''' </summary>
    Dim verty As Integer = 0
    ''' <summary>
    ''' Pixel row of the first day of the year; the day with day-of-year index n is drawn at ofst_y
    ''' + n.
    ''' </summary>
    Dim ofst_y As Integer = 56
    ''' <summary>
    ''' Pixel column for 2am; each pixel to the right is 2.5 minutes, so one hour spans 24 pixels.
    ''' </summary>
    Const ofst_xi As Integer = 45
    ''' <summary>
    ''' 0 colours rows by overlap percentage and 1 by free area; point scans ignore it both in the
    ''' key and in the plotted rows.
    ''' </summary>
    Dim disp_whichy As Short = 0
    ''' <summary>
    ''' Four overlap-band colours, 1-25% up to 76-100%, loaded by set_kolz; index 3 also marks a
    ''' fully shadowed point.
    ''' </summary>
    Dim kolz(3) As Color
    ''' <summary>
    ''' Results for the day being scanned, indexed 0 to 1440 by minute of the day; -1 in
    ''' results_percentage marks a minute that was not sampled or had no tree or house evaluated,
    ''' and such minutes are never written or drawn.
    ''' </summary>
    Dim results_percentage(1440) As SByte
    ''' <summary>
    ''' Shadowed area at each sampled minute, capped at the target's area; set to 100 or left at 0
    ''' for point targets.
    ''' </summary>
    Dim results_overlap(1440) As Single
    ''' <summary>
    ''' Unshadowed part of the target area at each sampled minute, the value the free-area view
    ''' colours by.
    ''' </summary>
    Dim results_free(1440) As Single
    ''' <summary>
    ''' Name of the .ssf file in the dump folder that is on display; compared in
    ''' scan_lb_SelectedIndexChanged_1 so reselecting the same file does not redraw it.
    ''' </summary>
    Dim current_load_file_path As String = ""

    ''' <summary>
    ''' Header of the displayed scan, filled from the shadow settings during a live scan or from the
    ''' A to M lines of a scan file; Dsp_scan_type 0 is an area target and 1 a point target.
    ''' </summary>
    Dim Dsp_scan_type As Integer
    Dim Dsp_start_time As Integer
    Dim Dsp_end_time As Integer
    Dim Dsp_start_month As Integer
    Dim Dsp_end_month As Integer
    Dim Dsp_scan_rate As Integer
    Dim Dsp_scan_with_local_time As Boolean
    Dim Dsp_scan_target_name As String
    Dim Dsp_scan_target_area As Single
    Dim Dsp_scan_lat As Single
    Dim Dsp_scan_long As Single
    Dim Dsp_scan_tcountt As Integer
    Dim Dsp_scan_hcount As Integer
    ''' <summary>
    ''' Raised while scan_lb is rebuilt so SelectedIndexChanged does not load a file partway through
    ''' the rebuild.
    ''' </summary>
    Dim ignore_scan_listbox As Boolean = True
    ''' <summary>
    ''' Raised while the display radio buttons are changed in code so disp_free_rb_CheckedChanged
    ''' returns without redrawing.
    ''' </summary>
    Dim ignore_scan_disp_rbb As Boolean = True
    ''' <summary>
    ''' Hour shown in the current time label, cycling through 2 to 12.
    ''' </summary>
    Dim line_count As Short
    ''' <summary>
    ''' Running count of day rows drawn; after the month loop it equals the total number of day rows
    ''' in the grid.
    ''' </summary>
    Dim hold_count As Short

    ''' <summary>
    ''' Draws the chart frame over whatever an_bit already holds: an optional clear and border, the
    ''' title, month labels with dotted lines at each month's first row, dotted hour columns, hour
    ''' labels, and the key that matches Dsp_scan_type and disp_whichy. Called with clr_scrn False
    ''' after plotting, so the grid and key land on top of the data rows.
    ''' </summary>
    Private Sub do_main_graph_linez(ByVal do_tit As Boolean, ByVal clr_scrn As Boolean, ByVal do_key As Boolean)
        If clr_scrn = True Then
            an_gra.Clear(Color.White)
            an_gra.DrawRectangle(Pens.Black, 0, 0, ana_pb.Width - 1, ana_pb.Height - 1)
        End If
        If do_tit = True Then
            ' Point scans always use the first title; area scans switch to the second title in
            ' free-area mode.
            tp = shadow.ana_grid_title1
            If Dsp_scan_type <> 1 Then
                If disp_whichy = 1 Then tp = shadow.ana_grid_title2
            End If
            an_gra.DrawString(tp, pb_txt14, Brushes.Black, 34, 3)
        End If
        Dim start_month As Integer = shadow.start_month
        Dim end_month As Integer = shadow.end_month + 1
        ' Month rows always run over the whole year, so each day keeps the same row whatever month
        ' span a scan used.
        start_month = 0 : end_month = 12
        hold_count = 0
        ' Runs once past the last month to draw the closing line under December; hold_count is the
        ' row offset of the current month's first day.
        For ana_loop = start_month To end_month
            gp_brush.Color = Color.FromArgb(shadow.ana_grid_text_colour)
            ' The three-letter month label sits 8 pixels below the month's first row.
            If ana_loop < end_month Then an_gra.DrawString(Mid(shadow.months(ana_loop), 1, 3), pb_txt8, gp_brush, 20, hold_count + 8 + ofst_y)
            shadow.x1 = 45 : shadow.y1 = hold_count + ofst_y
            shadow.x2 = 480 : shadow.y2 = shadow.y1
            If ana_loop = 12 Then shadow.y1 = shadow.y1 - 1
            gp_brush.Color = Color.FromArgb(shadow.ana_grid_lines_colour)
            ' Dots every 6 pixels, that is every 15 minutes, starting just right of the 2am
            ' column.
            For ana_loop3 = 6 To shadow.x2 - 1 Step 6
                an_gra.FillRectangle(gp_brush, shadow.x1 + ana_loop3, shadow.y1, 1, 1)
            Next
            If ana_loop = end_month Then Exit For
            ' Advances by the month's day count; for example, 31 rows after January when
            ' months_dc(0) is 31.
            hold_count = hold_count + shadow.months_dc(ana_loop)
        Next
        Dim start_time As Integer = shadow.start_time / 60
        Dim end_time As Integer = shadow.end_time / 60
        start_time = start_time - 2 : end_time = end_time - 2
        ' Hour columns 0 to 20 cover 2am to 10pm, 24 pixels apart; column k sits at 45 + 24k, so
        ' column 8 (10am) is at 237.
        start_time = 0 : end_time = 20
        gp_brush.Color = Color.FromArgb(shadow.ana_grid_lines_colour)
        ' Each hour column is a 2-pixel dash on every fourth day row, down the whole year.
        For ana_loop = 0 To hold_count Step 4
            For ana_loop3 = start_time To end_time
                shadow.x1 = ana_loop3 * 24 + ofst_xi
                an_gra.FillRectangle(gp_brush, shadow.x1, ofst_y + ana_loop, 2, 1)
            Next
        Next
        ' Tick row three pixels above the first day row.
        For ana_loop3 = start_time To end_time
            shadow.x1 = ana_loop3 * 24 + ofst_xi
            an_gra.FillRectangle(gp_brush, shadow.x1, ofst_y - 3, 2, 1)
        Next
        gp_brush.Color = Color.FromArgb(shadow.ana_grid_text_colour)
        line_count = 2
        ' Eleven labels, 48 pixels (two hours) apart: 2am, 4, 6, 8, 10, 12, 2, 4, 6, 8, 10pm;
        ' line_count wraps from 14 back to 2 after the 12 label.
        For ana_loop3 = 0 To 10
            shadow.x1 = 39 + ana_loop3 * 48
            ' The two-digit labels 10 and 12 are nudged 6 pixels left, and the 2am and 10pm labels
            ' are shifted further because of their suffixes.
            If ana_loop3 > 3 And ana_loop3 < 6 Then shadow.x1 = shadow.x1 - 6
            If ana_loop3 = 10 Then shadow.x1 = shadow.x1 - 12
            tp = CStr(line_count)
            If ana_loop3 = 0 Then tp = tp + "am" : shadow.x1 = shadow.x1 - 6
            If ana_loop3 = 10 Then tp = tp + "pm"
            an_gra.DrawString(tp, pb_txt8, gp_brush, shadow.x1 + 2, ofst_y - 16)
            line_count = line_count + 2
            If line_count = 14 Then line_count = 2
        Next
        If do_key = True Then
            ' Point key has only 0% and 100%, because a point result is always either 0 or 100.
            If Dsp_scan_type = 1 Then
                gp_pen.Color = Color.FromArgb(shadow.ana_key_lines_colour)
                gp_pen.Width = 1
                Dim kx As Integer = 615 : Dim ky As Integer = 350
                verty = ky
                an_gra.DrawRectangle(gp_pen, kx - 8, ky - 8, 90, 46)
                gp_brush.Color = Color.FromArgb(shadow.ana_percy0_colour)
                an_gra.FillRectangle(gp_brush, kx, verty, 14, 14)
                an_gra.DrawRectangle(gp_pen, kx, verty, 14, 14)
                tp = "0%"
                gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                an_gra.DrawString(tp, pb_txt8, gp_brush, kx + 21, verty + 1)
                verty = verty + 16
                gp_brush.Color = kolz(3)
                an_gra.FillRectangle(gp_brush, kx, verty, 14, 14)
                an_gra.DrawRectangle(gp_pen, kx, verty, 14, 14)
                tp = "100%"
                gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                an_gra.DrawString(tp, pb_txt8, gp_brush, kx + 21, verty + 1)
                gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                tp = "Percentage" + nl + "of Shadow" + nl + "Overlap"
                an_gra.DrawString(tp, pb_txt8, gp_brush, 545, ky - 5)
            Else
                ' Area overlap key: a 0% box, then the four kolz bands in the same order
                ' do_a_graph_line_chunk picks them.
                If disp_whichy = 0 Then
                    gp_pen.Color = Color.FromArgb(shadow.ana_key_lines_colour)
                    gp_pen.Width = 1
                    Dim kx As Integer = 615 : Dim ky As Integer = 345
                    verty = ky
                    an_gra.DrawRectangle(gp_pen, kx - 8, ky - 4, 90, 86)
                    gp_brush.Color = Color.FromArgb(shadow.ana_percy0_colour)
                    an_gra.FillRectangle(gp_brush, kx, verty, 14, 14)
                    an_gra.DrawRectangle(gp_pen, kx, verty, 14, 14)
                    tp = "0%"
                    gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                    an_gra.DrawString(tp, pb_txt8, gp_brush, kx + 21, verty + 1)
                    verty = verty + 16
                    For ana_loop3 = 0 To 3
                        gp_brush.Color = kolz(ana_loop3)
                        an_gra.FillRectangle(gp_brush, kx, verty, 14, 14)
                        an_gra.DrawRectangle(gp_pen, kx, verty, 14, 14)
                        tp = "1-25%"
                        If ana_loop3 = 1 Then tp = "26-50%"
                        If ana_loop3 = 2 Then tp = "51-75%"
                        If ana_loop3 = 3 Then tp = "76-100%"
                        gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                        an_gra.DrawString(tp, pb_txt8, gp_brush, kx + 21, verty + 1)
                        verty = verty + 16
                    Next
                    gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                    tp = "Percentage" + nl + "of Shadow" + nl + "Overlap"
                    an_gra.DrawString(tp, pb_txt8, gp_brush, 545, ky)
                End If
                ' Free-area key: rows run from the largest free area down to the smallest,
                ' matching the threshold order in do_a_graph_line_chunk; m2 is appended to each
                ' range label.
                If disp_whichy = 1 Then
                    gp_pen.Color = Color.FromArgb(shadow.ana_key_lines_colour)
                    gp_pen.Width = 1
                    Dim kx As Integer = 615 : Dim ky As Integer = 352
                    verty = ky
                    an_gra.DrawRectangle(gp_pen, kx - 8, ky - 4, 90, 70)
                    For ana_loop3 = 0 To 3
                        gp_brush.Color = Color.FromArgb(shadow.ana_area0_colour)
                        tp = "> " + shadow.ana_range_3.ToString + m2
                        If ana_loop3 = 1 Then tp = shadow.ana_range_2.ToString + "-" + shadow.ana_range_3.ToString + m2 : gp_brush.Color = Color.FromArgb(shadow.ana_area1_colour)
                        If ana_loop3 = 2 Then tp = shadow.ana_range_11.ToString + "-" + CStr(shadow.ana_range_2 - 1) + m2 : gp_brush.Color = Color.FromArgb(shadow.ana_area2_colour)
                        If ana_loop3 = 3 Then tp = "< " + shadow.ana_range_11.ToString + m2 : gp_brush.Color = Color.FromArgb(shadow.ana_area3_colourr)
                        an_gra.FillRectangle(gp_brush, kx, verty, 14, 14)
                        gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                        an_gra.DrawRectangle(gp_pen, kx, verty, 14, 14)
                        an_gra.DrawString(tp, pb_txt8, gp_brush, kx + 21, verty + 1)
                        verty = verty + 16
                    Next
                    gp_brush.Color = Color.FromArgb(shadow.ana_key_text_colour)
                    tp = "Area Free" + nl + "from Shadow"
                    an_gra.DrawString(tp, pb_txt8, gp_brush, 535, ky)
                End If
            End If
        End If
        ' The details block is drawn only together with the key.
        If do_key = True Then update_scrn_statss()
        ana_pb.Refresh()
    End Sub
    ''' <summary>
    ''' Number of day rows before month munth, summed from months_dc; munth 0 returns 0, and munth 2
    ''' returns 59 when the first two months hold 31 and 28 days. Used to place a month's first day
    ''' on the chart.
    ''' </summary>
    Private Function get_day_count(ByVal munth As Integer) As Integer
        Dim tot_days As Integer = 0
        If munth = 0 Then Return 0
        For loopx As Integer = 0 To munth - 1
            tot_days = tot_days + shadow.months_dc(loopx)
        Next
        Return tot_days
    End Function
    ''' <summary>
    ''' Writes a scan details block from the Dsp_ fields onto the bitmap at (560, 45) and refreshes;
    ''' it does not clear that region itself.
    ''' </summary>
    Private Sub update_scrn_statss()
        update_dump_labb(dump_lab, 50)
        tp2 = ""
        tp = ""
        tp = tp + "  SCAN DETAILS " + nl
        tp = tp + nl

        If Dsp_scan_type = 0 Then
            tp = tp + "Target Type: AREA" + nl
        End If
        If Dsp_scan_type = 1 Then
            tp = tp + "Target Type: POINT" + nl
        End If
        tp = tp + "Target: " + Dsp_scan_target_name + nl
        If Dsp_scan_type = 0 Then
            tp = tp + "Target Area: " + round_m2(Dsp_scan_target_area, 1) + nl
        End If


        tp = tp + nl
        ' Tree and house lines are each added only when their count is non-zero, and a count of
        ' one is worded in the singular.
        If Dsp_scan_tcountt <> 0 Then
            If Dsp_scan_tcountt = 1 Then
                tp2 = "Single Tree"
            Else
                tp2 = "Multiple Trees"
            End If
        End If
        If Dsp_scan_hcount <> 0 Then
            tp2 = tp2 + nl
            If Dsp_scan_hcount > 1 Then
                tp2 = tp2 + "Multiple Houses"
            Else
                tp2 = tp2 + "Single House"
            End If
        End If
        tp = tp + tp2 + nl

        tp = tp + nl
        tp = tp + "Scan Rate: " + CStr(Dsp_scan_rate) + " mins" + nl
        ' Times are stored in minutes and shown in hours, so 450 shows as 7.5.
        tp = tp + "Time Span: " + CStr(Dsp_start_time / 60) + " - " + CStr(Dsp_end_time / 60) + nl
        tp = tp + "Month Span: " + Mid(shadow.months(Dsp_start_month), 1, 3) + " - " + Mid(shadow.months(Dsp_end_month), 1, 3) + nl
        tp2 = "Local Time"
        If Dsp_scan_with_local_time = False Then tp2 = "Solar Time"
        tp = tp + tp2 + nl
        tp = tp + nl
        tp = tp + "Latitude: " + shadow.get_degrees(Dsp_scan_lat) + nl
        ' Longitude is shown unsigned, with the side taken from its sign by get_longitude_term.
        tp = tp + "Longitude: " + shadow.get_degrees(Abs(Dsp_scan_long)) + shadow.get_longitude_term(Dsp_scan_long) + nl
        an_gra.DrawString(tp, pb_txt10, Brushes.Black, 560, 45)

        ana_pb.Refresh()
    End Sub
    ''' <summary>
    ''' All drawing goes to an_bit through an_gra; the picture box shows the changes only after
    ''' ana_pb.Refresh.
    ''' </summary>
    Private Sub setup_screenn()
        'create screen ready to draw to
        an_bit = New Drawing.Bitmap(ana_pb.Width, ana_pb.Height)
        an_gra = Graphics.FromImage(an_bit)
        an_gra.Clear(Color.White)
        ana_pb.Image = an_bit
    End Sub
    ''' <summary>
    ''' Runs the scan for every target listed in shadow.scan_target_count, writing and plotting
    ''' results as it goes. Returns the path of the last .ssf created, or an empty string when there
    ''' are no trees or houses or a .tmp file cannot be created.
    ''' </summary>
    Private Function do_a_AREA_scan() As String
        do_main_graph_linez(False, True, False)


        '''' IMPORTANT .... ANY FS FILE CREATED ADD TO DELETE TRAP
        If data_count = 0 And houses_count = 0 Then Return ""
        Dim ori_fn As String = ""

        ' Tree data and house and area stats are prepared once, before the target loop.
        For sda = 0 To data_count - 1
            setup_tree_datar(sda)
        Next
        shadow.update_house_stats()
        If areas_countt <> 0 Then shadow.update_area_statz()

        Dim created_scan_file As Boolean
        Dim gotit As Boolean
        Dim gotit_shad As Boolean
        Dim gotit_shad_crit As Boolean
        Dim month_in_range As Boolean
        Dim true_time As Integer
        Dim this_areas_shadowed_area As Single = 0
        For tgx = 0 To shadow.scan_target_count - 1
            ' Switches the display options to suit this target's type before anything is plotted.
            update_whichy_menu(shadow.scan_target_type(tgx))
            If shadow.scan_target_type(tgx) = 0 Then Me.Text = "Processing AREA:- " + (tgx + 1).ToString + "/" + shadow.scan_target_count.ToString + " - " + areas_namea(shadow.scan_target_indexx(tgx))
            If shadow.scan_target_type(tgx) = 1 Then Me.Text = "Processing POINT:- " + (tgx + 1).ToString + "/" + shadow.scan_target_count.ToString + " - " + pt_namea(shadow.scan_target_indexx(tgx))
            'OPEN dump file
            tp = get_true_filename_without_term(tgx) + ".tmp"
            If create_sw(tp) = False Then Return ""
            ' Three fixed lines start every file; both readers skip exactly three lines before the
            ' letter-keyed header, so this count must stay in step with them.
            sw.WriteLine("AStmp_331_01")
            sw.WriteLine("res")
            sw.WriteLine("res")
            ' Copies the scan settings into the Dsp_ fields so the key and details block describe
            ' this target.
            Dsp_scan_rate = shadow.scan_rate : Dsp_start_time = shadow.start_time : Dsp_end_time = shadow.end_time : Dsp_start_month = shadow.start_month : Dsp_end_month = shadow.end_month : Dsp_scan_tcountt = shadow.scan_tree_count : Dsp_scan_hcount = shadow.scan_house_count : Dsp_scan_with_local_time = shadow.scan_with_local_time
            Dsp_scan_type = shadow.scan_target_type(tgx)
            If shadow.scan_target_type(tgx) = 0 Then Dsp_scan_target_name = areas_namea(shadow.scan_target_indexx(tgx)) : Dsp_scan_target_area = areas_areakk(shadow.scan_target_indexx(tgx))
            If shadow.scan_target_type(tgx) = 1 Then Dsp_scan_target_name = pt_namea(shadow.scan_target_indexx(tgx)) : Dsp_scan_target_area = 0
            Dsp_scan_lat = shadow.lat_in_rad : Dsp_scan_long = shadow.long_in_rad
            do_main_graph_linez(True, True, True)
            ' From here verty tracks the day row for the progress marker.
            verty = ofst_y
            If shadow.scan_target_type(tgx) = 0 Then setup_an_P_area(shadow.scan_target_indexx(tgx))
            sw.WriteLine("A" + shadow.scan_rate.ToString)
            sw.WriteLine("Z" + CInt(shadow.scan_target_type(tgx)).ToString)
            sw.WriteLine("B" + shadow.start_time.ToString) : sw.WriteLine("C" + shadow.end_time.ToString) : sw.WriteLine("D" + shadow.start_month.ToString) : sw.WriteLine("E" + shadow.end_month.ToString) : sw.WriteLine("F" + shadow.scan_tree_count.ToString)
            sw.WriteLine("G" + shadow.scan_with_local_time.ToString)
            If shadow.scan_target_type(tgx) = 0 Then sw.WriteLine("H" + areas_namea(shadow.scan_target_indexx(tgx))) : sw.WriteLine("I" + areas_areakk(shadow.scan_target_indexx(tgx)).ToString)
            If shadow.scan_target_type(tgx) = 1 Then sw.WriteLine("H" + pt_namea(shadow.scan_target_indexx(tgx)))
            sw.WriteLine("J" + shadow.lat_in_rad.ToString) : sw.WriteLine("K" + shadow.long_in_rad.ToString)
            sw.WriteLine("M" + shadow.scan_house_count.ToString)

            ' All twelve months and their days are walked even outside the chosen span, so verty
            ' advances one row for each day of the year.
            For this_month = 0 To 11
                month_in_range = False
                If this_month >= shadow.start_month And this_month <= shadow.end_month Then month_in_range = True
                For this_day = 0 To shadow.months_dc(this_month) - 1
                    If month_in_range = True Then

                        'write  MOY , DOM, MOD
                        'DO T est criteria (int month,int day, int minute of the MONTH in question)-----------------------------------------------------------
                        For p1 = 0 To 1439
                            ' Reset for each day; -1 means nothing has been recorded for that
                            ' minute.
                            results_percentage(p1) = -1 : results_overlap(p1) = 0 : results_free(p1) = 0
                        Next
                        created_scan_file = False
                        ' true_time is the minute of the day; for example, start 360, end 1080 and
                        ' rate 15 give 48 samples, from 6:00 to 17:45.
                        For true_time = shadow.start_time To shadow.end_time - 1 Step shadow.scan_rate
                            ' gotit means some tree or house was evaluated; gotit_shad means a
                            ' shadow was drawn or tested against the target; gotit_shad_crit means
                            ' a point target lies inside a shadow.
                            gotit = False : gotit_shad = False : gotit_shad_crit = False
                            ' For area targets, the drawing set up by setup_an_P_area is cleared
                            ' for each sample and counted afterwards with countup_Pixy.
                            If shadow.scan_target_type(tgx) = 0 Then clear_an_P_area()
                            ' Trees are tested only when shadow.calc_alt_and_lan_check_sm2 returns
                            ' True for this time, day and month.
                            If shadow.calc_alt_and_lan_check_sm2(True, shadow.scan_with_local_time, true_time, this_day, this_month) = True Then
                                If shadow.scan_tree_count <> 0 Then
                                    For tree_count = 0 To shadow.scan_tree_count - 1
                                        shadow.scan_tree_current_true_index = shadow.scan_tree_index(tree_count)
                                        ' Only loaded trees whose tree_data_catt_nsgggg is 0 are
                                        ' used; Button4_Click counts any other value as
                                        ' category-disabled.
                                        If tree_data_loadedd(shadow.scan_tree_current_true_index) = True AndAlso tree_data_catt_nsgggg(shadow.scan_tree_current_true_index) = 0 Then
                                            If shadow.pre_setup_tree_vars(shadow.scan_tree_current_true_index) = True Then
                                                shadow.setup_tree_varz(shadow.scan_tree_current_true_index)
                                                unpack_data_linea(data(shadow.scan_tree_current_true_index))
                                                gotit = True
                                                fields_svr_mtypa = unpack_svr_mtypa : fields_svr_xyz = unpack_svr_xyz
                                                ' Only tree records of type 0 or 1 produce shadows,
                                                ' and each decoded xyz point gives one shadow shape.
                                                If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                                                    decode_xyz_field_stringy(fields_svr_xyz)
                                                    If xyz_count <> 0 Then
                                                        shadow.create_new_shadow_outlinee(False, shadow.scan_tree_current_true_index, shadow.tree_stem_bx, shadow.tree_stem_by, shadow.tree_stem_tx, shadow.tree_stem_ty)
                                                        ' An outline with fewer than three points forms no
                                                        ' polygon, so the tree is skipped.
                                                        If sxya_plot_array_count > 2 Then
                                                            ' The outline is rotated to the map rotation before
                                                            ' it is tested against targets.
                                                            If mapsett_rot_flag = True Then shadow.rotate_sxya_arrayyx(mapsett_rot_angla)
                                                            If shadow.scan_target_type(tgx) = 0 Then shadow.setup_tree_prox_rect_using_SXYA(shadow.scan_tree_current_true_index)
                                                            For this_point = 0 To xyz_count - 1
                                                                ' Area target: the shadow is drawn into the area
                                                                ' drawing only when
                                                                ' is_shadow_potentially_over_BITMAP_target returns
                                                                ' True for this point.
                                                                If shadow.scan_target_type(tgx) = 0 AndAlso is_shadow_potentially_over_BITMAP_target(shadow.scan_tree_current_true_index, xyz_array(0, this_point), xyz_array(1, this_point), shadow.scan_target_indexx(tgx)) = True Then draw_an_P_true_shadow_for_ANA(shadow.scan_tree_current_true_index, this_point, shadow.scan_target_indexx(tgx)) : gotit_shad = True
                                                                ' Point target: the shadow polygon is built and the
                                                                ' point is tested inside it; any single hit marks
                                                                ' the point as shadowed for this sample.
                                                                If shadow.scan_target_type(tgx) = 1 Then
                                                                    make_true_shadow_array(xyz_array(0, this_point), xyz_array(1, this_point))
                                                                    If is_point_inside_xya_indexed_polygonn(0, xya_plot_array_count, pt_pozz(0, shadow.scan_target_indexx(tgx)), pt_pozz(1, shadow.scan_target_indexx(tgx))) = True Then
                                                                        gotit_shad_crit = True
                                                                    End If
                                                                    gotit_shad = True
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            'do houses
                            If shadow.scan_house_count <> 0 Then
                                ' Houses get the same check, called with False as its first
                                ' argument, and are skipped when it fails.
                                If shadow.calc_alt_and_lan_check_sm2(False, shadow.scan_with_local_time, true_time, this_day, this_month) Then
                                    For house_count = 0 To shadow.scan_house_count - 1
                                        shadow.scan_house_current_true_index = shadow.scan_house_index(house_count)
                                        If houses_legall(shadow.scan_house_current_true_index) = 0 Then
                                            Form1.Process_house_shadow(shadow.scan_house_current_true_index)
                                            If xya_plot_array_count > 2 Then
                                                If shadow.scan_target_type(tgx) = 0 Then
                                                    'fast calc the housed boundary box
                                                    Dim pa_ele As Short = xya_plot_array_count - 1
                                                    For shadow.loop1_short = 0 To pa_ele
                                                        If shadow.loop1_short = 0 Then
                                                            houses_rebuild_lowest_x(shadow.scan_house_current_true_index) = xya_plot_array(1, shadow.loop1_short)
                                                            houses_rebuild_highest_x(shadow.scan_house_current_true_index) = xya_plot_array(1, shadow.loop1_short)
                                                            houses_rebuild_lowest_y(shadow.scan_house_current_true_index) = xya_plot_array(2, shadow.loop1_short)
                                                            houses_rebuild_highest_y(shadow.scan_house_current_true_index) = xya_plot_array(2, shadow.loop1_short)
                                                        Else
                                                            If xya_plot_array(1, shadow.loop1_short) < houses_rebuild_lowest_x(shadow.scan_house_current_true_index) Then houses_rebuild_lowest_x(shadow.scan_house_current_true_index) = xya_plot_array(1, shadow.loop1_short)
                                                            If xya_plot_array(1, shadow.loop1_short) > houses_rebuild_highest_x(shadow.scan_house_current_true_index) Then houses_rebuild_highest_x(shadow.scan_house_current_true_index) = xya_plot_array(1, shadow.loop1_short)
                                                            If xya_plot_array(2, shadow.loop1_short) < houses_rebuild_lowest_y(shadow.scan_house_current_true_index) Then houses_rebuild_lowest_y(shadow.scan_house_current_true_index) = xya_plot_array(2, shadow.loop1_short)
                                                            If xya_plot_array(2, shadow.loop1_short) > houses_rebuild_highest_y(shadow.scan_house_current_true_index) Then houses_rebuild_highest_y(shadow.scan_house_current_true_index) = xya_plot_array(2, shadow.loop1_short)
                                                        End If
                                                    Next

                                                    ' Width and height of the box; the centre is the low
                                                    ' corner plus half of each, so x from 10 to 30 gives
                                                    ' a centre x of 20.
                                                    houses_rebuild_widdy(shadow.scan_house_current_true_index) = houses_rebuild_highest_x(shadow.scan_house_current_true_index) - houses_rebuild_lowest_x(shadow.scan_house_current_true_index)
                                                    houses_rebuild_hgtyy(shadow.scan_house_current_true_index) = houses_rebuild_highest_y(shadow.scan_house_current_true_index) - houses_rebuild_lowest_y(shadow.scan_house_current_true_index)
                                                    xx1 = houses_rebuild_widdy(shadow.scan_house_current_true_index) / 2
                                                    xx1 = houses_rebuild_lowest_x(shadow.scan_house_current_true_index) + xx1
                                                    yy1 = houses_rebuild_hgtyy(shadow.scan_house_current_true_index) / 2
                                                    yy1 = houses_rebuild_lowest_y(shadow.scan_house_current_true_index) + yy1
                                                    houses_rebuild_centar(0, shadow.scan_house_current_true_index) = xx1
                                                    houses_rebuild_centar(1, shadow.scan_house_current_true_index) = yy1

                                                    gotit = True
                                                    If is_house_potentially_over_target(shadow.scan_house_current_true_index, shadow.scan_target_indexx(tgx)) = True Then
                                                        'CHECK if house Plot is within proximy circle of the target
                                                        draw_an_P_house_for_ANAr(shadow.scan_house_current_true_index, shadow.scan_target_indexx(tgx))
                                                        gotit_shad = True
                                                    End If
                                                End If
                                                If shadow.scan_target_type(tgx) = 1 Then
                                                    gotit = True
                                                    ' House outlines are tested with the point's y
                                                    ' coordinate negated.
                                                    If is_point_inside_xya_indexed_polygonn(0, xya_plot_array_count, pt_pozz(0, shadow.scan_target_indexx(tgx)), pt_pozz(1, shadow.scan_target_indexx(tgx)) * -1) = True Then
                                                        gotit_shad_crit = True
                                                    End If
                                                    gotit_shad = True
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            'Draw to the drawstak then graph it to img
                            If shadow.scan_target_type(tgx) = 0 Then
                                ' A sampled minute in which anything was evaluated records 0% with
                                ' the whole area free; the code below overwrites this when shadow
                                ' pixels were counted.
                                If gotit = True Then results_percentage(true_time) = 0 : results_overlap(true_time) = 0 : results_free(true_time) = areas_areakk(shadow.scan_target_indexx(tgx)) : created_scan_file = True
                                this_areas_shadowed_area = 0
                                If gotit_shad = True Then
                                    ' Shadow pixels are divided by 100 to give area, then capped
                                    ' so free area never goes below zero: 2500 pixels give 25,
                                    ' which on a 20-unit area is capped to 20, leaving 0 free.
                                    this_areas_shadowed_area = countup_Pixy() / 100
                                    If this_areas_shadowed_area > areas_areakk(shadow.scan_target_indexx(tgx)) Then this_areas_shadowed_area = areas_areakk(shadow.scan_target_indexx(tgx))
                                End If
                                If this_areas_shadowed_area = 0 Then
                                Else
                                    results_percentage(true_time) = get_area_overlap_percentage(areas_areakk(shadow.scan_target_indexx(tgx)), this_areas_shadowed_area) : results_overlap(true_time) = this_areas_shadowed_area : results_free(true_time) = areas_areakk(shadow.scan_target_indexx(tgx)) - this_areas_shadowed_area : created_scan_file = True
                                End If
                            End If
                            If shadow.scan_target_type(tgx) = 1 Then
                                If gotit = True Then results_percentage(true_time) = 0 : results_overlap(true_time) = 0 : results_free(true_time) = 0 : created_scan_file = True
                                this_areas_shadowed_area = 0
                                ' A point result is all or nothing: 100 in all three arrays when
                                ' the point is inside a shadow, otherwise the zeros set above.
                                If gotit_shad = True Then If gotit_shad_crit = True Then this_areas_shadowed_area = 100
                                If this_areas_shadowed_area = 0 Then
                                Else
                                    results_percentage(true_time) = 100 : results_overlap(true_time) = 100 : results_free(true_time) = 100 : created_scan_file = True
                                End If
                            End If
                        Next
                        'Create the graph line
                        If created_scan_file = True Then
                            For sda = 0 To 1439
                                If results_percentage(sda) >= 0 Then
                                    tp = this_month.ToString + "," + this_day.ToString + "," + sda.ToString + "," + results_percentage(sda).ToString + "," + results_overlap(sda).ToString + "," + results_free(sda).ToString
                                    sw.WriteLine("X" + tp)
                                    do_a_graph_line_chunk(shadow.scan_rate, tp)
                                End If
                            Next
                        End If
                        ' Progress strip at x 537 to 545, with a magenta tick on the current day
                        ' row.
                        an_gra.DrawRectangle(Pens.Gray, 537, ofst_y - 2, 8, 370)
                        gp_brush.Color = Color.Magenta : an_gra.FillRectangle(gp_brush, 540, verty, 3, 1)
                        gp_brush.Color = Color.DarkMagenta : an_gra.FillRectangle(gp_brush, 541, verty, 1, 1)
                        ana_pb.Refresh()
                    End If
                    ' Advances once per day of the year, in range or not, so verty matches the row
                    ' do_a_graph_line_chunk computes for the same day.
                    verty = verty + 1
                    ' Lets the form handle clicks mid-scan; the STOP button and FormClosing clear
                    ' ANAzzING, which ends the day, month and target loops here.
                    Application.DoEvents()
                    If ANAzzING = False Then Exit For
                Next
                If ANAzzING = False Then Exit For
            Next
            ' The .tmp file is closed and copied, not moved, so it stays in the dump folder.
            sw.Close()
            ori_fn = do_file_copy(tgx)

            ' The grid, key and details are redrawn over the plotted rows without clearing them.
            do_main_graph_linez(True, False, True)
            ana_pb.Refresh()
            ' The list is rebuilt so the new .ssf file appears.
            load_file_box()
            If ANAzzING = False Then Exit For
        Next
        Return ori_fn
    End Function
    ''' <summary>
    ''' Dump path of the target without an extension; callers append .tmp or .ssf.
    ''' </summary>
    Private Function get_true_filename_without_term(ByVal atgx As Integer) As String
        Dim tn As String = current_dump_folder_pathh + "\" + shadow.scan_target_filename(atgx)
        Return tn
    End Function
    ''' <summary>
    ''' Copies the target's .tmp to the first free name, trying base.ssf, then base_1.ssf,
    ''' base_2.ssf and so on, so earlier scans of the same target are kept. Returns the new path, or
    ''' an empty string after a message when the .tmp is missing.
    ''' </summary>
    Private Function do_file_copy(ByVal tgx As Integer) As String
        Dim tn As String = get_true_filename_without_term(tgx)
        If File.Exists(tn + ".tmp") = False Then MsgBox("File error occurred.", MsgBoxStyle.Critical, "Aborting") : Return ""
        'do the unique id
        Dim unique_id As String = ""
        Dim unique_ct As Short = 0
        Do
            If File.Exists(tn + unique_id + ".ssf") = False Then Exit Do
            unique_ct = unique_ct + 1 : unique_id = "_" + unique_ct.ToString.Trim
        Loop
        File.Copy(tn + ".tmp", tn + unique_id + ".ssf")
        Return tn + unique_id + ".ssf"
    End Function
    ''' <summary>
    ''' Lists the .ssf file names in the dump folder, without their folder, using Dir; callers
    ''' resolve the names against current_dump_folder_pathh.
    ''' </summary>
    Private Sub load_file_box()
        ignore_scan_listbox = True
        scan_lb.Items.Clear()

        Dim found_file As String = Dir(current_dump_folder_pathh + "\*.ssf", FileAttribute.Normal)
        While found_file <> ""
            scan_lb.Items.Add(found_file)
            found_file = Dir()
        End While
        scan_lb.Refresh()
        ignore_scan_listbox = False
    End Sub
    ''' <summary>
    ''' Builds a tab-separated table of monthly shadow durations on the 21st from a scan file and
    ''' puts it on the clipboard. A non-empty fullpath is used as is; otherwise fn is taken relative
    ''' to the scan folder. Returns -1 when no name is given, the file is missing or cannot be
    ''' opened, or it holds no sample lines, else 0.
    ''' </summary>
    Private Function load_calc_shadd_filee(ByVal fn As String, ByVal fullpath As String) As Short
        '1st param = blank string / actual filename
        '2nd param = Option full path of file
        'file path and name (no file ext)
        'procedure loads the shadow file
        Dim tb_out As String = ""
        ' A full path skips the folder prefix by jumping to skip123; otherwise an empty name
        ' fails.
        If fullpath <> "" Then fn = fullpath : If fn <> "" Then GoTo skip123 Else Return -1
        If fn = "" Then Return -1
        fn = current_dump_folder_pathh + "\" + fn
skip123:
        If File.Exists(fn) = False Then Return -1
        If open_sr(fn, "Scan File") = False Then Return -1
        ' Skips the three fixed lines written at the top of every scan file.
        tp = sr.ReadLine : tp = sr.ReadLine : tp = sr.ReadLine
        Dim gotit As Boolean
        Dim xmon As Integer
        Dim xday As Integer
        Dim xrezzy As Integer
        gotit = False

        ' lastmon stays -1 until the first X line is seen. countd, count20, count40 and count60
        ' count day-20 samples in the 1-25, 26-50, 51-75 and 76-100% bands.
        Dim lastmon As Integer = -1
        Dim countd As Integer = 0
        Dim count20 As Integer = 0
        Dim count40 As Integer = 0
        Dim count60 As Integer = 0

        ' Defaults to the area layout when the file has no Z line.
        Dsp_scan_type = 0
        While sr.Peek >= 0
            tp = sr.ReadLine
            If Len(tp) > 1 Then
                ' The header letters match those written in do_a_AREA_scan; a repeated letter
                ' keeps its last value.
                If Mid(tp, 1, 1) = "A" Then Dsp_scan_rate = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "Z" Then Dsp_scan_type = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "B" Then Dsp_start_time = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "C" Then Dsp_end_time = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "D" Then Dsp_start_month = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "E" Then Dsp_end_month = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "F" Then Dsp_scan_tcountt = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "G" Then Dsp_scan_with_local_time = CBool(Mid(tp, 2))
                If Mid(tp, 1, 1) = "H" Then Dsp_scan_target_name = Mid(tp, 2)
                If Mid(tp, 1, 1) = "I" Then Dsp_scan_target_area = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "J" Then Dsp_scan_lat = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "K" Then Dsp_scan_long = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "M" Then Dsp_scan_hcount = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "X" Then
                    ' The table heading is written once, on the first X line, using the target
                    ' type read earlier from the Z line.
                    If gotit = False Then
                        If Dsp_scan_type = 0 Then
                            tb_out = tb_out & vbTab & vbTab & "Table shows shadow overlap % for 21st day of each month as hours:minutes" & nl
                            tb_out = tb_out & nl
                            tb_out = tb_out & vbTab & vbTab & "Values are durations not times so for example 5:25 means the % occurred for 5 hours and 25 mins " & nl
                            tb_out = tb_out & nl

                            tb_out = tb_out & "Target Area - " & vbTab & Dsp_scan_target_name & vbTab & " " & vbTab & " " & vbTab & " " & vbTab & " " & nl
                            tb_out = tb_out & vbTab & vbTab & vbTab & vbTab & vbTab & nl

                            tb_out = tb_out & "Month (21st)" & vbTab & "1-25%" & vbTab & "26-50%" & vbTab & "51-75%" & vbTab & "76-100%" & vbTab & "1-50%" & nl
                            tb_out = tb_out & vbTab & vbTab & vbTab & vbTab & vbTab & nl
                        Else
                            tb_out = tb_out & "Table shows shadow overlap % for 21st day of each month as hours:minutes" & vbTab & vbTab & nl
                            tb_out = tb_out & nl
                            tb_out = tb_out & "Values are durations not times so for example 5:25 means the % occurred for 5 hours and 25 mins " & vbTab & vbTab & nl
                            tb_out = tb_out & nl
                            tb_out = tb_out & "Target Point - " & vbTab & Dsp_scan_target_name & vbTab & nl
                            tb_out = tb_out & vbTab & vbTab & nl
                            tb_out = tb_out & "Month (21st)" & vbTab & "100%" & vbTab & nl
                            tb_out = tb_out & vbTab & vbTab & nl
                        End If
                        gotit = True
                    End If
                    ' Fields are month, day index, minute, percentage, overlap and free; lines
                    ' with any other field count are ignored.
                    unpack_list_strings(Mid(tp, 2))
                    If unpack_listval_count = 6 Then
                        xmon = Val(unpack_listval(0))
                        xday = Val(unpack_listval(1))
                        xrezzy = Val(unpack_listval(3))
                        If lastmon < 0 Then
                            lastmon = xmon
                        Else
                            ' X lines arrive month by month, so a change of month closes the
                            ' previous month's row; a month with no X lines gets no row.
                            If lastmon <> xmon Then
                                'WRITE PREVIOUS
                                If Dsp_scan_type = 0 Then
                                    tb_out = tb_out + shadow.months(lastmon) + vbTab
                                    tb_out = tb_out + ci(countd * Dsp_scan_rate) + vbTab
                                    tb_out = tb_out + ci(count20 * Dsp_scan_rate) + vbTab
                                    tb_out = tb_out + ci(count40 * Dsp_scan_rate) + vbTab
                                    tb_out = tb_out + ci(count60 * Dsp_scan_rate) + vbTab
                                    ' The last column, 1-50%, is the sum of the first two bands.
                                    tb_out = tb_out + ci((countd + count20) * Dsp_scan_rate)
                                    tb_out = tb_out + nl
                                Else
                                    tb_out = tb_out + shadow.months(lastmon) + vbTab
                                    tb_out = tb_out + ci(count60 * Dsp_scan_rate) + vbTab
                                    tb_out = tb_out + nl
                                End If

                                lastmon = xmon : countd = 0 : count20 = 0 : count40 = 0 : count60 = 0
                            End If
                        End If



                        ' Only day index 20, the 21st, is counted, and 0% samples are skipped.
                        ' Each sample stands for Dsp_scan_rate minutes, so 12 samples at a
                        ' 10-minute rate print 2:00. A point's 100 lands in count60, the only
                        ' column written for points.
                        If xrezzy > 0 Then
                            If xday = 20 Then
                                If xrezzy <= 25 Then
                                    countd = countd + 1
                                ElseIf xrezzy <= 50 Then
                                    count20 = count20 + 1
                                ElseIf xrezzy <= 75 Then
                                    count40 = count40 + 1
                                Else
                                    count60 = count60 + 1
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End While
        ' A file with no X lines at all has nothing to export.
        If lastmon < 0 Then sr.Close() : Return -1
        If Dsp_scan_type = 0 Then
            tb_out = tb_out + shadow.months(lastmon) + vbTab
            tb_out = tb_out + ci(countd * Dsp_scan_rate) + vbTab
            tb_out = tb_out + ci(count20 * Dsp_scan_rate) + vbTab
            tb_out = tb_out + ci(count40 * Dsp_scan_rate) + vbTab
            tb_out = tb_out + ci(count60 * Dsp_scan_rate) + vbTab
            tb_out = tb_out + ci((countd + count20) * Dsp_scan_rate)
            tb_out = tb_out + nl
        Else
            tb_out = tb_out + shadow.months(lastmon) + vbTab
            tb_out = tb_out + ci(count60 * Dsp_scan_rate) + vbTab
            tb_out = tb_out + nl
        End If

        ' The table goes to the clipboard only after the final month's row has been added.
        set_clipboard_text(tb_out, True)

        sr.Close()
        Return 0
    End Function
    Private Function ci(ByVal mino As Integer) As String
        Return conv_mins_into_hourmins_text(mino)
    End Function
    ''' <summary>
    ''' Formats a count of minutes as hours:minutes with two-digit minutes; 125 gives 2:05 and 600
    ''' gives 10:00.
    ''' </summary>
    Private Function conv_mins_into_hourmins_text(ByVal miny As Integer) As String
        Dim hrx As Single = miny / 60
        Dim ty As String = Int(hrx)
        Dim mnx As Single = miny - (Int(hrx) * 60)
        If mnx < 10 Then
            ty = ty + ":0" + CStr(mnx)
        Else
            ty = ty + ":" + CStr(mnx)
        End If
        Return ty
    End Function
    ''' <summary>
    ''' Point targets hide the free-area option and force the overlap view, while area targets show
    ''' the option. The guard flag is raised around the forced change and cleared again on every
    ''' path.
    ''' </summary>
    Private Sub update_whichy_menu(ByVal targy As Short)
        ignore_scan_disp_rbb = False
        If targy = 0 Then
            disp_free_rb.Visible = True
        End If
        If targy = 1 Then
            disp_free_rb.Visible = False
            ignore_scan_disp_rbb = True
            disp_overlap_rb.Checked = True
        End If
        ignore_scan_disp_rbb = False
    End Sub
    ''' <summary>
    ''' Redraws a saved scan: clears the chart, reads the header into the Dsp_ fields and plots
    ''' every X line with the current disp_whichy, then draws the grid, key and details on top.
    ''' Names are resolved as in load_calc_shadd_filee; when both names are empty it leaves the
    ''' chart cleared and returns -1.
    ''' </summary>
    Private Function load_disp_shadd_file(ByVal fn As String, ByVal fullpath As String) As Short
        '1st param = blank string / actual filename
        '2nd param = Option full path of file
        'file path and name (no file ext)
        'procedure loads the shadow file
        Dsp_scan_type = 0
        do_main_graph_linez(False, True, False)
        If fullpath <> "" Then fn = fullpath : If fn <> "" Then GoTo skip123 Else Return -1
        If fn = "" Then Return -1
        fn = current_dump_folder_pathh + "\" + fn
skip123:
        If File.Exists(fn) = False Then Return -1
        If open_sr(fn, "Scan File") = False Then Return -1
        tp = sr.ReadLine : tp = sr.ReadLine : tp = sr.ReadLine
        ' Countdown for partial refreshes: the first comes after about 400 plotted lines, then one
        ' every 151, so long files show progress without a refresh per line.
        Dim anac_now As Int16 = 400

        While sr.Peek >= 0
            tp = sr.ReadLine
            If Len(tp) > 1 Then
                If Mid(tp, 1, 1) = "A" Then Dsp_scan_rate = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "Z" Then Dsp_scan_type = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "B" Then Dsp_start_time = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "C" Then Dsp_end_time = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "D" Then Dsp_start_month = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "E" Then Dsp_end_month = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "F" Then Dsp_scan_tcountt = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "G" Then Dsp_scan_with_local_time = CBool(Mid(tp, 2))
                If Mid(tp, 1, 1) = "H" Then Dsp_scan_target_name = Mid(tp, 2)
                If Mid(tp, 1, 1) = "I" Then Dsp_scan_target_area = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "J" Then Dsp_scan_lat = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "K" Then Dsp_scan_long = Val(Mid(tp, 2))
                If Mid(tp, 1, 1) = "M" Then Dsp_scan_hcount = Val(Mid(tp, 2))
                ' Each X line takes its bar width from Dsp_scan_rate, so the A line must come
                ' before the X lines.
                If Mid(tp, 1, 1) = "X" Then do_a_graph_line_chunk(Dsp_scan_rate, Mid(tp, 2)) : anac_now = anac_now - 1 : If anac_now < 0 Then anac_now = 150 : ana_pb.Refresh()
            End If
        End While

        sr.Close()
        ' The display options follow the loaded file's target type before the key is drawn.
        update_whichy_menu(Dsp_scan_type)
        do_main_graph_linez(True, False, True)
        Return 0
    End Function
    ''' <summary>
    ''' Plots one X record as a bar one pixel high and scana_rate/2.5 pixels wide, at the record's
    ''' day row and minute column, coloured by target type, disp_whichy and the result.
    ''' </summary>
    Private Sub do_a_graph_line_chunk(ByVal scana_rate As Integer, ByVal atp As String)
        ' A 10-minute rate gives 4-pixel bars, so adjacent samples touch.
        Dim colulen As Single = scana_rate / 2.5
        Dim kxy As Integer = 0
        unpack_list_strings(atp)
        If unpack_listval_count = 6 Then
            Dim xmon As Integer = Val(unpack_listval(0))
            Dim xday As Integer = Val(unpack_listval(1))
            Dim minuty As Integer = Val(unpack_listval(2))
            Dim rezzy As Integer = Val(unpack_listval(3))
            Dim olap_area As Single = Val(unpack_listval(4))
            Dim free_area As Single = Val(unpack_listval(5))

            ' Row is the days before the month plus the day index: month 1, day 4, with 31 days in
            ' month 0, gives row 35 below ofst_y.
            xmon = get_day_count(xmon)
            xmon = xmon + xday
            verty = ofst_y + xmon
            ' Column is (minute - 120) / 2.5 + 45, so minute 600 (10am) gives 237 and minute 120
            ' gives 45.
            minuty = (minuty - 120) / 2.5
            minuty = minuty + ofst_xi
            ' rezzy is the stored percentage; any non-zero value means some shadow.
            If rezzy <> 0 Then
                ' Point: a value of 100 is drawn in the top band colour, and any other non-zero
                ' value in the first band colour.
                If Dsp_scan_type = 1 Then
                    kxy = 0
                    If rezzy = 100 Then kxy = 3
                    gp_brush.Color = kolz(kxy)
                    an_gra.FillRectangle(gp_brush, minuty, verty, colulen, 1)
                    Exit Sub
                End If
                'find array for the rezzy
                If disp_whichy = 0 Then
                    If rezzy <= 25 Then
                        kxy = 0
                    Else
                        If rezzy <= 50 Then
                            kxy = 1
                        Else
                            If rezzy <= 75 Then
                                kxy = 2
                            Else
                                kxy = 3
                            End If
                        End If
                    End If
                    If kxy < 0 Then kxy = 0
                    If kxy > 3 Then kxy = 3
                    gp_brush.Color = kolz(kxy)
                    an_gra.FillRectangle(gp_brush, minuty, verty, colulen, 1)
                End If
                ' Free area is tested against the three thresholds in turn, and each later match
                ' overrides the colour, so a value under ana_range_11 ends on the area3 colour.
                If disp_whichy = 1 Then
                    gp_brush.Color = Color.FromArgb(shadow.ana_area0_colour)
                    If free_area < shadow.ana_range_3 Then gp_brush.Color = Color.FromArgb(shadow.ana_area1_colour)
                    If free_area < shadow.ana_range_2 Then gp_brush.Color = Color.FromArgb(shadow.ana_area2_colour)
                    If free_area < shadow.ana_range_11 Then gp_brush.Color = Color.FromArgb(shadow.ana_area3_colourr)
                    an_gra.FillRectangle(gp_brush, minuty, verty, colulen, 1)
                End If
            Else
                ' Zero samples: points and the overlap view use the 0% colour, while the free-area
                ' view colours them by free area, as it does shaded samples.
                If Dsp_scan_type = 1 Then
                    gp_brush.Color = Color.FromArgb(shadow.ana_percy0_colour)
                    an_gra.FillRectangle(gp_brush, minuty, verty, colulen, 1)
                    Exit Sub
                End If
                'Paint Black
                If disp_whichy = 0 Then
                    gp_brush.Color = Color.FromArgb(shadow.ana_percy0_colour)
                    an_gra.FillRectangle(gp_brush, minuty, verty, colulen, 1)
                End If
                If disp_whichy = 1 Then
                    gp_brush.Color = Color.FromArgb(shadow.ana_area0_colour)
                    If free_area < shadow.ana_range_3 Then gp_brush.Color = Color.FromArgb(shadow.ana_area1_colour)
                    If free_area < shadow.ana_range_2 Then gp_brush.Color = Color.FromArgb(shadow.ana_area2_colour)
                    If free_area < shadow.ana_range_11 Then gp_brush.Color = Color.FromArgb(shadow.ana_area3_colourr)
                    an_gra.FillRectangle(gp_brush, minuty, verty, colulen, 1)
                End If
            End If
        End If
    End Sub
  
    ''' <summary>
    ''' While a scan runs, closing asks whether to abort, and No cancels the close. Otherwise,
    ''' including after an abort, the form is only hidden, since e.Cancel is always set: shared data
    ''' is marked for rebuild, the main form is shown again and preferences are saved.
    ''' </summary>
    Private Sub ana_form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ANAzzING = True Then
            If MsgBox("Do you wish to Abort the Scan?" + nl + nl + "The scan can NOT be resumed.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ANAzzING = False
                Form1.unlock_it()
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If
        shadow.reset_area_to_not_built()
        shadow.reset_house_to_not_built()
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, False)
        Form1.Visible = True
        ANAZA_LIVE = False
        Me.Visible = False
        e.Cancel = True
        Form1.save_prefz()
    End Sub

    ''' <summary>
    ''' Loads the four band colours from the shadow settings; it is run again after the settings
    ''' dialog so charts use the new colours.
    ''' </summary>
    Private Sub set_kolz()
        kolz(0) = Color.FromArgb(shadow.ana_percy25_colour)
        kolz(1) = Color.FromArgb(shadow.ana_percy50_colour)
        kolz(2) = Color.FromArgb(shadow.ana_percy75_colour)
        kolz(3) = Color.FromArgb(shadow.ana_percy100_colour)
    End Sub
    ''' <summary>
    ''' setup_screenn comes first because every drawing call uses an_gra; the first chart has a
    ''' title and grid but no key.
    ''' </summary>
    Private Sub ana_form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        scan_but.Text = "New Scan"
        setup_screenn()

        load_file_box()
        set_kolz()
        do_main_graph_linez(True, True, False)

        update_dump_labb(dump_lab, 50)
    End Sub
    Private Sub ana_form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub
    ''' <summary>
    ''' Copies System\shadow_scan_dump.tmp under system_work_path to a chosen .asf file, deleting
    ''' any existing file of that name first; returns False on cancel or when the temp file is
    ''' missing.
    ''' </summary>
    Private Function save_scan_file() As Boolean
        Form1.sfd.Title = "Save Scan File"
        Form1.sfd.FileName = "" : Form1.sfd.InitialDirectory = "" : Form1.sfd.Filter = "Scan files (*.asf)|*.asf"
        If Form1.sfd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return False
        If File.Exists(system_work_path + "\System\shadow_scan_dump.tmp") = False Then MsgBox("Scan Results not found!", MsgBoxStyle.Critical, "Aborting operation") : Return False
        If File.Exists(Form1.sfd.FileName) = True Then File.Delete(Form1.sfd.FileName)
        File.Copy(system_work_path + "\System\shadow_scan_dump.tmp", Form1.sfd.FileName)
        Return True
       
    End Function
    Private Sub ana_pb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_pb.Click

    End Sub

    ''' <summary>
    ''' The same button starts a scan and stops a running one; confirming a stop only clears
    ''' ANAzzING, and the running do_a_AREA_scan exits at its next check.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scan_but.Click
        If ANAzzING = True Then
            If MsgBox("Do you wish to Abort the Scan?" + nl + nl + "The scan can NOT be resumed and will be stored as incomplete.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ANAzzING = False
            Else
                Exit Sub
            End If
            Exit Sub
        End If

        ' A scan needs at least one target and at least one tree or house.
        If areas_countt = 0 And pt_count = 0 Then MsgBox("Can not scan! No target areas or points exist.") : Exit Sub
        If data_count = 0 And houses_count = 0 Then MsgBox("Can not scan! No trees or houses exist.") : Exit Sub

        'Abort if all trees/houses disabled/have errors
        For sda = 0 To data_count - 1
            setup_tree_datar(sda)
        Next
        Dim ishouse_disabled_due_to_cat As Boolean = shadow.update_house_stats()
        Dim error_count As Integer = 0
        Dim disabled_count As Integer = 0
        Dim cat_disabled_count As Integer = 0
        ' Each tree is counted once, in the first class it matches: errors, then self-disabled,
        ' then category-disabled.
        For i As Integer = 0 To data_count - 1
            update_fields_userdata(i, 1, False)
            If fields_data_errors_countt <> 0 Then
                error_count += 1
            ElseIf fields_svr_disabledd Then
                disabled_count += 1
            ElseIf tree_data_catt_nsgggg(i) <> 0 Then
                cat_disabled_count += 1
            End If

        Next


        ' if all disabled self/parented and category disabled
        If disabled_count + error_count + cat_disabled_count >= data_count Then
            If houses_count = 0 Then
                MsgBox("Can NOT scan! No usable trees or houses exist. All trees/houses are either disabled, have errors or are disabled via category settings.")
                Exit Sub
            End If
            If ishouse_disabled_due_to_cat Then
                MsgBox("Can NOT scan! No usable trees or houses exist. All trees/houses are either disabled, have errors or are disabled via category settings.")
                Exit Sub
            End If
        End If


        If error_count > 0 Then
            MsgBox("Errors exist in the tree list. Trees with errors will be ignored.", MsgBoxStyle.Exclamation, "Errors")
        End If


        ' The new_scan dialog sets the targets and options; newscan_return True means the scan
        ' should go ahead.
        Dim ns As New new_scan
        ns.ShowDialog()
        If ns.newscan_return = True Then
            scan_but.Text = "STOP"
            Form1.lock_it("Analyse In Progress.", False)
            'force clear list
            load_file_box() : update_dump_labb(dump_lab, 50)

            disp_overlap_rb.Checked = True
            ' Controls that could change settings or close the form are disabled while the scan
            ' runs and enabled again afterwards.
            aux_pana.Enabled = False : func_but.Enabled = False : setts_but.Enabled = False : close_but.Enabled = False
            ANAzzING = True

            ' The overlap view is forced with the guard raised, so the previously loaded file is
            ' not redrawn.
            ignore_scan_disp_rbb = True : disp_overlap_rb.Checked = True
            disp_whichy = 0 : ignore_scan_disp_rbb = False

            ' Runs synchronously; the form stays responsive only through Application.DoEvents
            ' inside the scan.
            Dim this_files_name As String = do_a_AREA_scan()
            ANAzzING = False
            scan_but.Text = "New Scan"
            load_file_box() : update_dump_labb(dump_lab, 50)
            Me.Text = "Target Analyser"
            tp = Path.GetFileName(this_files_name)
            ' Selecting the new file fires SelectedIndexChanged, which reloads and draws it from
            ' disk when it differs from the file already shown.
            If tp <> "" Then scan_lb.SelectedItem = tp
            aux_pana.Enabled = True : func_but.Enabled = True : setts_but.Enabled = True : close_but.Enabled = True
            Form1.unlock_it()
            Form1.set_Pcbmode_to_index(areas_current, -1)
        End If
    End Sub

    ''' <summary>
    ''' Colours may change in scan_setts, so the bands are reloaded and the current file is redrawn.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setts_but.Click
        Dim ns As New scan_setts
        ns.ShowDialog()
        set_kolz()
        do_main_graph_linez(True, True, False)
        load_disp_shadd_file(current_load_file_path, "")
    End Sub

    Private Sub inf_lab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub disp_overlap_rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles disp_overlap_rb.CheckedChanged
    End Sub

    ''' <summary>
    ''' Reads both radio states, so it can set either view; it does nothing during code-driven
    ''' changes or while a scan is running.
    ''' </summary>
    Private Sub disp_free_rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles disp_free_rb.CheckedChanged
        If ignore_scan_disp_rbb = True Then Exit Sub
        If ANAzzING = True Then Exit Sub
        If disp_overlap_rb.Checked = True Then disp_whichy = 0
        If disp_free_rb.Checked = True Then disp_whichy = 1
        load_disp_shadd_file(current_load_file_path, "")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles close_but.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ticks every listed scan file.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If scan_lb.Items.Count = 0 Then Exit Sub
        For cz As Integer = 0 To scan_lb.Items.Count - 1
            scan_lb.SetItemChecked(cz, True)
        Next
    End Sub

    ''' <summary>
    ''' Unticks every listed scan file.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If scan_lb.Items.Count = 0 Then Exit Sub
        For cz As Integer = 0 To scan_lb.Items.Count - 1
            scan_lb.SetItemChecked(cz, False)
        Next

    End Sub

    ''' <summary>
    ''' Ignored during list rebuilds and when the same file is picked again; otherwise the chosen
    ''' file is drawn, with a message if it fails to load.
    ''' </summary>
    Private Sub scan_lb_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scan_lb.SelectedIndexChanged
        If scan_lb.SelectedIndex >= 0 Then
            If ignore_scan_listbox = True Then Exit Sub
            If current_load_file_path = scan_lb.Items(scan_lb.SelectedIndex) Then Exit Sub
            current_load_file_path = scan_lb.Items(scan_lb.SelectedIndex)
            If load_disp_shadd_file(current_load_file_path, "") < 0 Then MsgBox("Error loading file.")
        End If
    End Sub

    ''' <summary>
    ''' The new folder is taken only if it exists, and the list is rebuilt from it.
    ''' </summary>
    Private Sub Button1_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ts As String = set_a_folderr(current_dump_folder_pathh, "Set Scan View/Dump Folder")
        If ts = "" Then Exit Sub
        If Directory.Exists(ts) = False Then MsgBox("Select Folder Failed") : Exit Sub
        current_dump_folder_pathh = ts
        update_dump_labb(dump_lab, 50)
        load_file_box()
    End Sub

    ''' <summary>
    ''' Deletes every ticked file after confirmation, then resets the shown file name and clears the
    ''' chart.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If scan_lb.Items.Count = 0 Then Exit Sub
        Dim gotx As Boolean = False
        For czb As Short = 0 To scan_lb.Items.Count - 1
            If scan_lb.GetItemChecked(czb) = True Then gotx = True
        Next
        If gotx = False Then MsgBox("No items selected for delete!") : Exit Sub
        If do_yesno_box("delete_chk", "") = False Then Exit Sub
        For czb As Short = 0 To scan_lb.Items.Count - 1
            If scan_lb.GetItemChecked(czb) = True Then
                tp = current_dump_folder_pathh + "\" & scan_lb.Items(czb)
                If File.Exists(tp) = True Then File.Delete(tp)
            End If
        Next
        ' Stored as the text -1, which matches no listed .ssf name, so the next selection always
        ' loads.
        current_load_file_path = -1
        load_file_box()
        load_disp_shadd_file("", "")
    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles func_but.Click
        cms_func.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub
    ''' <summary>
    ''' Copies the chart bitmap to the clipboard; any failure shows a message.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        On Error GoTo L0
        Clipboard.SetDataObject(ana_pb.Image, True)

        Exit Sub
L0:
        MsgBox("An error occurred trying to save Scan Image to clipboard")
    End Sub

    ''' <summary>
    ''' FilterIndex is 1-based and follows the filter order: BMP, JPG, PNG.
    ''' </summary>
    Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        On Error GoTo L0
        sfd.FileName = ""
        sfd.Filter = "*.BMP|*.BMP|*.JPG|*.JPG|*.PNG|*.PNG"
        sfd.Title = "Save Bitmap File"
        If sfd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        If sfd.FilterIndex = 1 Then ana_pb.Image.Save(sfd.FileName, Imaging.ImageFormat.Bmp)
        If sfd.FilterIndex = 2 Then ana_pb.Image.Save(sfd.FileName, Imaging.ImageFormat.Jpeg)
        If sfd.FilterIndex = 3 Then ana_pb.Image.Save(sfd.FileName, Imaging.ImageFormat.Png)
        Exit Sub
L0:
        MsgBox("An error occurred trying to save Scan Image to file")
    End Sub

    ''' <summary>
    ''' Exports the selected scan file by copying it to a chosen .axf path; File.Copy fails when the
    ''' target already exists, which ends in the error message.
    ''' </summary>
    Private Sub DeleteAreaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAreaToolStripMenuItem.Click
        On Error GoTo L0
        If scan_lb.SelectedIndex < 0 Then Exit Sub
        sfd.FileName = "" : sfd.Filter = "*.AXF|*.axf" : sfd.Title = "Save Scan File"
        If sfd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        tp = scan_lb.Items(scan_lb.SelectedIndex)
        tp = current_dump_folder_pathh + "\" + tp
        File.Copy(tp, sfd.FileName)
        MsgBox("Scan File saved to File")
        Exit Sub
L0:
        MsgBox("An error occurred trying to save Scan to file")
    End Sub

    ''' <summary>
    ''' Shows an external .axf scan, passing its full path so the dump-folder prefix is skipped;
    ''' current_load_file_path is not changed, so a later settings or view change redraws the listed
    ''' file.
    ''' </summary>
    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        ofd.Filter = "*.AXF|*.axf" : ofd.Title = "Open Scan File" : ofd.FileName = ""
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then load_disp_shadd_file("", ofd.FileName)
    End Sub

    Private Sub dump_lab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dump_lab.Click
        MsgBox(current_dump_folder_pathh)
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        helpme("ana_fol")
    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        helpme("ana_gra")
    End Sub

    ''' <summary>
    ''' Builds the 21st-of-month table for the selected file and puts it on the clipboard; it also
    ''' records the file as current without redrawing the chart.
    ''' </summary>
    Private Sub ExportOverlapFor21stMonthToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportOverlapFor21stMonthToClipboardToolStripMenuItem.Click
        If scan_lb.SelectedIndex < 0 Then Exit Sub
        If ignore_scan_listbox = True Then Exit Sub
        current_load_file_path = scan_lb.Items(scan_lb.SelectedIndex)
        If load_calc_shadd_filee(current_load_file_path, "") < 0 Then MsgBox("Error loading file.")

    End Sub
End Class
End Namespace
