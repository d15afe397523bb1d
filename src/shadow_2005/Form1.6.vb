Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the report for current_tree: hourly lengths on the current day, noon for each day of
    ''' the current month, and noon on the 21st of each month.
    ''' </summary>
    Private Function compile_text() As String
        'this is used to copy the calculated results for a single
        'tree into a single string - used when printing or cut/copy...

        Dim a_string As String
        Dim i As Short

        a_string = "SHADOW LENGTH DATA for: " & trees_name(current_tree)
        a_string = a_string & "        Location: " & place & nl

        If time_type = True Then
            a_string = a_string & "Calculated for Local Time" & nl
        Else
            a_string = a_string & "Calculated for Solar Time" & nl
        End If

        a_string = a_string & nl

        'Determine the shadow lengths for all the hours of the day...
        'for the currently selected day and month...
        a_string = a_string & "* first shadow value = true length (using canopy spread)"
        a_string = a_string & "        * second (value) = length based upon tree height only" & nl
        a_string = a_string & nl
        a_string = a_string & "Hourly Shadow Lengths for: " & get_date_string(cday, cmonth) & nl & nl

        ' i counts minutes from midnight: 360 to 1080 step 60 gives 13 hourly rows, 6:00 to 18:00.
        For i = 360 To 1080 Step 60
            ' get_shad_len leaves its results in shadow_max_length and shadow_st_length, so it
            ' must run before they are read.
            get_shad_len(current_tree, i, cday, cmonth, True)
            ' Zero in either length is read as the sun being below the horizon at that time.
            If shadow_max_length = 0 Or shadow_st_length = 0 Then
                'the sun was not up at this time of day...
                a_string = a_string & sort_time(i) & get_am_pm(CShort(i)) & " -" & nl
            Else   'shadow exists...
                ' Lengths are held in millimetres and shown in metres to 2 places, e.g. 4520
                ' becomes 4.52m.
                a_string = a_string & sort_time(i) & get_am_pm(CShort(i)) & "      " & Math.Round(shadow_max_length / 1000, 2) & "m"
                a_string = a_string & "   (" & Math.Round(shadow_st_length / 1000, 2) & "m)" & nl
            End If
        Next i
        a_string = a_string & nl
        'show shadow lengths for noon on a day throughout the year...
        a_string = a_string & "Shadow Lengths for each day at Noon for " & months(cmonth) & nl & nl

        ' Days are zero-based, so index 0 is printed as day 1 and the last index is
        ' months_dc(cmonth) - 1.
        For i = 0 To (months_dc(cmonth) - 1)
            get_shad_len(current_tree, 720, i, cmonth, True)
            If shadow_max_length = 0 Or shadow_st_length = 0 Then
                'the sun was not up at this time of day...
                a_string = a_string & day_term(CByte(i + 1)) & " -" & nl
            Else   'shadow exists...
                a_string = a_string & day_term(CByte(i + 1)) & "      " & Math.Round(shadow_max_length / 1000, 2) & "m"
                a_string = a_string & "   (" & Math.Round(shadow_st_length / 1000, 2) & "m)" & nl
            End If
        Next i
        a_string = a_string & nl

        'finally find shadow lengths for each month at noon on the 21st.
        a_string = a_string & "Shadow Lengths for Noon on the 21st day of each month" & nl & nl
        For i = 0 To 11
            ' Day index 20 is the 21st and 720 minutes is noon; months run 0 to 11.
            get_shad_len(current_tree, 720, 20, CByte(i), True)
            If shadow_max_length = 0 Or shadow_st_length = 0 Then
                'the sun was not up at this time of day...
                a_string = a_string & months(i) & " -" & nl
            Else   'shadow exists...
                a_string = a_string & months(i) & "      " & Math.Round(shadow_max_length / 1000, 2) & "m"
                a_string = a_string & "   (" & Math.Round(shadow_st_length / 1000, 2) & "m)" & nl
            End If
        Next i

        compile_text = a_string

    End Function

    'the following procedure displays a tree/group of trees on the
    'screen (if required).  If the canopy is to be displayed
    'the trees will be shown with canopy otherwise only as points
    'or boxes...

    Private Sub dsp_tree(ByVal tnum As Byte)

        ' Nothing is drawn, axis lines included, when canopy display is off.
        If canopy = False Then
            Exit Sub
        End If

        'first find the coordinates in terms of screen & zoom
        actual_x = ((trees_xpos(tnum) - window_x) * bit_zoom)
        actual_y = ((trees_ypos(tnum) - window_y) * bit_zoom)

        dsp_csprd(0, 0, tnum, actual_x, actual_y, False) '+/- modifiers
        dsp_csprd(0, 1, tnum, actual_x, actual_y, False) '+/- modifiers

        ' The modified spread is drawn only when a metre or percent modifier is set.
        If tree_sprd_m <> 0 Or tree_sprd_p <> 0 Then
            dsp_csprd(1, 0, tnum, actual_x, actual_y, True)
            dsp_csprd(1, 1, tnum, actual_x, actual_y, True)
        End If

        If axis_lines = False Then
            Exit Sub
        End If

        'mark the canopy axis lines for the tree

        gp_pen.Color = colour_canopy
        get_csp_nomod(0, 0, tnum)   'retrieve the "north" point...

        ' pixel_x and pixel_y come from the get_csp_nomod call just before; screen y grows
        ' downward, so pixel_y is subtracted.
        x1 = actual_x + (pixel_x / gfx_zoom)
        y1 = actual_y - (pixel_y / gfx_zoom)
        get_csp_nomod(180, 0, tnum)

        x2 = actual_x + (pixel_x / gfx_zoom)
        y2 = actual_y - (pixel_y / gfx_zoom)
        m_gra.DrawLine(gp_pen, x1, y1, x2, y2)

        'retrieve the "east" point...
        get_csp_nomod(90, 0, tnum)
        x1 = actual_x + (pixel_x / gfx_zoom)
        y1 = actual_y - (pixel_y / gfx_zoom)
        get_csp_nomod(270, 0, tnum)

        x2 = actual_x + (pixel_x / gfx_zoom)
        y2 = actual_y - (pixel_y / gfx_zoom)
        m_gra.DrawLine(gp_pen, x1, y1, x2, y2)

        'now label the canopy spread axis
        get_csp_nomod(0, 0, tnum)   'retrieve the "north" point...

        x1 = actual_x + (pixel_x / gfx_zoom)
        y1 = actual_y - (pixel_y / gfx_zoom)
        x1 -= 5
        y1 -= 15

        If back_text = True Then 'show txt in block background
            stringSize = m_gra.MeasureString("N", pb_txt)
            ' x2 and y2 are measured from "N" only here and then reused as the background box size
            ' for the S, E and W labels, so this block must stay before those fills.
            x2 = stringSize.Width - 2
            y2 = stringSize.Height - 4
            m_gra.FillRectangle(Brushes.White, x1 + 2, y1 + 2, x2, y2)
        End If
        m_gra.DrawString("N", pb_txt, Brushes.Black, x1, y1)

        get_csp_nomod(180, 0, tnum)
        x1 = actual_x + (pixel_x / gfx_zoom)
        y1 = actual_y - (pixel_y / gfx_zoom)
        x1 -= 5
        y1 += 2

        If back_text = True Then 'show txt in block background
            m_gra.FillRectangle(Brushes.White, x1 + 2, y1 + 2, x2, y2)
        End If
        m_gra.DrawString("S", pb_txt, Brushes.Black, x1, y1)

        get_csp_nomod(90, 0, tnum)
        x1 = actual_x + (pixel_x / gfx_zoom)
        y1 = actual_y - (pixel_y / gfx_zoom)
        x1 += 2
        y1 -= 5

        If back_text = True Then 'show txt in block background
            m_gra.FillRectangle(Brushes.White, x1 + 2, y1 + 2, x2, y2)
        End If
        m_gra.DrawString("E", pb_txt, Brushes.Black, x1, y1)

        get_csp_nomod(270, 0, tnum)
        x1 = actual_x + (pixel_x / gfx_zoom)
        y1 = actual_y - (pixel_y / gfx_zoom)
        x1 -= 15
        y1 -= 5

        If back_text = True Then 'show txt in block background
            m_gra.FillRectangle(Brushes.White, x1 + 2, y1 + 2, x2, y2)
        End If
        m_gra.DrawString("W", pb_txt, Brushes.Black, x1, y1)

    End Sub

    Private Sub edit_area_height()
        Dim input As String
        Dim flag As Boolean

        'permits current area height to be modified.

        If tot_areas = 0 Then
            Exit Sub
        End If

        flag = True
        Do While flag = True

            ' The stored millimetre height is offered in metres.
            input = InputBox("Enter Assessment Height (in meters) of the Currently Selected Area/Point", "Edit Area/Point Height", areas_height(current_area - 1) / 1000)

            ' Cancel returns an empty string, so it re-prompts rather than closing; the loop ends
            ' only with a value from -100 to 100 m.
            If Val(input) > 100 Or Val(input) < -100 Or input = "" Then
                MsgBox("The defined height value must be in the range -100 to +100 meters." & nl & nl & "Also ensure that no illegal characters are present.", MsgBoxStyle.Critical, "Error")
            Else
                flag = False
            End If

        Loop

        ' Heights are stored in millimetres; Int rounds down, so 2.5 gives 2500 and -1.2345 gives
        ' -1235.
        areas_height(current_area - 1) = Int(Val(input) * 1000)
        changes = True
        dsp_scrn()

    End Sub

    Private Sub edit_area()
        Dim input As String

        'permits the current area name to be altered

        If tot_areas = 0 Then
            Exit Sub
        End If

        input = InputBox("Enter Name of Currently Selected Area/Point", "Edit Area/Point Name", areas_name(current_area - 1))

        ' An empty entry, including Cancel, keeps the existing name.
        If input <> "" Then
            If Len(input) > 30 Then
                MsgBox("The defined area/point name exceeds the maximum character length of 30 and has been truncated.", MsgBoxStyle.Information, "Warning")
                input = Strings.Left(input, 30)
            End If
            areas_name(current_area - 1) = input
            ' The menu is refreshed so the new name appears in the area list.
            update_area_menu()
            changes = True
            dsp_scrn()
        End If

    End Sub

    Private Sub dsp_menu_date()
        'display the current date at top of shadow display screen

        If cday > (months_dc(cmonth) - 1) Then
            cday = (months_dc(cmonth) - 1)
        End If

        tdate_lab.Text = sort_time(CShort(cmin)) & "  :  " & day_term(CByte(cday + 1)) & "  :  " & Strings.Left(months(cmonth), 3)

        yr_lab.Text = CStr(cyeara)

        If time_type = False Then
            stm_lab.Text = "Solar"
            stm_lab.BackColor = Color.Yellow
        Else
            stm_lab.Text = "Local"
            stm_lab.BackColor = Color.White
        End If

        tdate_lab.Refresh()

    End Sub

    ''' <summary>
    ''' anum is a zero-based slot; atype 0 makes a point, any other value an area.
    ''' </summary>
    Private Sub rst_areas(ByVal anum As Byte, ByVal atype As Byte)
        'changes current area variables when new area is created
        Dim temp_x As Single
        Dim temp_y As Single

        areas_legal(anum) = True
        areas_stat(anum) = atype
        areas_height(anum) = 0

        temp_x = view_x - 25
        temp_y = view_y - 15

        ' A point uses only vertex 0 and the other four are zeroed; an area gets five vertices
        ' around the same offset from the view centre, 200 units wide and 230 tall.
        If atype = 0 Then
            areas_name(anum) = "New Point"
            areas_poz(anum, 0, 0) = temp_x
            areas_poz(anum, 0, 1) = temp_y
            areas_poz(anum, 1, 0) = 0
            areas_poz(anum, 1, 1) = 0
            areas_poz(anum, 2, 0) = 0
            areas_poz(anum, 2, 1) = 0
            areas_poz(anum, 3, 0) = 0
            areas_poz(anum, 3, 1) = 0
            areas_poz(anum, 4, 0) = 0
            areas_poz(anum, 4, 1) = 0
        Else
            areas_name(anum) = "New Area"
            areas_poz(anum, 0, 0) = temp_x - 100
            areas_poz(anum, 0, 1) = temp_y - 80
            areas_poz(anum, 1, 0) = temp_x
            areas_poz(anum, 1, 1) = temp_y - 200
            areas_poz(anum, 2, 0) = temp_x + 100
            areas_poz(anum, 2, 1) = temp_y - 80
            areas_poz(anum, 3, 0) = temp_x + 80
            areas_poz(anum, 3, 1) = temp_y + 30
            areas_poz(anum, 4, 0) = temp_x - 80
            areas_poz(anum, 4, 1) = temp_y + 30
        End If
    End Sub

    Private Sub update_mon_list()
        'updates the display for monthly yearly spread...

        jan_k.BackColor = Color.WhiteSmoke
        feb_k.BackColor = Color.WhiteSmoke
        mar_k.BackColor = Color.WhiteSmoke
        apr_k.BackColor = Color.WhiteSmoke
        may_k.BackColor = Color.WhiteSmoke
        jun_k.BackColor = Color.WhiteSmoke
        jul_k.BackColor = Color.WhiteSmoke
        aug_k.BackColor = Color.WhiteSmoke
        sep_k.BackColor = Color.WhiteSmoke
        oct_k.BackColor = Color.WhiteSmoke
        nov_k.BackColor = Color.WhiteSmoke
        dec_k.BackColor = Color.WhiteSmoke

        ' The highlight appears only at noon on the 21st, the same time and day used for the
        ' monthly table in compile_text.
        If cmin = 720 And cday = 20 Then
            If cmonth = 0 Then jan_k.BackColor = Color.Orange
            If cmonth = 1 Then feb_k.BackColor = Color.Orange
            If cmonth = 2 Then mar_k.BackColor = Color.Orange
            If cmonth = 3 Then apr_k.BackColor = Color.Orange
            If cmonth = 4 Then may_k.BackColor = Color.Orange
            If cmonth = 5 Then jun_k.BackColor = Color.Orange
            If cmonth = 6 Then jul_k.BackColor = Color.Orange
            If cmonth = 7 Then aug_k.BackColor = Color.Orange
            If cmonth = 8 Then sep_k.BackColor = Color.Orange
            If cmonth = 9 Then oct_k.BackColor = Color.Orange
            If cmonth = 10 Then nov_k.BackColor = Color.Orange
            If cmonth = 11 Then dec_k.BackColor = Color.Orange
        End If

    End Sub

    Private Sub update_menu()
        'changes settings in the menu system to reflect the current
        'condition of the data.

        Dim men_it As MenuItem

        ' Menu updates are skipped entirely while dsp_flag is False.
        If dsp_flag = False Then
            Exit Sub
        End If

        sdv.Enabled = False
        If store_z <> 0 Then sdv.Enabled = True

        'DrawingRedundant settings...

        ubso.Checked = bold_shad
        hoasox.Checked = thatch
        boxo.Checked = bhatch
        osao.Checked = outline
        apo.Checked = adj_plan_opacity
        aso_menu.Checked = adj_xshad_opacity
        xatso_menu.Checked = adj_tshad_opacity
        baxo_menu.Checked = adj_bshad_opacity
        adj_ao.Checked = adj_area_opacity
        ssd.Checked = dimensions
        ssd.Enabled = shadow
        hov.Checked = hoverlap
        dtb.Checked = show_btitle
        scm.Checked = show_clock
        harea.Checked = hide_area
        cmp.Checked = compass
        ult.Checked = time_type
        ust.Checked = Not time_type
        ssi.Checked = show_sun
        lctt.Checked = compass_lock
        sca.Checked = axis_lines
        ' Each option is checked only on an exact match, so a value with no matching item leaves
        ' all of them cleared.
        ith_25p.Checked = False
        If tree_hgt_p = 25 Then ith_25p.Checked = True
        ith_33p.Checked = False
        If tree_hgt_p = 33 Then ith_33p.Checked = True
        ith_50p.Checked = False
        If tree_hgt_p = 50 Then ith_50p.Checked = True
        ith_100p.Checked = False
        If tree_hgt_p = 100 Then ith_100p.Checked = True
        ith_2m.Checked = False
        If tree_hgt_m = 2 Then ith_2m.Checked = True
        ith_5m.Checked = False
        If tree_hgt_m = 5 Then ith_5m.Checked = True
        ith_10m.Checked = False
        If tree_hgt_m = 10 Then ith_10m.Checked = True

        ics_10p.Checked = False
        If tree_sprd_p = 10 Then ics_10p.Checked = True
        ics_25p.Checked = False
        If tree_sprd_p = 25 Then ics_25p.Checked = True
        ics_33p.Checked = False
        If tree_sprd_p = 33 Then ics_33p.Checked = True
        ics_50p.Checked = False
        If tree_sprd_p = 50 Then ics_50p.Checked = True
        ics_100p.Checked = False
        If tree_sprd_p = 100 Then ics_100p.Checked = True
        ics_2m.Checked = False
        If tree_sprd_m = 2 Then ics_2m.Checked = True
        ics_3m.Checked = False
        If tree_sprd_m = 3 Then ics_3m.Checked = True
        ics_5m.Checked = False
        If tree_sprd_m = 5 Then ics_5m.Checked = True
        ics_10m.Checked = False
        If tree_sprd_m = 10 Then ics_10m.Checked = True

        ith_m.Text = "Increase Tree Height by ..."
        ' Both the metre and the percent amounts are appended when both are set.
        If tree_hgt_m <> 0 Then
            ith_m.Text = ith_m.Text & "(" & tree_hgt_m & "m)"
        End If
        If tree_hgt_p <> 0 Then
            ith_m.Text = ith_m.Text & "(" & tree_hgt_p & "%)"
        End If

        ics_m.Text = "Increase Crown Spread by ..."
        If tree_sprd_m <> 0 Then
            ics_m.Text = ics_m.Text & "(" & tree_sprd_m & "m)"
        End If
        If tree_sprd_p <> 0 Then
            ics_m.Text = ics_m.Text & "(" & tree_sprd_p & "%)"
        End If

        update_mon_list()

        'TreeMenu settings...

        cp.Enabled = plan_stat
        fp_sg.Enabled = plan_stat
        spg.Enabled = plan_stat
        apo.Enabled = plan_stat
        zwm.Enabled = plan_stat

        ttm.Checked = shadow
        pcto.Checked = show_current
        sco.Checked = canopy
        ubcl.Checked = bold_canopy
        utth.Checked = back_text
        sttag.Checked = show_tag
        ltp.Checked = locked
        rtc_lao.Checked = locked
        del_mt.Enabled = False
        ' Deleting a tree is offered only when more than one tree exists.
        If total_trees > 1 Then del_mt.Enabled = True

        are_menu.Enabled = False
        harea.Enabled = False
        darea.Enabled = False
        ear.Enabled = False
        ehgt.Enabled = False

        If tot_areas > 0 Then
            are_menu.Enabled = True
            ear.Enabled = True
            ehgt.Enabled = True
            darea.Enabled = True
            harea.Enabled = True
        End If

        aeb.Enabled = False
        apb.Enabled = False
        ' New areas or points can be added only while fewer than 10 exist.
        If tot_areas < 10 Then
            aeb.Enabled = True
            apb.Enabled = True
        End If

        'cas1 - loop variable
        For cas1_short = 0 To (total_trees - 1)
            ' Each tree needs an existing item in par_menu at the same zero-based index;
            ' trees_name is indexed from 1 and current_tree is 1-based.
            men_it = par_menu.MenuItems.Item(cas1_short)
            men_it.Text = trees_name(cas1_short + 1)
            men_it.Checked = False
            If current_tree - 1 = cas1_short Then men_it.Checked = True
        Next cas1_short

        sl1.Visible = False
        sl2.Visible = False
        sl3.Visible = False
        sl4.Visible = False
        sl5.Visible = False

        ' Each of the five history slots is shown only when it holds an entry.
        If history(0) <> "" Then
            sl1.Text = history(0)
            sl1.Visible = True
        End If
        If history(1) <> "" Then
            sl2.Text = history(1)
            sl2.Visible = True
        End If
        If history(2) <> "" Then
            sl3.Text = history(2)
            sl3.Visible = True
        End If
        If history(3) <> "" Then
            sl4.Text = history(3)
            sl4.Visible = True
        End If
        If history(4) <> "" Then
            sl5.Text = history(4)
            sl5.Visible = True
        End If

        'Change the area menu to match the data.
        If tot_areas = 0 Then
            men_it = are_menu.MenuItems.Item(0)
            ' With no areas, item 0 stays as an "empty" placeholder.
            men_it.Text = "empty"
            men_it.Checked = False
        Else
            For cas1_short = 0 To (tot_areas - 1)
                ' are_menu must hold an item for every area index up to tot_areas - 1; the area
                ' arrays are zero-based while current_area is 1-based.
                men_it = are_menu.MenuItems.Item(cas1_short)
                men_it.Text = areas_name(cas1_short)
                men_it.Checked = False
                'if this area is current then set it as checked
                If current_area - 1 = cas1_short Then men_it.Checked = True
            Next cas1_short
        End If

        'DrawingGrid  settings...

        sg.Checked = grid
        sdw.Checked = data_win
        stw.Checked = title_win

        gs250.Checked = False
        gs1.Checked = False
        gs2.Checked = False
        gs5.Checked = False
        gs10.Checked = False

        If grid_size = 250 Then gs250.Checked = True
        If grid_size = 1000 Then gs1.Checked = True
        If grid_size = 2000 Then gs2.Checked = True
        If grid_size = 5000 Then gs5.Checked = True
        If grid_size = 10000 Then gs10.Checked = True

        'Tracing settings...

        exp_ts.Enabled = False
        exp_dts.Enabled = False

        dtm.Checked = False

        If trace = 1 Then
            exp_dts.Enabled = True  'change menu settings slightly
            dtm.Checked = True
        End If

        If shadow = True Then exp_ts.Enabled = True

    End Sub

    Private Sub acad_cspread(ByVal figgy As String, ByVal which As Byte, ByVal tonk As Byte)
        'exports the cspread segment supplied as a line so that
        'it can be imported into AutoCAD.   used only in conjunction
        'with the visualisation process.

        'the current x & y coordinates are already scaled to mimic
        'the xy coords obtained in AutoCAD.

        'the midpoints should refer to the tree in question
        'typically only one tree is selected so the actual midtree
        'should be 0.  however the variable has been included
        'in case, later on I allow for multiple tree pairs to be
        'selected - each requiring a discrete calculation & display.

        Dim acad_scale As Short = 1

        Dim textline As String
        Dim mid As Byte

        'scale
        If acad_unit = True Then acad_scale = 1000 'millimetres, not meters...

        ' FileMode.Create replaces any existing file of this name.
        Dim wine As New StreamWriter(File.Open(figgy, FileMode.Create))

        'all drawings are currently drawn in terms of meters...

        mid = 0

        'begin first with the point info (directly under point)...
        'this involves an x,y unit only
        textline = "circle"
        wine.WriteLine(textline)
        textline = "@0,0"
        wine.WriteLine(textline)
        ' Writes 500 with acad_scale 1 and 0.5 with acad_scale 1000.
        textline = 500 / acad_scale ' diameter of 1m; radius of 0.5/...(or 0.05 meter/50 mm)
        wine.WriteLine(textline)

        'draw the lines that contain the  points...
        textline = "line"
        wine.WriteLine(textline)

        'the first set is done manually so the 4 points affected
        'can be cancelled...
        'the initial x,y...(all indications are that rounding is not required)

        get_csp_nomod(359, which, tonk)
        cas_x_single = pixel_x
        cas_y_single = pixel_y

        ' Written as a relative (@) offset from the last point, the circle placed at @0,0.
        textline = "@" & cas_x_single / acad_scale & "," & cas_y_single / acad_scale
        wine.WriteLine(textline)

        ' The outline starts at bearing 359 and steps through 0 to 359, so the last segment ends
        ' back on the start point and closes the canopy outline.
        For loop1_short = 0 To 359
            get_csp_nomod(loop1_short, which, tonk)
            x1 = pixel_x - cas_x_single
            y1 = pixel_y - cas_y_single

            ' Each point is written relative to the last written point, and a zero move is skipped
            ' so the script holds no zero-length segments; the reference point only moves when a
            ' point is written.
            If x1 = 0 And y1 = 0 Then
                'changes smaller than 1 unit...
            Else
                textline = "@" & x1 / acad_scale & "," & y1 / acad_scale
                wine.WriteLine(textline)
                cas_x_single = pixel_x
                cas_y_single = pixel_y
            End If

        Next loop1_short

        'close the final line...

        wine.WriteLine()
        ' The empty line written above ends the AutoCAD line command.
        wine.Close()

    End Sub

End Class
End Namespace
