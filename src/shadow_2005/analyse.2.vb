Namespace shadow_2005
Partial Friend Class analyse

    ''' <summary>
    ''' The analyser's drawing and scanning routine. mode 1 scans the current target over the range
    ''' set with the grey markers into the temp scan file, then redraws. mode 0 redraws everything
    ''' from the scan file, and txt 1 also writes the raw text file named in sfd. mode 2 redraws
    ''' only the percentage graphs, panels, markers and textbox for the picked day and time. flag is
    ''' handed on to do_op_line.
    ''' </summary>
    Private Sub dsp_ascrn(ByVal mode As Byte, ByVal flag As Boolean, ByVal txt As Byte)
        ' m is the month index 0 to 11, d the zero-based day, t the minute of the day, doy one
        ' time-graph row per day of the year; vt gathers textbox text.
        Dim m, d, t, doy As Short
        Dim vt As String = ""
        If mode = 1 Then
            chk_slidzz()
            ' The vertical markers bound months, end excluded as the loop runs to ve - 1; the
            ' horizontal ones bound whole hours, both ends included: hs 8, he 16, interval 10 give
            ' t 480, 490 … 960.
            scan_rsc_rnge_vs = CByte(scan_start_v) : scan_rsc_rnge_ve = CByte(scan_end_v)
            scan_rsc_rnge_hs = scan_start_h : scan_rsc_rnge_he = scan_end_h
            setup_screen()
            do_main_graph_lines()
            do_dizp()
            do_the_sliders()
            sw_ascr = New System.IO.StreamWriter(System.IO.File.Open(napp_path & "ana_year_scan_file.tmp", IO.FileMode.Create))
            sw_ascr.WriteLine("ScanStat") : sw_ascr.WriteLine(scan_rsc_target)
            sw_ascr.WriteLine("ScanId") : sw_ascr.WriteLine(scan_rsc_id)
            sw_ascr.WriteLine("ScanStatName") : sw_ascr.WriteLine(scan_rsc_target_nme)
            sw_ascr.WriteLine("ScanStatHeight") : sw_ascr.WriteLine(scan_rsc_target_height)
            sw_ascr.WriteLine("ScanTreeNum") : sw_ascr.WriteLine(scan_rsc_tree)
            sw_ascr.WriteLine("ScanTreeNumName") : sw_ascr.WriteLine(scan_rsc_tree_name)
            sw_ascr.WriteLine("ScanInterval") : sw_ascr.WriteLine(scan_rsc_interval)
            sw_ascr.WriteLine("ScanYear") : sw_ascr.WriteLine(scan_rsc_year)
            sw_ascr.WriteLine("ScanPlace") : sw_ascr.WriteLine(scan_rsc_place)
            sw_ascr.WriteLine("ScanLat") : sw_ascr.WriteLine(scan_rsc_lat)
            sw_ascr.WriteLine("ScanLong") : sw_ascr.WriteLine(scan_rsc_long)
            sw_ascr.WriteLine("ScanNote") : sw_ascr.WriteLine(scan_rsc_note)
            sw_ascr.WriteLine("ScanFname") : sw_ascr.WriteLine(scan_rsc_fname)
            sw_ascr.WriteLine("ScanVs") : sw_ascr.WriteLine(scan_rsc_rnge_vs)
            sw_ascr.WriteLine("ScanVe") : sw_ascr.WriteLine(scan_rsc_rnge_ve)
            sw_ascr.WriteLine("ScanHs") : sw_ascr.WriteLine(scan_rsc_rnge_hs)
            sw_ascr.WriteLine("ScanHe") : sw_ascr.WriteLine(scan_rsc_rnge_he)
            sw_ascr.WriteLine("ScanSource") : sw_ascr.WriteLine("AllaVexow " & verzion)
            sw_ascr.WriteLine("ScanTime") : sw_ascr.WriteLine(scan_rsc_time)
            ' Only shaded samples are written; get_dayz_code leaves the others at 0.
            For m = scan_rsc_rnge_vs To scan_rsc_rnge_ve - 1
                sw_ascr.WriteLine("NewMonth") : sw_ascr.WriteLine(m)
                For d = 0 To months_dc(m) - 1
                    sw_ascr.WriteLine("NewDay") : sw_ascr.WriteLine(d)
                    ' socky is cleared for each day so that slots the interval skips, and those of
                    ' the day before, read 0.
                    Array.Clear(socky, 0, socky.Length)
                    For t = scan_rsc_rnge_hs * 60 To scan_rsc_rnge_he * 60 Step scan_rsc_interval
                        socky(t) = scan_sample(t, CByte(d), CByte(m))
                        If socky(t) <> 0 Then sw_ascr.WriteLine("NewTime") : sw_ascr.WriteLine(t) : sw_ascr.WriteLine(socky(t))
                    Next t
                    sw_ascr.WriteLine("EndDay")
                    ' When pro_sxer is nonzero the day's line is drawn at once and the picture box
                    ' refreshed, so the graph grows while the scan runs.
                    If pro_sxer() <> 0 Then do_op_line(CByte(m), CByte(d), scan_rsc_target, flag) : ana_pb.Refresh()
                    ' DoEvents lets the window handle its events between days; once anaz is False
                    ' both loops are left, and the file is still ended with EndScan and closed.
                    Application.DoEvents()
                    If Not anaz Then Exit For
                Next d
                If Not anaz Then Exit For
            Next m
            sw_ascr.WriteLine("EndScan")
            sw_ascr.Close()
            anaz = False
        End If
        If mode <> 2 Then
            If scanner_stat <> 0 Then clr_code_vars() : get_dayz_code(0, 0, 0, 0, False)
            ' A file with no interval holds no scan, and the interval is every loop's step.
            If scan_rsc_interval = 0 Then scanner_stat = 0
            setup_screen()
            ' With ogl checked the grid lines are drawn after the day lines, further down, so they
            ' lie over them; otherwise here, under them.
            If Not ogl.Checked Then do_main_graph_lines()
            If txt = 1 Then create_txt_file()
            If scanner_stat <> 0 Then
                For m = scan_rsc_rnge_vs To scan_rsc_rnge_ve - 1
                    ' vt collects each month's name and, after each drawn day line, the text in
                    ' tp; it reaches the textbox only when dfdg is checked.
                    vt &= months(m) & nl
                    For d = 0 To months_dc(m) - 1
                        get_dayz_code(CByte(m), CByte(d), 0, 2, False)
                        If txt = 1 Then send_txt_file(CByte(m), CByte(d))
                        If pro_sxer() <> 0 Then do_op_line(CByte(m), CByte(d), scan_rsc_target, flag) : vt &= tp & nl
                    Next d
                Next m
            End If
            If txt = 1 Then close_txt_file()
            If ogl.Checked Then do_main_graph_lines()
        End If
        ' The percentage graphs: the day graph shows socky for the picked day, the time graph
        ' socky_ver for the picked time, or both maxima in maximum mode.
        If scanner_stat <> 0 Then get_dayz_code(day_scan_month, day_scan_day, day_scan_time, 1, myp.Checked)
        If scan_rsc_target = 1 And Not hpg.Checked Then
            ' In mode 2 setup_screen has not run, so the bottom and right graph areas are painted
            ' white here before they are drawn again.
            If mode = 2 Then
                an_gra.FillRectangle(Brushes.White, ofst_x, 432, 483, 101)
                an_gra.FillRectangle(Brushes.White, 559, ofst_y, 102, 366)
            End If
            If Not ogl.Checked Then do_bot_graph_lines() : do_right_graph_lines()
            If scanner_stat <> 0 Then
                ' Minutes 120 to 1319 span 480 pixels at 2.5 minutes each; a bar rises socky(t)
                ' pixels from y 532, interval/2.5 - 1 wide but at least 2: interval 10, t 600
                ' gives width 3 at ofst_x + 192.
                For t = 120 To 1319 Step scan_rsc_interval
                    If socky(t) <> 0 Then
                        gp_brush.Color = get_pcol(socky(t))
                        an_gra.FillRectangle(gp_brush, CSng(ofst_x + (t - 120) / 2.5), 532 - socky(t), CSng(Math.Max(2, scan_rsc_interval / 2.5 - 1)), socky(t))
                    End If
                Next t
                ' doy counts days through the year, so each day gets one pixel row at ofst_y + doy
                ' with a bar socky_ver(doy) pixels long from x 559.
                doy = 0
                For m = 0 To 11
                    For d = 0 To months_dc(m) - 1
                        If socky_ver(doy) <> 0 Then
                            gp_brush.Color = get_pcol(socky_ver(doy))
                            an_gra.FillRectangle(gp_brush, 559, ofst_y + doy, socky_ver(doy), 1)
                        End If
                        doy += 1
                    Next d
                Next m
            End If
            If ogl.Checked Then do_bot_graph_lines() : do_right_graph_lines()
        End If
        do_dizp()
        do_the_sliders()
        If scanner_stat <> 0 Then do_info_box("") : labt2(0) Else gotch() : labt2(7)
        ' In mode 2 with dfdg checked the textbox is left as it was, keeping the day-line list of
        ' the last full redraw, since vt stays empty in mode 2.
        If mode <> 2 Or Not dfdg.Checked Then
            setup_atb()
            If scanner_stat <> 0 Then
                If Not dfdg.Checked Then vt = ""
                If dfyg.Checked Then
                    For t = 120 To 1319 Step scan_rsc_interval
                        If socky(t) <> 0 Then vt &= sort_htime(t) & "  (" & socky(t) & "%)" & nl
                    Next t
                End If
                If dftg.Checked Then
                    doy = 0
                    For m = 0 To 11
                        For d = 0 To months_dc(m) - 1
                            If socky_ver(doy) <> 0 Then vt &= day_term(CByte(d + 1)) & " " & months(m) & "  (" & socky_ver(doy) & "%)" & nl
                            doy += 1
                        Next d
                    Next m
                End If
                atb.Text &= vt
            End If
        End If
        draw_border()
        If mode = 1 Then update_amenu()
    End Sub

    ''' <summary>
    ''' One scan sample. A point target gives 100 when any scanned tree's shadow reaches it. An area
    ''' target gives the shaded share of area_area in percent, at least 1 once a shadow reaches it,
    ''' with the overlaps of the trees merged as the plan view does.
    ''' </summary>
    Private Function scan_sample(ByVal amin As Short, ByVal aday As Byte, ByVal amonth As Byte) As Byte
        ' Trees are numbered from 1 while the overlap buffers are indexed from 0, hence k - 1;
        ' with ana_ctree only current_tree is scanned.
        Dim k, k1, k2 As Byte
        k1 = 1 : k2 = total_trees
        If ana_ctree Then k1 = current_tree : k2 = current_tree
        hits = 0
        clear_overlap_buffs()
        For k = k1 To k2
            get_dime(k, get_target_height())
            If target_hght_stat Then
                ' The point test is used for target 0 and the area test otherwise; area_flag after
                ' it tells whether this tree's shadow reached the target.
                If scan_rsc_target = 0 Then anaz_point(amin, aday, amonth, k) Else anazz_hour(amin, aday, amonth, k)
                If area_flag Then
                    hits += 1
                    If scan_rsc_target = 1 Then fruggy(False, k, amin, aday, amonth) : calc_overlap(CByte(k - 1))
                End If
            End If
        Next k
        ' With no hit the sample is 0, which is why the scan loop writes no NewTime entry for it.
        If hits = 0 Then Return 0
        If scan_rsc_target = 0 Then Return 100
        For k = 1 To total_trees
            ' Every tree's buffer is filled, not only the scanned range, and sorted when there are
            ' two or more trees.
            fill_overlap(CByte(k - 1))
        Next k
        If total_trees > 1 Then sort_overlap()
        ana_overlap_area = 0
        For k = 1 To total_trees
            ' Only positive areas are summed, and the sum is clipped to area_area: with area_area
            ' 40, a sum of 10 gives 25 and a sum of 50 gives 100.
            acaz2_single = calc_array_area(CByte(k - 1), True)
            If acaz2_single > 0 Then ana_overlap_area += acaz2_single
        Next k
        If ana_overlap_area > area_area Then ana_overlap_area = area_area
        acaz2_single = 0
        ' A zero area_area leaves 0, which is raised to 1 like any share under 1 %, so a hit is
        ' never 0; CByte rounds, so 99.6 gives 100.
        If area_area <> 0 Then acaz2_single = 100 * ana_overlap_area / area_area
        If acaz2_single < 1 Then acaz2_single = 1
        Return CByte(acaz2_single)
    End Function
End Class

End Namespace
