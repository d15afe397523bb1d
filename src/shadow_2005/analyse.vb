' Reads a shadow scan from a temporary line-based file, draws it on an off-screen bitmap shown in
' ana_pb, and lets the user explore it with the mouse and menus. get_dayz_code parses the file
' into socky, which holds a value per minute for one day, and socky_ver, which holds a value per
' day at one minute; do_op_line turns socky into one pixel row of the main day-by-time graph.
' setup_screen creates an_gra and picks the layout offsets, so it has to run before any drawing
' helper; the other helpers then paint grid, key, titles and slider triangles onto that bitmap.
' Mouse handlers drag the gray range sliders, show the date and time under the cursor, and pick
' the day and minute used by the secondary graphs. Menu handlers load and save scans by copying
' the temp file, export, copy or print the image, and switch colour modes, with update_amenu
' re-syncing every menu check and enabled state.
Option Explicit On 
Imports System
Imports System.IO.File
Imports System.Drawing
Imports System.Drawing.Text

Namespace shadow_2005
Partial Friend Class analyse

    ''' <summary>
    ''' hold_count sums months_dc to get the pixel row of each month boundary; line_count cycles the
    ''' hour labels 2, 4 … 12 and wraps back to 2.
    ''' </summary>
    Private line_count, hold_count As Short

    Private drawFormat As New StringFormat()
    ''' <summary>
    ''' Y position of the next line written by dsp_tuxt; it moves down 15 pixels per call.
    ''' </summary>
    Private chat As Short
    ''' <summary>
    ''' Held True only while update_amenu is changing menu state.
    ''' </summary>
    Private disab As Boolean = True

    ''' <summary>
    ''' Loop counters shared as fields by several drawing and parsing routines, so a routine must
    ''' not call another that uses the same counter while its own loop is running.
    ''' </summary>
    Private ana_loop, ana_loop2, ana_loop3 As Short
    Private sw_ascr As System.IO.StreamWriter
    ''' <summary>
    ''' Writer for the comma-separated export, opened by create_txt_file, filled by send_txt_file
    ''' and closed by close_txt_file.
    ''' </summary>
    Private sw_tscr As System.IO.StreamWriter
    ''' <summary>
    ''' Reader over the temporary scan file, opened and closed inside each get_dayz_code call.
    ''' </summary>
    Private sr_ascr As System.IO.StreamReader
    Private new_month As Boolean

    ''' <summary>
    ''' One slot per minute of the day. get_dayz_code clears slots 0 to 1439 and fills the minutes
    ''' of one day, or the maximum over all days. Values are read as percentages: get_pcol splits
    ''' them at 25, 50 and 75, and the grey scale uses 200 - value * 2.
    ''' </summary>
    Private socky(1440) As Byte
    ''' <summary>
    ''' One slot per day row. The index is the day plus the months_dc sum of the earlier months, the
    ''' same offset calc_vpix uses for the pixel row.
    ''' </summary>
    Private socky_ver(368) As Byte
    Private socked As Boolean

    ''' <summary>
    ''' 0 while no scan is in the buffer. Loading a scan file or starting a new scan sets it to 1,
    ''' which enables the scan text in the info panel and the save menus.
    ''' </summary>
    Private scanner_stat As Byte = 0

    Private grid_coll As Color = Color.Gray

    ''' <summary>
    ''' Set True while a handler changes Checked on menu items itself, so the Click handlers of the
    ''' other items in the group return at once instead of redrawing.
    ''' </summary>
    Private sw_disab As Boolean = False

    Private dsp_method As Byte = 0

    ''' <summary>
    ''' Colour of the previous and current plotted sample in do_op_line; the gap between two samples
    ''' is split between them.
    ''' </summary>
    Private last_col, now_col, hb_col As Color

    ''' <summary>
    ''' Grey level of the current sample, 200 - value * 2, so 0% gives 200 (light) and 100% gives 0
    ''' (black); last_shade keeps the previous sample's level for blending.
    ''' </summary>
    Private harsh_col As Short
    Private easy_col As Byte
    Private rr As Long
    Private gg, bb As Integer

    Private last_shade As Short
    Private acaz3_single As Single

    ''' <summary>
    ''' Scan metadata. get_dayz_code fills it from the header keys of the scan file, and a new scan
    ''' fills it from the current area, tree and site settings; the info panel and setup_atb display
    ''' it.
    ''' </summary>
    Private scan_rsc_tree As Byte
    Private scan_rsc_tree_name As String
    Private scan_rsc_target As Byte
    Private scan_rsc_target_nme As String
    Private scan_rsc_interval As Byte
    Private scan_rsc_year As Short
    Private scan_rsc_id As Int64
    Private scan_rsc_place As String
    Private scan_rsc_target_height, scan_rsc_lat, scan_rsc_long As Single
    Private scan_rsc_note As String
    Private scan_rsc_fname As String
    Private scan_rsc_time As Boolean

    Private origin_x, origin_y, x_axis_w, y_axis_h As Integer
    ''' <summary>
    ''' 0 when no drag is under way, 1 while the start slider is dragged and 2 while the end slider
    ''' is dragged. MouseDown sets it and MouseUp clears it.
    ''' </summary>
    Private movng_slider, movng_hslider As Byte
    Private ana_overlap_area As Single
    Private hits As Short
    Private hits_refresh As Boolean
    Private looper, ganny As Integer
    Private pooper As Short
    'Shadow tracing routine variables
    Private old_x, old_y, start_meter, med_x As Single
    Private med_y As Short
    ''' <summary>
    ''' 0 tells pdoc_PrintPage to print the graph bitmap.
    ''' </summary>
    Private print_type As Byte

    ''' <summary>
    ''' Two layouts. Offsets 1 (45, 36) leave room for the bottom and right graphs. Offsets 2 (55,
    ''' 85) move the main graph right and down when those graphs are hidden.
    ''' </summary>
    Private Const con_ofst_x1 As Byte = 45
    Private Const con_ofst_x2 As Byte = 55
    Private Const con_ofst_y1 As Byte = 36
    Private Const con_ofst_y2 As Byte = 85
    Private ofst_x As Byte = 45
    ''' <summary>
    ''' Left edge of the right-hand time-percentage graph.
    ''' </summary>
    Private Const per_x As Short = 559
    Private ofst_y As Byte = 36
    ''' <summary>
    ''' Top of the bottom day-percentage graph, which is 100 pixels tall, one per percent.
    ''' </summary>
    Private Const ofst_yb As Short = 432
    ''' <summary>
    ''' X of the column holding the month sliders, always set to ofst_x + 481 by setup_screen: 45 +
    ''' 481 = 526 here. hozzers is the y of the hour sliders, ofst_y + 367: 36 + 367 = 403.
    ''' </summary>
    Private mark_x As Short = 526
    Private hozzers As Short = 403
    ''' <summary>
    ''' Top-left corners of the info panel (dizp) and of the colour key (key) for layout 1 and
    ''' layout 2.
    ''' </summary>
    Private Const dizp_x1 As Short = 559
    Private Const dizp_y1 As Short = 418
    Private Const dizp_x2 As Short = 559
    Private Const dizp_y2 As Short = 85
    Private Const key_x1 As Short = 50
    Private Const key_y1 As Short = 326
    Private Const key_x2 As Short = 564
    Private Const key_y2 As Short = 376

    Private dizp_x As Short = dizp_x1
    Private dizp_y As Short = dizp_y1
    Private key_x As Short = per_x
    Private key_y As Short = ofst_yb
    Private info_x As Short = dizp_x
    Private info_y As Short = dizp_y + 70

    ''' <summary>
    ''' Off-screen drawing surface. setup_screen assigns the bitmap to ana_pb.Image, so drawing
    ''' appears only after ana_pb.Refresh.
    ''' </summary>
    Private an_gra As Graphics
    Private an_bit As Bitmap

    Private acaz1_short As Short
    Private acaz1_single, acaz2_single As Single
    Private aactual_x, aactual_y As Integer
    Private pt1, pt2, pt3 As Drawing.Point
    ''' <summary>
    ''' Month, day and minute of the record currently being parsed. get_dayz_code starts them at 13
    ''' and 33, which mean no NewMonth or NewDay has been read yet.
    ''' </summary>
    Private scag_month, scag_day As Byte
    Private scag_time As Short
    ''' <summary>
    ''' Selected day and time for the secondary graphs: zero-based month index 5, zero-based day
    ''' index 20 and minute 720, which is 12:00. great changes them when the user clicks the graph.
    ''' </summary>
    Private day_scan_month As Byte = 5
    Private day_scan_day As Byte = 20
    Private day_scan_time As Short = 720
    ''' <summary>
    ''' sokt_count serves as the month-sum loop counter, and do_op_line also uses it as a flag that
    ''' the previous sample was nonzero.
    ''' </summary>
    Private sok_loop, sok_count, sokt_count As Short
    ''' <summary>
    ''' line_xs is the x pixel of the current sample in do_op_line.
    ''' </summary>
    Private ax1, ay1, ax2, ay2, line_xs, line_xe As Single
    Private switcher As Boolean
    Private lwg As Byte

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub analyse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form's KeyDown handler see Escape during a scan even when a child
        ' control has focus.
        KeyPreview = True
        anaz = False
        movng_slider = 0
        movng_hslider = 0
        dsp_ascrn(0, False, 0)
        update_amenu()
    End Sub

    ''' <summary>
    ''' Rebuilds every menu check and enabled flag from the shared state, so any handler that
    ''' changes scan_ac, anaz_view, ana_ctree or the scan status calls it afterwards.
    ''' </summary>
    Private Sub update_amenu()
        Text = "AllaVexow Analyzer"
        disab = True
        acc_5.Checked = False
        acc_30.Checked = False
        acc_60.Checked = False
        If scan_ac = 5 Then acc_5.Checked = True
        If scan_ac = 30 Then acc_30.Checked = True
        If scan_ac = 60 Then acc_60.Checked = True
        acto.Checked = ana_ctree
        setm.Enabled = True
        filem.Enabled = True
        vmen2.Enabled = True
        tmen.Enabled = True
        v_sy.Checked = False
        slg_h.Checked = False
        slg_d.Checked = False
        ' anaz_view selects the view: below 2 the main graph (v_sy), 2 and 3 the slg_h and slg_d
        ' views, and both of those disable setm.
        If anaz_view < 2 Then v_sy.Checked = True
        If anaz_view = 2 Then slg_h.Checked = True : setm.Enabled = False
        If anaz_view = 3 Then slg_d.Checked = True : setm.Enabled = False
        ' anaz is the busy flag set during a new scan; it locks the view, settings, file and tools
        ' menus until it clears.
        If anaz Then vmen2.Enabled = False : setm.Enabled = False : filem.Enabled = False : tmen.Enabled = False
        myp.Enabled = True
        vbwb.Enabled = True
        vcb.Enabled = True
        vgs.Enabled = True
        If scanner_stat = 0 Then
            mn_ss.Enabled = False
            mn_st.Enabled = False
        Else
            ' Colour modes and the maximum-percentage switch are disabled for target 0 (POINT in
            ' setup_atb), and also when no scan is loaded at all.
            If scan_rsc_target = 0 Then vbwb.Enabled = False : vcb.Enabled = False : vgs.Enabled = False : myp.Enabled = False
            mn_ss.Enabled = True
            mn_st.Enabled = True
        End If
        ' The text save button only works when atb holds something to write.
        If atb.Text <> "" Then
            tsb.Enabled = True
        Else
            tsb.Enabled = False
        End If
        ' The percentage data modes and the hpg layout switch exist only for target 1 (AREA).
        If scan_rsc_target = 1 Then
            dfyg.Enabled = True
            dftg.Enabled = True
            hpg.Enabled = True
        Else
            dfyg.Enabled = False
            dftg.Enabled = False
            hpg.Enabled = False
        End If
        disab = False
    End Sub

    ''' <summary>
    ''' Converts an hour from 2 to 22 into an x pixel. At 2.5 minutes per pixel an hour is 24
    ''' pixels, so hour 12 with ofst_x 45 gives 45 + 10 * 24 = 285.
    ''' </summary>
    Private Sub dsp_hslider(ByVal ssh As Byte, ByVal col As Color) 'ssh represents pos between 2 and 22
        dsp_hslig(ofst_x + (ssh - 2) * 24, col)
    End Sub

    ''' <summary>
    ''' Builds an upward-pointing triangle whose tip is at (ssh, hozzers) and whose 8-pixel-wide
    ''' base lies 8 pixels lower, then fills it through dsp_ider.
    ''' </summary>
    Private Sub dsp_hslig(ByVal ssh As Short, ByVal col As Color) 'ssh represents pos in pixels
        pt1.X = ssh : pt1.Y = hozzers
        pt2.X = pt1.X + 4 : pt2.Y = pt1.Y + 8
        pt3.X = pt1.X - 4 : pt3.Y = pt1.Y + 8
        dsp_ider(col)
    End Sub

    ''' <summary>
    ''' Fills and outlines the triangle held in the pt1, pt2 and pt3 fields, so callers must set all
    ''' three points first.
    ''' </summary>
    Private Sub dsp_ider(ByVal coly As Color)
        Dim idy() As Point = {pt1, pt2, pt3}
        gp_brush.Color = coly
        an_gra.FillPolygon(gp_brush, idy)
        an_gra.DrawPolygon(Pens.Black, idy)
    End Sub

    ''' <summary>
    ''' Converts a month boundary 0–12 to its pixel row through calc_vmpix. 0 is the top of the
    ''' graph and 12 is the bottom.
    ''' </summary>
    Private Sub dsp_slider(ByVal ssm As Byte, ByVal col As Color) 'ssm represents month, from 0 - 12
        dsp_slig(calc_vmpix(ssm), col)
    End Sub

    ''' <summary>
    ''' Left-pointing triangle whose tip is on the graph's right edge at mark_x and whose base is 8
    ''' pixels to the right.
    ''' </summary>
    Private Sub dsp_slig(ByVal ssm As Short, ByVal col As Color) 'ssm represents the line position in pixels
        pt1.X = mark_x : pt1.Y = ssm
        pt2.X = mark_x + 8 : pt2.Y = pt1.Y - 4
        pt3.X = mark_x + 8 : pt3.Y = pt1.Y + 4
        dsp_ider(col)
    End Sub

    Private Sub draw_border()
        ' Width - 1 and Height - 1 keep the right and bottom edges of the frame inside the bitmap.
        an_gra.DrawRectangle(Pens.Black, 0, 0, ana_pb.Width - 1, ana_pb.Height - 1)
        ana_pb.Refresh()
    End Sub

    ''' <summary>
    ''' Writes one line of text on a cleared white strip 15 pixels tall. Passing sus = True restarts
    ''' at y = 10; each call then moves 15 pixels down.
    ''' </summary>
    Private Sub dsp_tuxt(ByVal sad As String, ByVal sus As Boolean)
        If sus Then chat = 10
        an_gra.FillRectangle(Brushes.White, 1, chat, ana_pb.Width - 2, 15)
        an_gra.DrawString(sad, pb_txt, Brushes.Black, 7, chat)
        chat += 15
    End Sub

    Private Sub gotch()
        an_gra.DrawString("Analyser Buffer is Empty!", pb_txt2, Brushes.Red, 140, 85)
    End Sub

    ''' <summary>
    ''' Returns the highest socky value over the minutes do_op_line plots: from 120 up to 1319,
    ''' stepping by the scan interval.
    ''' </summary>
    Private Function pro_sxer() As Byte
        acas1_byte = 0
        For slot As Short = 120 To 1319 Step scan_rsc_interval
            If acas1_byte < socky(slot) Then acas1_byte = socky(slot)
        Next
        Return acas1_byte
    End Function

    ''' <summary>
    ''' do_strip 0 draws only the text. 1 first paints a strip in strip_coly sized to the measured
    ''' text. 2 also clears ammy pixels in clr_coly first, so a shorter string fully covers a longer
    ''' previous one. The measured size is left in the shared x2 and y2.
    ''' </summary>
    Private Sub dspo_text(ByVal stig As String, ByVal xp As Short, ByVal yp As Short, ByVal text_coly As Color, ByVal strip_coly As Color, ByVal do_strip As Byte, ByVal ammy As Short, ByVal clr_coly As Color)
        If do_strip <> 0 Then
            stringSize = m_gra.MeasureString(stig, pb_txt)
            x2 = stringSize.Width : y2 = stringSize.Height
            If do_strip = 2 Then
                gp_brush.Color = clr_coly
                an_gra.FillRectangle(gp_brush, xp, yp, ammy, y2)
            End If
            gp_brush.Color = strip_coly
            an_gra.FillRectangle(gp_brush, xp, yp, x2, y2)
        End If
        gp_brush.Color = text_coly
        an_gra.DrawString(stig, pb_txt, gp_brush, xp, yp)
    End Sub

    ''' <summary>
    ''' The end month index is exclusive, so ve - 1 names the last month shown: vs 0 and ve 3 print
    ''' months(0) to months(2), both cut to three letters. The hour range comes from get_am_pm2.
    ''' </summary>
    Private Function get_dzrange() As String
        cas1_string = ""
        cas1_string &= Strings.Left(months(scan_rsc_rnge_vs), 3) & " - " & Strings.Left(months(scan_rsc_rnge_ve - 1), 3)
        cas1_string &= "  ("
        cas1_string &= get_am_pm2(scan_rsc_rnge_hs) & " - " & get_am_pm2(scan_rsc_rnge_he)
        cas1_string &= ")"
        Return cas1_string
    End Function

    ''' <summary>
    ''' Day indexes are zero-based, so day_term receives day + 1. With myp checked the percentage
    ''' covers every day, so no single date is shown.
    ''' </summary>
    Private Function get_dyrange() As String
        cas1_string = ""
        If myp.Checked Then
            cas1_string &= "ALL DAYS"
        Else
            cas1_string &= day_term(CByte(day_scan_day + 1)) & " " & months(day_scan_month)
        End If
        cas1_string &= "   (" & get_am_pm2(scan_rsc_rnge_hs) & " - " & get_am_pm2(scan_rsc_rnge_he) & ")"
        Return cas1_string
    End Function

    ''' <summary>
    ''' Same month range as get_dzrange, followed by the single selected minute, or ALL TIMES when
    ''' myp is checked.
    ''' </summary>
    Private Function get_dtrange() As String
        cas1_string = ""
        cas1_string &= Strings.Left(months(scan_rsc_rnge_vs), 3) & " - " & Strings.Left(months(scan_rsc_rnge_ve - 1), 3)
        If myp.Checked Then
            cas1_string &= " at ALL TIMES"
        Else
            cas1_string &= " at " & sort_htime(day_scan_time)
        End If
        Return cas1_string
    End Function

    ''' <summary>
    ''' Two 190-pixel strips under the info panel. The top one shows tux, the hovered date and time,
    ''' and is cleared by an empty tux. The bottom one shows the selected day and time, or the
    ''' maximum-mode notice when myp is set for an area target.
    ''' </summary>
    Private Sub do_info_box(ByVal tux As String)
        info_x = CShort(dizp_x - 3)
        info_y = CShort(dizp_y + 95 + 8)
        dspo_text(Space(1) & tux, info_x, info_y - 14, Color.Black, Color.LightBlue, 2, 190, Color.LightBlue)
        If myp.Checked And scan_rsc_target = 1 Then
            dspo_text("Maximum % Mode Active", info_x, info_y, Color.Black, Color.Orange, 2, 190, Color.Orange)
        Else
            tux = day_term(CByte(day_scan_day + 1)) & " " & months(day_scan_month) & "  " & sort_htime(day_scan_time)
            dspo_text(Space(1) & tux, info_x, info_y, Color.Black, Color.LightGreen, 2, 190, Color.LightGreen)
        End If
    End Sub

    Private Sub clr_info_box()
        do_info_box("")
        ana_pb.Refresh()
    End Sub

    ''' <summary>
    ''' Draws the info panel with the scan metadata and, for area targets, the colour key. Titles go
    ''' above the main graph and, unless hpg is checked, above the bottom and right graphs. The
    ''' value columns are written only when a scan is loaded.
    ''' </summary>
    Private Sub do_dizp()
        gp_pen.Color = grid_coll
        gp_brush.Color = Color.White
        an_gra.FillRectangle(gp_brush, dizp_x - 3, dizp_y - 3, 190, 90)
        an_gra.DrawRectangle(gp_pen, dizp_x - 3, dizp_y - 3, 190, 90)
        If scan_rsc_target = 1 Then
            ana_loop = key_x : ana_loop3 = key_y
            gp_pen.Color = grid_coll
            gp_brush.Color = Color.White
            an_gra.FillRectangle(gp_brush, ana_loop, ana_loop3, 70, 70)
            an_gra.DrawRectangle(gp_pen, ana_loop, ana_loop3, 70, 70)
            ana_loop += 5 : ana_loop3 += 5
            If vgs.Checked Then
                an_gra.DrawRectangle(gp_pen, ana_loop, ana_loop3, 15, 60)
                dspo_text("100%", ana_loop + 18, ana_loop3 - 2, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
                dspo_text("0%", ana_loop + 18, ana_loop3 + 49, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
                ana_loop3 += 1
                ' Grey-scale key of 59 one-pixel rows with shade Int(200 / 58 * row): row 0 is 0
                ' (black, 100%) and row 58 is 200 (light, 0%). This matches the 200 - value * 2
                ' used by do_op_line.
                For ana_loop2 = 0 To 58
                    acaz3_single = Int(3.4482758620689653 * ana_loop2)
                    easy_col = CByte(acaz3_single)
                    gp_brush.Color = Color.FromArgb(easy_col, easy_col, easy_col)
                    an_gra.FillRectangle(gp_brush, ana_loop + 1, ana_loop3 + ana_loop2, 14, 1)
                Next ana_loop2
            Else
                ' Banded key: get_pcol is called with a value inside each band (80, 60, 40, 20) so
                ' the swatches follow the active colour mode.
                gp_brush.Color = get_pcol(80)
                an_gra.FillRectangle(gp_brush, ana_loop, ana_loop3, 15, 15)
                an_gra.DrawRectangle(gp_pen, ana_loop, ana_loop3, 15, 15)
                dspo_text("76-100%", ana_loop + 18, ana_loop3 + 2, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)

                gp_brush.Color = get_pcol(60)
                an_gra.FillRectangle(gp_brush, ana_loop, ana_loop3 + 15, 15, 15)
                an_gra.DrawRectangle(gp_pen, ana_loop, ana_loop3 + 15, 15, 15)
                dspo_text("51-75%", ana_loop + 18, ana_loop3 + 17, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)

                gp_brush.Color = get_pcol(40)
                an_gra.FillRectangle(gp_brush, ana_loop, ana_loop3 + 30, 15, 15)
                an_gra.DrawRectangle(gp_pen, ana_loop, ana_loop3 + 30, 15, 15)
                an_gra.DrawString("26-50%", pb_txt, gp_brush, ana_loop + 18, ana_loop3 + 30 + 2)
                dspo_text("26-50%", ana_loop + 18, ana_loop3 + 32, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)

                gp_brush.Color = get_pcol(20)
                an_gra.FillRectangle(gp_brush, ana_loop, ana_loop3 + 45, 15, 15)
                an_gra.DrawRectangle(gp_pen, ana_loop, ana_loop3 + 45, 15, 15)
                dspo_text("0-25%", ana_loop + 18, ana_loop3 + 47, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
            End If
        End If
        ana_loop = dizp_x + 20 : ana_loop3 = dizp_y
        gp_brush.Color = grid_coll
        ana_loop = dizp_x : ana_loop3 = dizp_y - 12
        dspo_text("Interval:", ana_loop, ana_loop3 + 12, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
        If scanner_stat <> 0 Then dspo_text(scan_rsc_interval & " mins.", ana_loop + 50, ana_loop3 + 12, Color.Black, Color.BlanchedAlmond, 0, 0, Color.White)
        dspo_text("Target:", ana_loop, ana_loop3 + 26, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
        If scanner_stat <> 0 Then
            If scan_rsc_target = 0 Then cas1_string = scan_rsc_target_nme
            If scan_rsc_target = 1 Then cas1_string = scan_rsc_target_nme
            ' Height is divided by 1000 and shown in metres to two decimals, so 2500 prints as
            ' 2.5m.
            cas1_string &= "  [Hgt: " & CStr(Math.Round(scan_rsc_target_height / 1000, 2)) & "m]"
            dspo_text(cas1_string, ana_loop + 50, ana_loop3 + 26, Color.Black, Color.BlanchedAlmond, 0, 0, Color.White)
        End If
        dspo_text("Tree:", ana_loop, ana_loop3 + 40, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
        If scanner_stat <> 0 Then
            If scan_rsc_tree = 1 Then cas1_string = "Single - " & scan_rsc_tree_name
            If scan_rsc_tree <> 1 Then cas1_string = "Multiple - " & scan_rsc_tree_name
            dspo_text(cas1_string, ana_loop + 50, ana_loop3 + 40, Color.Black, Color.BlanchedAlmond, 0, 0, Color.White)
        End If
        dspo_text("Site:", ana_loop, ana_loop3 + 54, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
        If scanner_stat <> 0 Then dspo_text(scan_rsc_place, ana_loop + 50, ana_loop3 + 54, Color.Black, Color.BlanchedAlmond, 0, 0, Color.White)
        dspo_text("Year:", ana_loop, ana_loop3 + 68, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
        If scanner_stat <> 0 Then dspo_text(CStr(scan_rsc_year), ana_loop + 50, ana_loop3 + 68, Color.Black, Color.BlanchedAlmond, 0, 0, Color.White)
        dspo_text("Time:", ana_loop, ana_loop3 + 82, Color.Gray, Color.BlanchedAlmond, 0, 0, Color.White)
        If scanner_stat <> 0 Then
            If scan_rsc_time = True Then cas1_string = "Local time"
            If scan_rsc_time = False Then cas1_string = "Solar Time"
            dspo_text(cas1_string, ana_loop + 50, ana_loop3 + 82, Color.Black, Color.BlanchedAlmond, 0, 0, Color.White)
        End If
        ' The main title sits 32 pixels above the graph, and 10 pixels higher again in the hpg
        ' layout.
        ana_loop = ofst_y - 32
        If hpg.Checked Then ana_loop -= 10
        tp = "Shadow Interference Graph"
        If scanner_stat <> 0 Then tp &= " for  " & get_dzrange()
        dspo_text(tp, ofst_x - 2, ana_loop, Color.Black, Color.BlanchedAlmond, 2, 480, Color.White)
        If scan_rsc_target = 1 Then
            If Not hpg.Checked Then
                tp = "Day Percentage Graph"
                If scanner_stat <> 0 Then tp &= " for  " & get_dyrange()
                dspo_text(tp, ofst_x - 2, 414, Color.Black, Color.BlanchedAlmond, 2, 480, Color.White)
                tp = "Time % Graph"
                If scanner_stat <> 0 Then tp &= " for  " & get_dtrange()
                dspo_text(tp, 559 - 2, ofst_y - 33, Color.Black, Color.BlanchedAlmond, 2, 480, Color.White)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blanks the strips where the month and hour slider triangles are drawn, so they can be
    ''' redrawn at new positions or left out of an export.
    ''' </summary>
    Private Sub clr_the_sliders()
        an_gra.FillRectangle(Brushes.White, mark_x, ofst_y - 4, 9, 385)
        an_gra.FillRectangle(Brushes.White, ofst_x - 12, hozzers, 502, 9)
    End Sub

    ''' <summary>
    ''' Redraws all markers in a fixed order. Red marks the selected day and minute, hidden in
    ''' maximum mode. Gold marks the range stored with the scan. Dark gray marks the draggable range
    ''' and is drawn last so it stays on top. The red minute maps like do_op_line: 720 gives ofst_x
    ''' + 240.
    ''' </summary>
    Private Sub do_the_sliders()
        clr_the_sliders()
        chk_slidzz()
        If Not myp.Checked Then
            dsp_slig(calc_vpix(day_scan_month, day_scan_day), Color.Red)
            dsp_hslig(CShort(ofst_x + (day_scan_time - 120) / 2.5), Color.Red)
        End If
        dsp_slider(scan_rsc_rnge_vs, Color.Gold)
        dsp_slider(scan_rsc_rnge_ve, Color.Gold)
        dsp_hslider(scan_rsc_rnge_hs, Color.Gold)
        dsp_hslider(scan_rsc_rnge_he, Color.Gold)
        dsp_slider(scan_start_v, Color.DarkGray)
        dsp_slider(scan_end_v, Color.DarkGray)
        dsp_hslider(scan_start_h, Color.DarkGray)
        dsp_hslider(scan_end_h, Color.DarkGray)
    End Sub

    ''' <summary>
    ''' Pixel row of a month boundary: the sum of months_dc over the months before munf, plus
    ''' ofst_y. munf 0 returns ofst_y itself.
    ''' </summary>
    Private Function calc_vmpix(ByVal munf As Byte) As Short
        acaz1_single = 0
        If munf > 0 Then
            For sokt_count = 0 To CShort(munf - 1)
                acaz1_single += months_dc(sokt_count)
            Next sokt_count
        End If
        Return CShort(acaz1_single + ofst_y)
    End Function

    ''' <summary>
    ''' Same as calc_vmpix plus the zero-based day, so each day occupies one pixel row.
    ''' </summary>
    Private Function calc_vpix(ByVal munf As Byte, ByVal daye As Byte) As Short
        acaz1_single = 0
        If munf > 0 Then
            For sokt_count = 0 To CShort(munf - 1)
                acaz1_single += months_dc(sokt_count)
            Next sokt_count
        End If
        Return CShort(acaz1_single + daye + ofst_y)
    End Function

    Private Sub dummy(ByVal munf As Byte, ByVal daye As Byte)
        y1 = calc_vpix(munf, daye)
        an_gra.FillRectangle(Brushes.Orchid, mark_x + 5, y1, 3, 1)
    End Sub

    ''' <summary>
    ''' Four bands: up to 25, 26–50, 51–75, above 75. With vcb checked the colours come from
    ''' ana_col_*; otherwise from greys 210, 140, 70 and 0. For example 60 falls in the third band.
    ''' </summary>
    Private Function get_pcol(ByVal sax As Byte) As Color
        If vcb.Checked Then
            If sax <= 25 Then Return ana_col_25
            If sax > 25 And sax <= 50 Then Return ana_col_50
            If sax > 50 And sax <= 75 Then Return ana_col_75
            Return ana_col_100
        Else
            If sax <= 25 Then Return Color.FromArgb(210, 210, 210)
            If sax > 25 And sax <= 50 Then Return Color.FromArgb(140, 140, 140)
            If sax > 50 And sax <= 75 Then Return Color.FromArgb(70, 70, 70)
            Return Color.FromArgb(0, 0, 0)
        End If
    End Function

    ''' <summary>
    ''' Plots one day's row from socky. Each nonzero sample on the interval grid from minute 120
    ''' gets a 2×1 mark at x = ofst_x + (minute - 120) / 2.5, so minute 720 lands 240 pixels right
    ''' of ofst_x. When the previous sample was also nonzero, the gap between them is filled. tp
    ''' collects each run of nonzero samples as start, end and duration once a zero sample closes
    ''' it. stag 1 colours by value; any other stag paints fixed red shades.
    ''' </summary>
    Private Sub do_op_line(ByVal munf As Byte, ByVal daye As Byte, ByVal stag As Byte, ByVal mug As Boolean)
        y1 = calc_vpix(munf, daye)
        old_x = 0 : old_y = 0 : sokt_count = 0 : tp = ""
        Dim tiz, tfz As Short
        tiz = 0 : tfz = 0
        For ana_loop3 = 120 To 1319 Step scan_rsc_interval
            If socky(ana_loop3) <> 0 Then
                If tp = "" Then tp = day_term(CByte(daye + 1)) & "   "
                ' tiz 0 means no open run. This works because sampled minutes start at 120, never
                ' 0.
                If tiz = 0 Then tiz = ana_loop3
                tfz = ana_loop3
                line_xs = ofst_x + (ana_loop3 - 120) / 5 * 2
                If old_x = 0 Then old_x = ana_loop3
                old_y = ana_loop3
                If stag = 1 Then
                    If vcb.Checked Or vbwb.Checked Then
                        now_col = get_pcol(socky(ana_loop3))
                        gp_brush.Color = now_col
                        an_gra.FillRectangle(gp_brush, line_xs, y1, 2, 1)
                    End If
                    If vgs.Checked Then
                        harsh_col = CShort(200 - socky(ana_loop3) * 2)
                        gp_brush.Color = Color.FromArgb(harsh_col, harsh_col, harsh_col)
                        an_gra.FillRectangle(gp_brush, line_xs, y1, 2, 1)
                    End If
                Else
                    an_gra.FillRectangle(Brushes.DarkRed, line_xs, y1, 2, 1)
                End If
                If sokt_count <> 0 Then

                    If stag = 1 Then
                        If vcb.Checked Or vbwb.Checked Then
                            ' A 60-minute step is 24 pixels: 2 pixels of mark plus 22 of gap,
                            ' filled with 11 pixels of the previous colour and 11 of the current
                            ' one. A 30-minute step leaves a 10-pixel gap split 5 and 5. At 5
                            ' minutes the marks touch, so there is no gap.
                            If scan_rsc_interval = 60 Then
                                gp_brush.Color = last_col
                                an_gra.FillRectangle(gp_brush, acaz1_single + 2, y1, 11, 1)
                                gp_brush.Color = now_col
                                an_gra.FillRectangle(gp_brush, line_xs - 11, y1, 11, 1)
                            End If
                            If scan_rsc_interval = 30 Then
                                gp_brush.Color = last_col
                                an_gra.FillRectangle(gp_brush, acaz1_single + 2, y1, 5, 1)
                                gp_brush.Color = now_col
                                an_gra.FillRectangle(gp_brush, line_xs - 5, y1, 5, 1)
                            End If
                        End If
                        If vgs.Checked Then
                            If scan_rsc_interval = 60 Then
                                ' Grey interpolation over a 60-minute gap: 11 two-pixel steps,
                                ' each moving one twelfth of the way from last_shade to harsh_col.
                                ' From 200 to 80, for example, the steps run 190, 180 … 90.
                                acaz2_single = (harsh_col - last_shade) / 12
                                acaz3_single = last_shade
                                For lwg = 0 To 10
                                    acaz3_single += acaz2_single
                                    easy_col = CByte(Int(acaz3_single))
                                    gp_brush.Color = Color.FromArgb(easy_col, easy_col, easy_col)
                                    an_gra.FillRectangle(gp_brush, acaz1_single + lwg * 2 + 2, y1, 2, 1)
                                Next
                            End If

                            If scan_rsc_interval = 30 Then
                                ' Over a 30-minute gap, six two-pixel steps each move one sixth of
                                ' the way; Math.Abs keeps the byte conversion from seeing a
                                ' negative value.
                                acaz2_single = (harsh_col - last_shade) / 6
                                acaz3_single = last_shade
                                For lwg = 0 To 5
                                    acaz3_single += acaz2_single
                                    easy_col = CByte(Math.Abs(Int(acaz3_single)))
                                    gp_brush.Color = Color.FromArgb(easy_col, easy_col, easy_col)
                                    an_gra.FillRectangle(gp_brush, acaz1_single + lwg * 2 + 2, y1, 2, 1)
                                Next
                            End If
                        End If
                    Else
                        an_gra.FillRectangle(Brushes.Tomato, acaz1_single + 2, y1, line_xs - acaz1_single - 2, 1)
                    End If
                End If
                ' Remember this sample's position, grey and colour so the next sample can fill the
                ' gap back to it.
                sokt_count = 1
                acaz1_single = line_xs
                last_shade = harsh_col
                last_col = now_col
            Else
                ' A zero sample breaks the run, so the next nonzero sample draws no gap fill and
                ' the finished run is appended to tp.
                sokt_count = 0
                If tiz <> 0 Then tp &= sort_time(tiz) & " - " & sort_time(tfz) & "  (" & sort_time(CShort(tfz - tiz)) & ")   "
                tiz = 0
            End If
        Next ana_loop3
    End Sub

    Private Function get_ttext() As String
        If ana_ctree Then Return trees_name(current_tree)
        Return "All plotted Trees"
    End Function

    ''' <summary>
    ''' Scans the whole temp file line by line, starting with socky and socky_ver cleared. star 0
    ''' reads only the header keys into the scan metadata. Any other star reads data records:
    ''' NewMonth and NewDay set the current day, and NewTime is followed by a minute line and a
    ''' value line. With maxy False, socky gets the requested day's minutes and socky_ver gets each
    ''' day's value at minute timmy. With maxy True both keep the maximum over all days. Returns
    ''' False when no complete day header was found, for example for the empty file OpenOrCreate
    ''' makes when none exists.
    ''' </summary>
    Private Function get_dayz_code(ByVal mumf As Byte, ByVal dayf As Byte, ByVal timmy As Short, ByVal star As Byte, ByVal maxy As Boolean)
        sr_ascr = New System.IO.StreamReader(System.IO.File.Open(napp_path & "ana_year_scan_file.tmp", IO.FileMode.OpenOrCreate))
        Try
        For ana_loop3 = 0 To 1439
            socky(ana_loop3) = 0
        Next ana_loop3
        For ana_loop3 = 0 To 367
            socky_ver(ana_loop3) = 0
        Next ana_loop3
        scag_month = 13 : scag_day = 33
        While sr_ascr.Peek() >= 0
            tp = sr_ascr.ReadLine()
            ' EndScan ends parsing in both modes.
            If tp = "EndScan" Then Exit While
            ' Each header key is followed by one value line. If the file ends right after a key,
            ' parsing stops, leaving the fields read so far.
            If star = 0 Then
                If tp = "ScanStat" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_target = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanId" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_id = CLng(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanStatName" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_target_nme = tp
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanStatHeight" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_target_height = CSng(tp)
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanTreeNum" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_tree = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanTreeNumName" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_tree_name = tp
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanInterval" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_interval = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanYear" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_year = CShort(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanPlace" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_place = tp
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanLat" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_lat = CSng(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanLong" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_long = CSng(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanNote" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_note = tp
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanFname" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_fname = tp
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanVs" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_rnge_vs = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanVe" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_rnge_ve = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanHs" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_rnge_hs = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanHe" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_rnge_he = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanSource" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                    Else
                        Exit While
                    End If
                End If

                If tp = "ScanTime" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scan_rsc_time = CBool(tp)
                    Else
                        Exit While
                    End If
                End If
            End If

            If star <> 0 Then
                If tp = "NewMonth" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scag_month = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If
                If tp = "NewDay" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scag_day = CByte(Val(tp))
                    Else
                        Exit While
                    End If
                End If
                ' For NewMonth 2, NewDay 14, NewTime 720 and value 55, a non-max call for month 2
                ' day 14 sets socky(720) = 55. If timmy is 720, socky_ver(14 + months_dc(0) +
                ' months_dc(1)) is also set to 55.
                If tp = "NewTime" Then
                    If sr_ascr.Peek() >= 0 Then
                        tp = sr_ascr.ReadLine()
                        scag_time = CShort(Val(tp))
                        If sr_ascr.Peek() >= 0 Then
                            tp = sr_ascr.ReadLine()
                            If Not maxy Then
                                If mumf = scag_month And dayf = scag_day Then
                                    socky(scag_time) = CByte(Val(tp))
                                End If
                            Else
                                ' Values met before any NewMonth and NewDay are ignored in maximum
                                ' mode, because the sentinels are still set.
                                If scag_month = 13 Or scag_day = 33 Then

                                Else
                                    If Val(tp) > socky(scag_time) Then socky(scag_time) = CByte(Val(tp))
                                End If
                            End If
                            If scag_month = 13 Or scag_day = 33 Then

                            Else
                                If Not maxy Then
                                    If scag_time = timmy Then
                                        acaz1_single = 0
                                        If scag_month > 0 Then
                                            For sokt_count = 0 To CShort(scag_month - 1)
                                                acaz1_single += months_dc(sokt_count)
                                            Next sokt_count
                                        End If
                                        socky_ver(scag_day + acaz1_single) = CByte(Val(tp))
                                    End If
                                Else
                                    acaz1_single = 0
                                    If scag_month > 0 Then
                                        For sokt_count = 0 To CShort(scag_month - 1)
                                            acaz1_single += months_dc(sokt_count)
                                        Next sokt_count
                                    End If

                                    If Val(tp) > socky_ver(scag_day + acaz1_single) Then socky_ver(scag_day + acaz1_single) = CByte(Val(tp))
                                End If
                            End If
                        Else
                            Exit While
                        End If
                    Else
                        Exit While
                    End If
                End If
                If tp = "EndDay" Then
                    ' star 2 stops at the end of the requested day rather than reading to the end
                    ' of the file.
                    If star = 2 And mumf = scag_month And dayf = scag_day Then Exit While
                End If
            End If
        End While
        Finally
        ' Finally closes the reader even when a conversion such as CSng or CBool throws on a bad
        ' line.
        sr_ascr.Close()
        End Try
        If scag_month = 13 Or scag_day = 33 Then Return False Else Return True
    End Function

    ''' <summary>
    ''' Blanks the displayed scan metadata fields to their empty values.
    ''' </summary>
    Private Sub clr_code_vars()
        scan_rsc_target = 0
        scan_rsc_target_nme = ""
        scan_rsc_target_height = 0
        scan_rsc_tree = 0
        scan_rsc_tree_name = ""
        scan_rsc_interval = 0
        scan_rsc_year = 0
        scan_rsc_place = ""
        scan_rsc_lat = 0
        scan_rsc_long = 0
        scan_rsc_note = ""
    End Sub

    ''' <summary>
    ''' Unchecks myp with sw_disab set, so the change does not run myp_Click's toggle and redraw.
    ''' </summary>
    Private Sub reset_sw()
        sw_disab = True
        myp.Checked = False
        sw_disab = False
    End Sub

    ''' <summary>
    ''' Writes one comma-separated line per nonzero minute of socky: month, day and day of year all
    ''' 1-based, then the minute and the value. For mumf 1 and dayf 4 each line starts
    ''' 2,5,months_dc(0)+5.
    ''' </summary>
    Private Sub send_txt_file(ByVal mumf As Byte, ByVal dayf As Byte)
        acaz1_single = 0
        If mumf > 0 Then
            For sokt_count = 0 To CShort(mumf - 1)
                acaz1_single += months_dc(sokt_count)
            Next sokt_count
        End If
        For ana_loop3 = 0 To 1439
            If socky(ana_loop3) <> 0 Then
                sw_tscr.WriteLine(CStr(mumf + 1) & "," & CStr(dayf + 1) & "," & CStr(acaz1_single + dayf + 1) & "," & CStr(ana_loop3) & "," & CStr(socky(ana_loop3)))
            End If
        Next ana_loop3
    End Sub

    Private Sub create_txt_file()
        ' Deletes any existing file first, ignoring the error raised when there is none.
        On Error Resume Next
        Kill(sfd.FileName)
        On Error GoTo 0
        sw_tscr = New System.IO.StreamWriter(System.IO.File.Open(sfd.FileName, IO.FileMode.Create))
    End Sub

    Private Sub close_txt_file()
        ' Errors are ignored so closing works even if the writer was never opened.
        On Error Resume Next
        sw_tscr.Close()
    End Sub

    ''' <summary>
    ''' Draws the main grid. Each month boundary gets a dotted line with a dot every 6 pixels; the
    ''' 13th line is raised one pixel to stay inside the area. Each hour column gets a dot every 4
    ''' rows, and an hour label sits every 48 pixels (two hours).
    ''' </summary>
    Private Sub do_main_graph_lines()
        gp_brush.Color = grid_coll
        hold_count = 0
        For ana_loop = 0 To 12
            If ana_loop < 12 Then an_gra.DrawString(Strings.Left(months(ana_loop), 3), pb_txt, Brushes.Gray, ofst_x - 33, hold_count + 8 + ofst_y)
            x1 = ofst_x : y1 = hold_count + ofst_y : x2 = 480 : y2 = y1
            If ana_loop = 12 Then y1 -= 1
            For ana_loop3 = 6 To x2 - 1 Step 6
                an_gra.FillRectangle(gp_brush, x1 + ana_loop3, y1, 1, 1)
            Next ana_loop3
            If ana_loop = 12 Then Exit For
            hold_count += months_dc(ana_loop)
        Next ana_loop
        For ana_loop = 0 To hold_count Step 4
            For ana_loop3 = 0 To 20
                x1 = ana_loop3 * 24 + ofst_x
                an_gra.FillRectangle(gp_brush, x1, ofst_y + ana_loop, 2, 1)
            Next ana_loop3
        Next ana_loop
        For ana_loop3 = 0 To 20
            x1 = ana_loop3 * 24 + ofst_x
            an_gra.FillRectangle(gp_brush, x1, ofst_y - 3, 2, 1)
        Next ana_loop3
        line_count = 2
        For ana_loop3 = 0 To 10
            x1 = ofst_x - 6 + ana_loop3 * 48
            ' Labels 10 and 12 (steps 4 and 5) have two digits and shift left 6 pixels; 2am and
            ' 10pm carry a suffix and shift further, so the text stays centred on its column.
            If ana_loop3 > 3 And ana_loop3 < 6 Then x1 -= 6
            If ana_loop3 = 10 Then x1 -= 12
            tp = CStr(line_count)
            If ana_loop3 = 0 Then tp &= "am" : x1 -= 6
            If ana_loop3 = 10 Then tp &= "pm"
            an_gra.DrawString(tp, pb_txt, Brushes.Gray, x1 + 2, ofst_y - 16)
            line_count += 2
            If line_count = 14 Then line_count = 2
        Next ana_loop3
    End Sub

    Private Sub do_bot_graph_lines()
        If hpg.Checked Then Exit Sub
        gp_brush.Color = grid_coll
        For ana_loop = 0 To 10
            x1 = ofst_x : y1 = ana_loop * 10 + 432 : x2 = 480 : y2 = y1
            For ana_loop3 = 6 To x2 - 1 Step 6
                an_gra.FillRectangle(gp_brush, x1 + ana_loop3, y1, 1, 1)
            Next ana_loop3
        Next ana_loop
        For ana_loop = 0 To 100 Step 4
            For ana_loop3 = 0 To 20
                x1 = ana_loop3 * 24 + ofst_x
                an_gra.FillRectangle(gp_brush, x1, 432 + ana_loop, 2, 1)
            Next ana_loop3
        Next ana_loop
        an_gra.DrawString("0%", pb_txt, Brushes.Gray, ofst_x - 25, 526)
        an_gra.DrawString("50%", pb_txt, Brushes.Gray, ofst_x - 28, 476)
        an_gra.DrawString("100%", pb_txt, Brushes.Gray, ofst_x - 35, 426)
    End Sub

    ''' <summary>
    ''' Right percentage grid: 100 pixels wide from x 559, one pixel per percent, with month rows
    ''' aligned to the main graph. It is skipped in the hpg layout.
    ''' </summary>
    Private Sub do_right_graph_lines()
        If hpg.Checked Then Exit Sub
        gp_brush.Color = grid_coll
        hold_count = 0
        For ana_loop = 0 To 12
            x1 = 559 : y1 = hold_count + ofst_y : x2 = 100 : y2 = y1
            For ana_loop3 = 5 To x2 - 1 Step 10
                an_gra.FillRectangle(gp_brush, x1 + ana_loop3, y1, 1, 1)
            Next ana_loop3
            If ana_loop = 12 Then Exit For
            hold_count += months_dc(ana_loop)
        Next ana_loop
        For ana_loop = 0 To hold_count Step 4
            For ana_loop3 = 0 To 10
                x1 = ana_loop3 * 10 + 559
                an_gra.FillRectangle(gp_brush, x1, ofst_y + ana_loop, 1, 1)
            Next ana_loop3
        Next ana_loop
        an_gra.DrawString("0", pb_txt, Brushes.Gray, 559 - 7, ofst_y - 16)
        an_gra.DrawString("50%", pb_txt, Brushes.Gray, 559 + 42, ofst_y - 16)
        an_gra.DrawString("100%", pb_txt, Brushes.Gray, 559 + 93, ofst_y - 16)
    End Sub

    Private Sub clr_atb()
        atb.Text = ""
        atb.Refresh()
    End Sub

    ''' <summary>
    ''' Builds the header in atb for whichever data mode (dfdg, dfyg or dftg) is checked, then the
    ''' scan metadata and a column legend. atb stays empty while no scan is loaded, which in turn
    ''' disables tsb through update_amenu.
    ''' </summary>
    Private Sub setup_atb()
        atb.Text = ""
        If scanner_stat = 0 Then Exit Sub
        If dfdg.Checked Then
            atb.Text &= "Shadow Interference Data." & nl & nl
            atb.Text &= "Period: " & get_dzrange() & nl & nl
        End If
        If dfyg.Checked Then
            atb.Text &= "Shadow Percentage Data." & nl & nl
            atb.Text &= "Period: " & get_dyrange() & nl & nl
        End If
        If dftg.Checked Then
            atb.Text &= "Shadow Percentage Data." & nl & nl
            atb.Text &= "Period: " & get_dtrange() & nl & nl
        End If
        atb.Text &= "Interval:  " & CStr(scan_rsc_interval) & " mins." & nl
        atb.Text &= "Target:  "
        If scan_rsc_target = 0 Then atb.Text &= "POINT (" & scan_rsc_target_nme & ")"
        If scan_rsc_target = 1 Then atb.Text &= "AREA (" & scan_rsc_target_nme & ")"
        atb.Text &= nl
        atb.Text &= "Target Height:  "
        atb.Text &= (CStr(Math.Round(scan_rsc_target_height / 1000, 2))) & "m"
        atb.Text &= nl
        atb.Text &= "Tree:  "
        If scan_rsc_tree = 1 Then atb.Text &= "Single - " & scan_rsc_tree_name
        If scan_rsc_tree <> 1 Then atb.Text &= "Multiple - " & scan_rsc_tree_name
        atb.Text &= nl
        atb.Text &= "Site:  " & scan_rsc_place & nl
        atb.Text &= "Year:  " & CStr(scan_rsc_year) & nl
        atb.Text &= "Time:  "
        If scan_rsc_time = True Then atb.Text &= "Local time"
        If scan_rsc_time = False Then atb.Text &= "Solar Time"
        atb.Text &= nl
        atb.Text &= nl
        If dfdg.Checked Then atb.Text &= "[Day,range,(duration)]" & nl
        If dfyg.Checked Then atb.Text &= "[Time,(percentage)]" & nl
        If dftg.Checked Then atb.Text &= "[Day,time,(percentage)]" & nl
        atb.Text &= nl
        atb.Text &= nl
        atb.Refresh()
    End Sub

    ''' <summary>
    ''' Uses layout 2 when hpg is checked or the target is 0, since neither shows the side graphs.
    ''' It then recreates the bitmap at the picture box size, which discards all earlier drawing.
    ''' mark_x and hozzers follow the offsets: 526 and 403 in layout 1, 536 and 452 in layout 2.
    ''' </summary>
    Public Sub setup_screen()
        Dim abu As Boolean = hpg.Checked
        If scan_rsc_target = 0 Then abu = True
        If Not abu Then
            ofst_x = con_ofst_x1 : ofst_y = con_ofst_y1
            dizp_x = dizp_x1 : dizp_y = dizp_y1 : key_x = key_x1 : key_y = key_y1
        Else
            ofst_x = con_ofst_x2 : ofst_y = con_ofst_y2
            dizp_x = dizp_x2 : dizp_y = dizp_y2 : key_x = key_x2 : key_y = key_y2
        End If
        mark_x = ofst_x + 481 : hozzers = ofst_y + 367
        an_bit = New Bitmap(ana_pb.Width, ana_pb.Height)
        an_gra = Graphics.FromImage(an_bit)
        an_gra.Clear(Color.White)
        ana_pb.Image = an_bit
    End Sub

    ''' <summary>
    ''' current_area is 1-based. Returns 3 when no areas exist, 1 when the area status is 0, 2 when
    ''' the area is not legal, and 0 when it is usable.
    ''' </summary>
    Private Function chk_area_legal() As Byte
        If tot_areas = 0 Then Return 3
        If areas_stat(current_area - 1) = 0 Then Return 1
        If Not areas_legal(current_area - 1) Then Return 2
        Return 0
    End Function

    ''' <summary>
    ''' Only codes 3 and 2 block a scan; code 1 passes, so a status-0 target can still be scanned
    ''' without the area calculations.
    ''' </summary>
    Private Function chk_slosh() As Boolean
        If chk_area_legal() = 3 Then
            MsgBox("You have no reference objects defined to perform a scan upon!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
            Return False
        End If
        If chk_area_legal() = 2 Then
            MsgBox("Can not continue. The currently selected Area is ilegally shaped.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' acc_5, acc_30 and acc_60 set the scan interval in minutes for the next new scan;
    ''' update_amenu moves the check mark.
    ''' </summary>
    Private Sub acc_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles acc_5.Click
        scan_ac = 5
        update_amenu()
    End Sub

    Private Sub acc_30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles acc_30.Click
        scan_ac = 30
        update_amenu()
    End Sub

    Private Sub acc_60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles acc_60.Click
        scan_ac = 60
        update_amenu()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Close is turned into a hide by analyse_Closing.
        Me.Close()
    End Sub

    Private Sub analyse_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
    End Sub

    Private Sub analyse_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        update_amenu()
    End Sub

    Private Sub ana_pb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ana_pb.Click

    End Sub

    ''' <summary>
    ''' Maps a pixel row to the index of the month containing it, for dragging month sliders. Rows
    ''' above the graph give 0 and rows past the last month give 12. Each month consumes months_dc
    ''' rows plus one more. With ofst_y 36, row 37 gives 0 after the first subtraction, so it
    ''' returns month 0.
    ''' </summary>
    Private Function enug(ByVal pikx As Short) As Byte
        pikx = pikx - (ofst_y + 1)
        If pikx < 0 Then Return 0
        loop2_short = 0
        For acam1_short = 0 To 11
            pikx = CShort(pikx - months_dc(acam1_short)) - 1
            If pikx < 0 Then Return CByte(loop2_short)
            loop2_short += 1
        Next acam1_short
        Return 12
    End Function

    ''' <summary>
    ''' Turns a mouse position into a minute and a day. x becomes 120 + pixels * 2.5, rounded to the
    ''' nearest interval step: at interval 30, pixel 100 gives 370, + 15 = 385, floored to 360. The
    ''' row is found by counting days month by month. tiger 0 (hover) writes the date and time to
    ''' the info box. tiger 3 (click) makes it the selected day and time and redraws. Positions
    ''' outside the graph clear the info box.
    ''' </summary>
    Private Sub great(ByVal wye As Short, ByVal wxe As Short, ByVal tiger As Byte)
        cas1_string = ""
        med_x = wxe - (ofst_x + 1)
        If med_x >= 0 And scan_rsc_interval <> 0 Then
            If med_x < 479 Then
                med_x = 120 + med_x * 2.5
                med_x += scan_rsc_interval / 2
                med_x = Int(med_x / scan_rsc_interval) * scan_rsc_interval
            Else
                med_x = 0
                If scanner_stat <> 0 Then clr_info_box()
            End If
        Else
            If scanner_stat <> 0 Then clr_info_box()
            med_x = 0
        End If
        If med_x <> 0 Then
            med_y = CShort(wye - ofst_y)
            If med_y < 0 Then
                If scanner_stat <> 0 Then clr_info_box()
            Else
                loop2_short = 0
                For acam1_short = 0 To 11
                    For loop1_short = 0 To CShort(months_dc(acam1_short) - 1)
                        If med_y = loop2_short Then
                            If tiger = 0 Then
                                If scanner_stat = 0 Then Cursor.Current = Cursors.Arrow : Exit Sub
                                cas1_string = day_term(CByte(loop1_short + 1)) & " " & months(acam1_short) & "  " & sort_htime(CShort(med_x))
                                do_info_box(cas1_string)
                                ana_pb.Refresh()
                                Cursor.Current = Cursors.Cross
                                Exit Sub
                            ElseIf tiger = 3 Then
                                ' A click does nothing when no scan is loaded, when the side
                                ' graphs are hidden, or in maximum mode, since the selected day
                                ' would not be shown.
                                If scanner_stat = 0 Or hpg.Checked Or myp.Checked Then Cursor.Current = Cursors.No : Exit Sub
                                day_scan_month = CByte(acam1_short)
                                day_scan_day = CByte(loop1_short)
                                day_scan_time = CShort(med_x)
                                update_amenu()
                                ' Area targets redraw the screen so the secondary graphs follow
                                ' the new selection; point targets only move the red markers.
                                If scan_rsc_target = 1 Then dsp_ascrn(2, False, 0)
                                If scan_rsc_target = 0 Then do_the_sliders()
                                Exit Sub
                            End If
                        End If
                        loop2_short += 1
                    Next loop1_short
                    If loop2_short = 0 Then Exit For
                Next acam1_short
                If scanner_stat <> 0 Then clr_info_box()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the end month boundary between 2 and 12 and at least one month after the start, then
    ''' redraws the screen.
    ''' </summary>
    Private Sub slip2()
        If scan_end_v < 2 Then scan_end_v = 2
        If scan_end_v > 12 Then scan_end_v = 12
        If scan_end_v < scan_start_v + 1 Then scan_end_v = CShort(scan_start_v + 1)
        dsp_ascrn(0, False, 0)
        Cursor.Current = Cursors.SizeNS
    End Sub

    ''' <summary>
    ''' Keeps the start month boundary between 0 and 11 and before the end.
    ''' </summary>
    Private Sub slip1()
        If scan_start_v < 0 Then scan_start_v = 0
        If scan_start_v > 11 Then scan_start_v = 11
        If scan_start_v > scan_end_v - 1 Then scan_start_v = CShort(scan_end_v - 1)
        dsp_ascrn(0, False, 0)
        Cursor.Current = Cursors.SizeNS
    End Sub

    ''' <summary>
    ''' Keeps the end hour between 2 and 22 and at least one hour after the start hour.
    ''' </summary>
    Private Sub hslip2()
        If scan_end_h < 2 Then scan_end_h = 2
        If scan_end_h > 22 Then scan_end_h = 22
        If scan_end_h < scan_start_h + 1 Then scan_end_h = CByte(scan_start_h + 1)
        dsp_ascrn(0, False, 0)
        Cursor.Current = Cursors.SizeWE
    End Sub

    Private Sub hslip1()
        If scan_start_h < 2 Then scan_start_h = 2
        If scan_start_h > 22 Then scan_start_h = 22
        If scan_start_h > scan_end_h - 1 Then scan_start_h = CByte(scan_end_h - 1)
        dsp_ascrn(0, False, 0)
        Cursor.Current = Cursors.SizeWE
    End Sub

    ''' <summary>
    ''' When not dragging, it switches to a resize cursor within 8 pixels of a slider triangle.
    ''' While dragging, it moves the chosen slider and redraws; otherwise it passes the position to
    ''' great as a hover. It does nothing while a scan is running.
    ''' </summary>
    Private Sub ana_pb_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ana_pb.MouseMove
        If anaz Then Exit Sub 'If anaz = True then it is busy!
        If movng_slider = 0 And movng_hslider = 0 Then
            If e.X > mark_x And e.X < mark_x + 15 Then 'Vertical Sliders
                acaz1_single = calc_vmpix(scan_start_v)
                If e.Y > acaz1_single - 8 And e.Y < acaz1_single + 8 Then Cursor.Current = Cursors.SizeNS : Exit Sub
                acaz1_single = calc_vmpix(scan_end_v)
                If e.Y > acaz1_single - 8 And e.Y < acaz1_single + 8 Then Cursor.Current = Cursors.SizeNS : Exit Sub
            End If
            If e.Y > hozzers And e.Y < hozzers + 15 Then 'Horizontal Sliders
                If e.X > ofst_x + (scan_start_h - 2) * 24 - 8 And e.X < ofst_x + (scan_start_h - 2) * 24 + 8 Then Cursor.Current = Cursors.SizeWE : Exit Sub
                If e.X > ofst_x + (scan_end_h - 2) * 24 - 8 And e.X < ofst_x + (scan_end_h - 2) * 24 + 8 Then Cursor.Current = Cursors.SizeWE : Exit Sub
            End If
        End If
        ' Hour for a horizontal drag: pixel distance / 24 + 2, clamped to 2–22 and rounded by
        ' CByte. At ofst_x + 30 that is 1.25 + 2, giving hour 3.
        acaz1_single = Int(e.X - ofst_x) / 24 + 2
        If acaz1_single < 2 Then acaz1_single = 2
        If acaz1_single > 22 Then acaz1_single = 22
        If movng_hslider = 1 Then
            scan_start_h = CByte(acaz1_single)
            hslip1()
        ElseIf movng_hslider = 2 Then
            scan_end_h = CByte(acaz1_single)
            hslip2()
        ElseIf movng_slider = 1 Then
            scan_start_v = enug(CShort(e.Y))
            slip1()
        ElseIf movng_slider = 2 Then
            scan_end_v = enug(CShort(e.Y))
            slip2()
        ElseIf anaz_view < 2 Then
            great(CShort(e.Y), CShort(e.X), 0)
        End If
    End Sub

    ''' <summary>
    ''' Status label codes: 0 hides it, 5 and 7 show fixed messages, and 1 describes the scan about
    ''' to run (tree count, interval, and the target height when nonzero).
    ''' </summary>
    Private Sub labt2(ByVal fr As Byte)
        If fr = 0 Then ai22_lab.Text = "" : ai22_lab.Visible = False
        If fr = 5 Then ai22_lab.Text = "Processing - Please Wait" : ai22_lab.Visible = True
        If fr = 7 Then ai22_lab.Text = "Scan buffer is empty.     Load a scan file from disk or start a new scan." : ai22_lab.Visible = True
        If fr = 1 Then
            tp = "Processing  "
            If scan_rsc_tree = 1 Then tp &= "1 tree"
            If scan_rsc_tree <> 1 Then tp &= total_trees & " trees"
            tp &= " at  "
            tp &= scan_rsc_interval & "  minute intervals."
            If areas_height(current_area - 1) <> 0 Then tp &= "  Target Height of  " & CStr(Math.Round(areas_height(current_area - 1) / 1000, 2)) & "m in force."
            tp &= "      Press  ESC  to  Quit  Scanning."
            ai22_lab.Text = tp : ai22_lab.Visible = True
        End If
        ai22_lab.Refresh()
    End Sub

    Private Sub analyse_MinimumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MinimumSizeChanged
    End Sub

    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles sfd.FileOk

    End Sub

    ''' <summary>
    ''' The border is added and the sliders removed before saving, so the image holds only the
    ''' graph; the sliders are redrawn afterwards. FilterIndex is 1-based in the order BMP, GIF,
    ''' JPG.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        sfd.InitialDirectory = user_other_path
        sfd.FileName = ""
        sfd.Filter = "*.BMP|*.BMP|*.GIF|*.GIF|*.JPG|*.JPG"
        sfd.Title = "Save Bitmap File"
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            draw_border()
            clr_the_sliders()
            ana_pb.Refresh()
            If sfd.FilterIndex = 1 Then ana_pb.Image.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
            If sfd.FilterIndex = 3 Then ana_pb.Image.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            If sfd.FilterIndex = 2 Then ana_pb.Image.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Gif)
        End If
        do_the_sliders()
        ana_pb.Refresh()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        draw_border()
        clr_the_sliders()
        ana_pb.Refresh()
        ' Same preparation as the image export, so the clipboard copy also has no slider
        ' triangles.
        Clipboard.SetDataObject(ana_pb.Image, True)
        do_the_sliders()
        ana_pb.Refresh()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        If pdia.ShowDialog() = Windows.Forms.DialogResult.OK Then
            print_type = 0
            pdoc.Print()
        End If
    End Sub

    ''' <summary>
    ''' Prints the bitmap at its pixel size at the page origin, with the sliders hidden for the
    ''' print and restored afterwards.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdoc.PrintPage
        If print_type = 0 Then
            draw_border()
            clr_the_sliders()
            ana_pb.Refresh()
            actual_x = 0
            actual_y = 0
            actual_w = ana_pb.Width
            actual_h = ana_pb.Height
            e.Graphics.DrawImage(an_bit, actual_x, actual_y, actual_w, actual_h)
            do_the_sliders()
            ana_pb.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A press on a slider triangle starts a drag of that slider. A press anywhere else on the main
    ''' graph selects the day and time through great with tiger 3.
    ''' </summary>
    Private Sub ana_pb_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ana_pb.MouseDown
        If anaz Then Exit Sub
        If e.X > mark_x And e.X < mark_x + 15 Then 'Vertical Sliders
            acaz1_single = calc_vmpix(scan_start_v)
            If e.Y > acaz1_single - 8 And e.Y < acaz1_single + 8 Then movng_slider = 1 : slip1() : Exit Sub
            acaz1_single = calc_vmpix(scan_end_v)
            If e.Y > acaz1_single - 8 And e.Y < acaz1_single + 8 Then movng_slider = 2 : slip2() : Exit Sub
        End If
        If e.Y > hozzers And e.Y < hozzers + 15 Then 'Horizontal Sliders
            If e.X > ofst_x + (scan_start_h - 2) * 24 - 8 And e.X < ofst_x + (scan_start_h - 2) * 24 + 8 Then movng_hslider = 1 : hslip1() : Exit Sub
            If e.X > ofst_x + (scan_end_h - 2) * 24 - 8 And e.X < ofst_x + (scan_end_h - 2) * 24 + 8 Then movng_hslider = 2 : hslip2() : Exit Sub
        End If
        If movng_slider = 0 And movng_hslider = 0 And anaz_view < 2 Then great(CShort(e.Y), CShort(e.X), 3)
    End Sub

    ''' <summary>
    ''' Releasing the button ends any slider drag.
    ''' </summary>
    Private Sub ana_pb_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ana_pb.MouseUp
        If movng_slider <> 0 Or movng_hslider <> 0 Then
            movng_slider = 0
            movng_hslider = 0
        End If
        movng_slider = 0
        movng_hslider = 0
    End Sub

    Private Sub analyse_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The form is only hidden, so its state and bitmap survive until it is shown again; during
        ' a scan closing is ignored.
        e.Cancel = True
        If anaz Then Exit Sub
        Me.Hide()
    End Sub

    Private Sub MenuItem10_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles v_sy.Click
        anaz_view = 0
        update_amenu()
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mn_st.Click
        sfd.InitialDirectory = user_other_path
        sfd.FileName = ""
        sfd.Filter = "Text Files [TXT]|*.txt"
        sfd.Title = "Save Text File"
        ' Remembers the chosen folder, then redraws with 1 as the third argument to dsp_ascrn,
        ' which the other redraw calls pass as 0.
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then user_other_path = remove_filename(sfd.FileName) : dsp_ascrn(0, False, 1)
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click

    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        If pdia.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' print_type 1 is set here, but pdoc_PrintPage draws only for type 0.
            print_type = 1
            pdoc.Print()
        End If
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles slg_h.Click
        anaz_view = 2
        update_amenu()
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub acto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles acto.Click
        ' Switches new scans between the current tree only and all trees; see MenuItem16_Click_1.
        If ana_ctree Then
            ana_ctree = False
        Else
            ana_ctree = True
        End If
        update_amenu()
    End Sub

    Private Sub ana_pb_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ana_pb.Paint

    End Sub

    Private Sub ana_pb_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ana_pb.BackColorChanged

    End Sub

    ''' <summary>
    ''' Saving a scan copies the temporary file as it stands to the chosen path; any file error
    ''' jumps to the message at f98.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mn_ss.Click
        sfd.InitialDirectory = user_other_path
        sfd.FileName = ""
        sfd.Filter = "Scan Files [AXF]|*.axf"
        sfd.Title = "Save Scan Results As AllaVexow Scan File"
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            user_other_path = remove_filename(sfd.FileName)
            On Error GoTo f98
            FileCopy(napp_path & "ana_year_scan_file.tmp", sfd.FileName)
            scanner_changes = False
        End If
        Exit Sub
f98:
        MsgBox("An unknown file error occurred.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
    End Sub

    ''' <summary>
    ''' Loading copies the chosen file over the temporary file, which get_dayz_code reads, then
    ''' marks a scan as present, leaves maximum mode and redraws. chk_ana_changes can cancel this
    ''' first.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        If chk_ana_changes() = False Then Exit Sub
        ofd.FileName = ""
        ofd.InitialDirectory = user_other_path
        ofd.Filter = "Scan Files [AXF]|*.axf"
        ofd.Title = "Load an AllaVexow Scan File"
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            On Error GoTo f98
            FileCopy(ofd.FileName, napp_path & "ana_year_scan_file.tmp")
            scanner_stat = 1
            scanner_changes = False
            reset_sw()
            dsp_ascrn(0, False, 0)
            update_amenu()
        End If
        Exit Sub
f98:
        MsgBox("An unknown file error occurred.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
    End Sub

    ''' <summary>
    ''' Starts a new scan of the current area. It records the target name, status and height, builds
    ''' the area buffers for legal areas, fills in the tree scope and site data, then sets anaz busy
    ''' before dsp_ascrn(1, ...) and shows the status label around it.
    ''' </summary>
    Private Sub MenuItem16_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        If chk_ana_changes() = False Then Exit Sub
        If anaz Then Exit Sub
        If Not chk_slosh() Then Exit Sub
        scan_rsc_target_nme = areas_name(current_area - 1)
        scan_rsc_target = areas_stat(current_area - 1)
        scan_rsc_target_height = areas_height(current_area - 1)
        If chk_area_legal() = 0 Then
            area_area = 0
            calc_areas()
            clear_area_buffs()
            For ana_loop2 = 1 To total_trees
                fill_obj_array(CByte(ana_loop2))
            Next ana_loop2
            area_area = calc_array_area(CByte(total_trees + current_tree - 1), False)
        End If
        ' With ana_ctree set only current_tree is recorded; otherwise the scan covers total_trees
        ' under the name All Trees.
        If ana_ctree Then
            scan_rsc_tree = 1
            scan_rsc_tree_name = trees_name(current_tree)
        Else
            scan_rsc_tree = total_trees
            scan_rsc_tree_name = "All Trees"
        End If
        scan_rsc_interval = scan_ac
        scan_rsc_year = cyeara
        scan_rsc_id = 67432
        scan_rsc_place = place
        scan_rsc_lat = lat_in_rad
        scan_rsc_long = long_in_rad
        scan_rsc_note = ""
        scan_rsc_fname = ""
        scan_rsc_time = time_type
        scanner_stat = 1
        scanner_changes = True
        anaz = True
        anaz_view = 0
        update_amenu()
        reset_sw()
        labt2(1)
        dsp_ascrn(1, False, 0)
        labt2(0)
    End Sub

    Private Sub analyse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub analyse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape clears anaz while a scan has it set; labt2(1) tells the user to press it to quit
        ' scanning.
        If anaz Then If e.KeyCode = Keys.Escape Then anaz = False
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Dim tuppy As String
        tuppy = InputBox("Edit Project Note", "AllaVexow", scan_rsc_note)
        scan_rsc_note = tuppy : dsp_ascrn(0, False, 0)
    End Sub

    ''' <summary>
    ''' vgs, vcb and vbwb act as a radio group: clicking the checked item does nothing, and clicking
    ''' another checks it and unchecks the rest under sw_disab before redrawing.
    ''' </summary>
    Private Sub vgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vgs.Click
        If sw_disab Then Exit Sub
        If vgs.Checked Then Exit Sub
        sw_disab = True : vgs.Checked = True : vcb.Checked = False : vbwb.Checked = False
        sw_disab = False
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub ogl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ogl.Click
        ' Toggles ogl and redraws.
        If ogl.Checked Then ogl.Checked = False Else ogl.Checked = True
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub vcb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vcb.Click
        If sw_disab Then Exit Sub
        If vcb.Checked Then Exit Sub
        sw_disab = True : vcb.Checked = True : vgs.Checked = False : vbwb.Checked = False
        sw_disab = False
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub vbwb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vbwb.Click
        If sw_disab Then Exit Sub
        If vbwb.Checked Then Exit Sub
        sw_disab = True : vbwb.Checked = True : vgs.Checked = False : vcb.Checked = False
        sw_disab = False
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub hpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hpg.Click
        ' hpg is read by setup_screen, where checking it switches to the compact layout without
        ' the side graphs.
        If hpg.Checked Then hpg.Checked = False Else hpg.Checked = True
        dsp_ascrn(0, False, 0)
    End Sub

    ''' <summary>
    ''' dfdg, dfyg and dftg form a radio group choosing which data setup_atb describes, handled the
    ''' same way as the colour-mode group.
    ''' </summary>
    Private Sub MenuItem14_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dfdg.Click
        If sw_disab Then Exit Sub
        If dfdg.Checked Then Exit Sub
        sw_disab = True : dfdg.Checked = True : dftg.Checked = False : dfyg.Checked = False
        sw_disab = False
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub dfyg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dfyg.Click
        If sw_disab Then Exit Sub
        If dfyg.Checked Then Exit Sub
        sw_disab = True : dfyg.Checked = True : dftg.Checked = False : dfdg.Checked = False
        sw_disab = False
        dsp_ascrn(0, False, 0)
    End Sub

    Private Sub dftg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dftg.Click
        If sw_disab Then Exit Sub
        If dftg.Checked Then Exit Sub
        sw_disab = True : dftg.Checked = True : dfdg.Checked = False : dfyg.Checked = False
        sw_disab = False
        dsp_ascrn(0, False, 0)
    End Sub

    ''' <summary>
    ''' Writes the text box contents to the chosen file, replacing any existing file.
    ''' </summary>
    Private Sub tsb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb.Click
        sfd.InitialDirectory = user_other_path
        sfd.FileName = ""
        sfd.Filter = "Text Files [TXT]|*.txt"
        sfd.Title = "Save Text File"
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            user_other_path = remove_filename(sfd.FileName)
            Dim sw_box As New System.IO.StreamWriter(System.IO.File.Open(sfd.FileName, IO.FileMode.Create))
            sw_box.Write(atb.Text)
            sw_box.Flush() : sw_box.Close()
        End If
    End Sub

    ''' <summary>
    ''' myp toggles maximum mode: get_dyrange and get_dtrange then cover all days or all times, and
    ''' do_the_sliders hides the red selection markers.
    ''' </summary>
    Private Sub myp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myp.Click
        If sw_disab Then Exit Sub
        If myp.Checked Then myp.Checked = False Else myp.Checked = True
        dsp_ascrn(0, False, 0)
    End Sub
End Class

End Namespace
