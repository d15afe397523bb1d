' Saves the form's in-memory data to text files through the shared writer sw, and redraws the map
' view. save_true_databasev opens sw with create_sw and writes a header. It then writes the field
' template and the database records, closes sw, and may offer to write the map to its own file
' with save_true_mapdata. Every value sits on its own line behind a short tag, and "~" or "@XX"
' closes a group. backup_dbase keeps up to three rotated copies in the Active folder, and
' disp_map_screen hands the requested view to dspar in a loop.
Option Strict Off
Option Explicit On
Imports System.drawing.drawing2d
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Math
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one tagged block per field and ends each block with "~". It expects sw to be open
    ''' already, so it only works between create_sw and sw.Close, as in save_true_databasev.
    ''' </summary>
    Friend Sub save_raw_template()
        Dim xcountg As Integer

        sw.WriteLine("")
        ' With zero fields, only the separating blank line is written.
        If fields_count = 0 Then

        Else

            For xcountg = 0 To fields_count - 1
                sw.WriteLine("A" & fields_grid_width(xcountg))
                sw.WriteLine("B" & fields_gridtitle(xcountg))
                sw.WriteLine("C" & fields_name(xcountg))
                sw.WriteLine("D" & fields_typea(xcountg))
                sw.WriteLine("E" & fields_status(xcountg))
                sw.WriteLine("F" & fields_min_limitt(xcountg))
                sw.WriteLine("G" & fields_max_limit(xcountg))
                sw.WriteLine("I" & fields_controldata1(xcountg))
                sw.WriteLine("J" & fields_controldata22(xcountg))
                sw.WriteLine("K" & fields_limit(xcountg))
                sw.WriteLine("L" & fields_controldata33(xcountg))

                sw.WriteLine("M" & fields_aux_option_1(xcountg))

                sw.WriteLine("N" & fields_aux_option_2(xcountg))
                sw.WriteLine("O" & fields_controldata4(xcountg))

                ' Only row 0 of the two-dimensional fields_mandatory array is saved.
                sw.WriteLine("R" & fields_mandatory(0, xcountg))
                sw.WriteLine("S" & fields_soptions(xcountg))
                sw.WriteLine("T" & fields_aux_option_1_data(xcountg))
                sw.WriteLine("U" & fields_aux_option_2_data(xcountg))
                sw.WriteLine("V" & fields_unitz(xcountg))

                sw.WriteLine("W" & fields_edittitle(xcountg))

                sw.WriteLine("b" & fields_panel_line(xcountg))
                sw.WriteLine("d" & fields_qpik_start(xcountg))
                sw.WriteLine("e" & fields_qpik_inc(xcountg))
                sw.WriteLine("~")
            Next xcountg

        End If


    End Sub
    ''' <summary>
    ''' Turns on a save when a change has been flagged. The counter rises once per call that finds
    ''' edit_changes_mada set, so the sixth such call makes it 6, which exceeds 5, and resets it to
    ''' 0.
    ''' </summary>
    Private Sub backup_dbase()
        Dim test_ext As String
        If edit_changes_mada = True Then

            ' The flag is cleared at once, so later calls with no new edits do not advance the
            ' counter.
            edit_changes_mada = False
            backup_dbase_counter += 1
            If backup_dbase_counter > 5 Then
                backup_dbase_counter = 0
                ' When kate_unlokk is False, the counter has still been reset, and no backup is
                ' written for this round.
                If kate_unlokk = True Then

                    ' The rotation runs oldest first. Copy 3 is removed before 2 is copied onto
                    ' it, and 2 before 1, because File.Copy without an overwrite argument throws
                    ' when the target exists.
                    If System.IO.File.Exists(system_work_path & "\Active\active_dbase3.asd") = True Then
                        System.IO.File.Delete(system_work_path & "\Active\active_dbase3.asd")
                    End If

                    If System.IO.File.Exists(system_work_path & "\Active\active_dbase2.asd") = True Then
                        System.IO.File.Copy(system_work_path & "\Active\active_dbase2.asd", system_work_path & "\Active\active_dbase3.asd")
                        System.IO.File.Delete(system_work_path & "\Active\active_dbase2.asd")
                    End If

                    If System.IO.File.Exists(system_work_path & "\Active\active_dbase1.asd") = True Then

                        System.IO.File.Copy(system_work_path & "\Active\active_dbase1.asd", system_work_path & "\Active\active_dbase2.asd")
                        System.IO.File.Delete(system_work_path & "\Active\active_dbase1.asd")
                    End If

                    ' Writes the newest copy as active_dbase1. Passing False skips the map prompt.
                    ' Because any old active_dbase1 was just deleted, no .bak is made for it.
                    save_true_databasev(False, system_work_path & "\Active\active_dbase1.asd")
                End If

            End If

        End If
    End Sub
    ''' <summary>
    ''' Returns False without creating a file if no map is loaded, there are no line items, or
    ''' create_sw fails. Otherwise it writes the header, the extent and units, the layers, and then
    ''' the map items, each section behind a dashed line.
    ''' </summary>
    Private Function save_true_mapdata(ByVal muk As String) As Boolean
        Dim cpp As Integer
        If map_dxf_statas = False Then Return False
        If lipoo_total = 0 Then Return False

        If create_sw(muk) = False Then Return False

        sw.WriteLine("AXdmp_901_Z012")
        sw.WriteLine("res")
        sw.WriteLine("res")

        sw.WriteLine("")
        sw.WriteLine("--------------")
        sw.WriteLine(": map data")
        sw.WriteLine("")
        sw.WriteLine("")
        sw.WriteLine("@5" & dxf_map_x1)
        sw.WriteLine("@6" & dxf_map_x2)
        sw.WriteLine("@7" & dxf_map_y1)
        sw.WriteLine("@8" & dxf_map_y2)
        sw.WriteLine("@Q" & map_units_factor)

        sw.WriteLine("--------------")

        If total_nlayers = 0 Then

        Else
            ' Each layer takes four tagged lines: name, CAD colour, program colour and status.
            For cpp = 0 To total_nlayers - 1
                sw.WriteLine("@O" & nlayers(cpp))
                sw.WriteLine("@R" & nlayers_cadcol(cpp))
                sw.WriteLine("@S" & nlayers_prgcol(cpp))
                sw.WriteLine("@P" & nlayers_stata(cpp))

            Next cpp
        End If

        sw.WriteLine("--------------")
        If map_dxf_statas = False Then

        Else
            If lipoo_total = 0 Then

            Else
                For cpp = 0 To lipoo_total - 1

                    ' Each line item takes four tagged values, followed by an "@XX" terminator
                    ' line.
                    sw.WriteLine("@A" & lipkode(cpp))
                    sw.WriteLine("@B" & liplayy(cpp))
                    sw.WriteLine("@C" & lipodixx(cpp))
                    sw.WriteLine("@D" & lipodizz(cpp))
                    sw.WriteLine("@XX")
                Next cpp
            End If

            If lipoo_text_total = 0 Then

            Else
                For cpp = 0 To lipoo_text_total - 1
                    ' Each text entry is passed through conv_1310_into_woop with "^" before it is
                    ' written behind "@E".
                    sw.WriteLine("@E" & conv_1310_into_woop(lipod_texti(cpp), "^"))
                Next cpp
            End If

            If lipod_rz_stak_total = 0 Then

            Else
                For cpp = 0 To lipod_rz_stak_total - 1
                    sw.WriteLine("@H" & lipod_rz_stak_idd(cpp))
                    sw.WriteLine("@I" & lipod_rz_stak_data(cpp))
                Next cpp
            End If

            If lipod_xy_stak_totall = 0 Then

            Else
                For cpp = 0 To lipod_xy_stak_totall - 1
                    ' Rows 0 and 1 of lipod_xy_stak are written as consecutive "@F"/"@G" pairs,
                    ' one pair per entry.
                    sw.WriteLine("@F" & lipod_xy_stak(0, cpp))
                    sw.WriteLine("@G" & lipod_xy_stak(1, cpp))
                Next cpp
            End If

        End If

        ' Closing sw flushes the file. The function returns True only after all sections are
        ' written.
        sw.Close()
        Return True

    End Function

    Private Function save_true_databasev(ByVal offertosavemap As Boolean, ByVal muk As String) As Boolean

        Dim dbck As String
        Dim xcount As Integer
        Dim shorty As Short
        If File.Exists(muk) Then
            'backup the dbase before saving.
            dbck = Path.ChangeExtension(muk, "bak")
            If File.Exists(dbck) Then
                File.Delete(dbck)
            End If
            File.Copy(muk, dbck)
        End If

        ' If create_sw fails, the function returns False, but the .bak copy has already been made.
        If create_sw(muk) = False Then Return False

        sw.WriteLine("ASdbt_421_01")
        sw.WriteLine("res")
        sw.WriteLine("res")

        ' The template comes before the records, and both write into the same open sw.
        Call save_raw_template()
        Call save_dbase_raww()


        ' sw must be closed here because save_true_mapdata reopens the shared writer through
        ' create_sw.
        sw.Close()

        If offertosavemap Then
            If map_dxf_statas = True Then
                If dxf_map_pathh <> "" Then
                    If File.Exists(dxf_map_pathh) Then
                        ' AndAlso short-circuits, so the user is asked only when changez_map is
                        ' set. The map is written only on a yes, and the flag is cleared only if
                        ' that write returns True.
                        If changez_map AndAlso do_yesno_box("mve_map", "") AndAlso save_true_mapdata(dxf_map_pathh) Then changez_map = False
                    End If
                End If
            End If
        End If
        ' Returns True even when the map save is declined or fails, because the result covers only
        ' the database file.
        Return True
    End Function


    ''' <summary>
    ''' Writes the settings lines, each with a one-character tag, then a dashed separator. After
    ''' that come the records ("#"), areas ("$"), points ("&amp;") and houses ("£"), each tagged
    ''' with a second letter.
    ''' </summary>
    Private Sub save_dbase_raww()

        sw.WriteLine("")

        sw.WriteLine(":database data")
        sw.WriteLine("2" & current_index)
        sw.WriteLine("3" & dxf_map_pathh)
        sw.WriteLine("4" & mapsett_rot_angla)
        sw.WriteLine("5" & mapsett_rot_flag)
        sw.WriteLine("1" & map_bitmap_status)
        sw.WriteLine("6" & map_bitmap_path)
        sw.WriteLine("7" & map_bitmap_x)
        sw.WriteLine("8" & map_bitmap_y)
        sw.WriteLine("0" & map_bitmap_rotate)
        sw.WriteLine("z" & map_bitmap_rot_x)
        sw.WriteLine("y" & map_bitmap_rot_y)
        sw.WriteLine("x" & map_units_factor)
        sw.WriteLine("u" & map_bitmap_scale_x)
        sw.WriteLine("v" & map_bitmap_scale_y)

        sw.WriteLine("g" & placee)
        sw.WriteLine("h" & lat_in_rad)
        sw.WriteLine("i" & long_in_rad)
        sw.WriteLine("j" & def_zonee)
        sw.WriteLine("k" & def_hour)
        sw.WriteLine("l" & cyeara)
        sw.WriteLine("o" & cmin)
        sw.WriteLine("p" & cday)
        sw.WriteLine("q" & cmonth)


        ' The "s" notes line is left out entirely when the notes are empty.
        If notes_user_notes = "" Then

        Else
            sw.WriteLine("s" & notes_user_notes)
        End If
        sw.WriteLine("r" & notes_user_dispp)
        sw.WriteLine("t" & latlong_SETi)

        sw.WriteLine("")

        sw.WriteLine("--------------")

        sw.WriteLine("")

        If data_count = 0 Then

        Else


            Dim xcount As Integer
            Dim shorty As Short
            For xcount = 0 To data_count - 1
                sw.WriteLine("#" & data(xcount))
            Next xcount
        End If

        If areas_countt = 0 Then

        Else

            Dim xcount As Integer
            Dim shorty As Short

            For xcount = 0 To areas_countt - 1
                ' Areas with no points are skipped, including their name, height and status lines.
                If areas_pozz_count(xcount) = 0 Then

                Else

                    sw.WriteLine("$k" & areas_namea(xcount))
                    ' Each point writes index 0 as "$n" and index 1 as "$o". The loop counter is a
                    ' Short, so it only covers point counts up to 32767.
                    For shorty = 0 To areas_pozz_count(xcount) - 1
                        sw.WriteLine("$n" & areas_pozz(shorty, 0, xcount))
                        sw.WriteLine("$o" & areas_pozz(shorty, 1, xcount))
                    Next shorty
                    sw.WriteLine("$m" & areas_heightt(xcount))
                    sw.WriteLine("$z" & areas_statt(xcount))
                End If
            Next xcount


        End If

        If pt_count = 0 Then

        Else

            Dim xcount As Integer
            Dim shorty As Short

            For xcount = 0 To pt_count - 1
                ' Every point is saved, with no empty check: name, two coordinates and height.
                sw.WriteLine("&k" & pt_namea(xcount))
                sw.WriteLine("&n" & pt_pozz(0, xcount))
                sw.WriteLine("&o" & pt_pozz(1, xcount))
                sw.WriteLine("&z" & pt_heighttt(xcount))
            Next xcount
        End If

        If houses_count = 0 Then

        Else

            Dim xcount As Integer
            Dim shorty As Short


            For xcount = 0 To houses_count - 1
                ' Houses follow the same rule as areas: zero-point houses are dropped, and the
                ' rest write name, coordinate pairs, height and status.
                If houses_pozz_count(xcount) = 0 Then

                Else

                    sw.WriteLine("£k" & houses_namea(xcount))

                    For shorty = 0 To houses_pozz_count(xcount) - 1
                        sw.WriteLine("£n" & houses_pozz(shorty, 0, xcount))
                        sw.WriteLine("£o" & houses_pozz(shorty, 1, xcount))
                    Next shorty
                    sw.WriteLine("£m" & houses_heightt(xcount))
                    sw.WriteLine("£z" & houses_stat(xcount))
                End If

            Next xcount
        End If


    End Sub
    ''' <summary>
    ''' Shows or hides a 60 by 18 badge centred at the top of mpb on m_gra. For example, a width of
    ''' 400 gives a left edge of 170. Hiding paints the same rectangle white.
    ''' </summary>
    Private Sub draw_lock_mess(ByVal hide As Boolean)

        If hide = True Then
            m_gra.FillRectangle(Brushes.White, Convert.ToUInt16(mpb.Width / 2 - 30), 2, 60, 18)
        Else
            m_gra.FillRectangle(Brushes.Orange, Convert.ToUInt16(mpb.Width / 2 - 30), 2, 60, 18)
            gp_pen.Color = Color.Black
            ' The outline is 59 by 17, so it stays inside the filled rectangle.
            m_gra.DrawRectangle(gp_pen, Convert.ToUInt16(mpb.Width / 2 - 30), 2, 59, 17)

            m_gra.DrawString("LOCK", pb_txt12, Brushes.Black, mpb.Width / 2 - 25, 1)
        End If

    End Sub


    Friend Sub disp_map_screen()
        stop_ffs = False
        ' Exits without drawing when redraws are suppressed or the window is minimised.
        If ignore_dsp_map_screen = True Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Call update_timelab()
        dspar_pen.Color = Color.FromArgb(map_colourr)
        in_out_pana.Visible = show_zoom_window
        ' Keeps the zoom panel anchored to the bottom-right corner of mpb.
        in_out_pana.Left = mpb.Left + mpb.Width - in_out_pana.Width
        in_out_pana.Top = mpb.Top + mpb.Height - in_out_pana.Height

        ' A status of 1 marks a pending request, and the view to draw is copied into the run_*
        ' values.
        run_statar = 1
        run_vx = pview_x
        run_vy = pview_y
        run_vz = pzoom_ratee

        ' The redraw loop is entered only when map_running is False.
        If map_running = False Then
            Do While True
                ' Status is set to 0 before each dspar call. Another pass therefore happens only
                ' if run_statar is set back to 1 during dspar, with run_* holding the newer view.
                If run_statar = 0 Then Exit Do
                If run_statar = 2 Then Exit Do

                view_xx = run_vx
                view_yy = run_vy
                zoom_rrate = run_vz
                ' A zero zoom rate is replaced by 1 before dspar is called.
                If zoom_rrate = 0 Then zoom_rrate = 1
                run_statar = 0


                dspar()
                ' stop_ffs ends the loop early, and it is cleared afterwards so the next call
                ' starts fresh.
                If stop_ffs = True Then Exit Do
            Loop


            run_statar = 0
            stop_ffs = False
            Call update_map_menus()

        End If
    End Sub

End Class
End Namespace
