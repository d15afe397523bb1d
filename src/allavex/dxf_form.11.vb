' Shows a loaded CAD map in the picture box spb and lets the user open DXF or shape files, load
' and save the program's own map file, toggle layers, pan, zoom and erase entities inside a
' dragged box. The view is held in pview_x, pview_y and pzoom_ratee (map units per pixel):
' dsp_alls fits it to an extent, the mouse handlers shift or rescale it, and disp_mapa_screen is
' called after each change. The drag box is a small state machine in dxf_mod_moda: 800 waits for
' the first corner, 801 tracks the drag, and 0 is idle. scroll_mode separates a plain click (1)
' from a drag that pans (2). mapa_changes records unsaved edits and is checked when the form
' closes.
Imports System.Drawing.Drawing2D
Imports System.IO

Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Red 2-pixel outline with a light pink fill whose alpha is set to 50 of 255, so the map stays
    ''' visible through the box; rr, gg and bb are shared fields used here only as scratch.
    ''' </summary>
    Private Sub set_bounbox_colour()

        gp_pen.Color = Color.Red
        gp_pen.Width = 2

        gp_brush.Color = Color.LightPink
        rr = gp_brush.Color.R
        gg = gp_brush.Color.G
        bb = gp_brush.Color.B
        gp_brush.Color = Color.FromArgb(50, rr, gg, bb)

    End Sub

    ''' <summary>
    ''' Converts two map corners to screen pixels by subtracting the view centre, dividing by the
    ''' zoom and adding half the screen size. For example, with view_xx 100, zoom_rrate 2 and a half
    ''' width of 400, txx1 150 maps to (150-100)/2+400 = 425. Callers pass corners already sorted so
    ''' x2 &gt;= x1 and y2 &gt;= y1. linet -1 with fillt 0 fills only, linet 0 draws the outline and
    ''' also fills when fillt is 0, and any other pair draws nothing.
    ''' </summary>
    Private Sub draw_stretchboxzz(ByVal linet As Short, ByVal fillt As Short, ByVal txx1 As Double, ByVal tyy1 As Double, _
ByVal txx2 As Double, ByVal tyy2 As Double)
        Dim kp As Rectangle

        If lipoo_total = 0 Then Exit Sub

        xx1 = (txx1 - view_xx) / zoom_rrate
        yy1 = (tyy1 - view_yy) / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff

        xx2 = (txx2 - view_xx) / zoom_rrate
        yy2 = (tyy2 - view_yy) / zoom_rrate

        xx2 = xx2 + screen_width_halff
        yy2 = yy2 + screen_height_halff
        kp.X = xx1
        kp.Y = yy1
        kp.Width = xx2 - xx1
        kp.Height = yy2 - yy1

        ' A box dragged across a single pixel row or column is still drawn 1 pixel wide instead of
        ' vanishing.
        If kp.Width < 1 Then kp.Width = 1
        If kp.Height < 1 Then kp.Height = 1

        If linet = -1 And fillt = 0 Then
            q_gra.FillRectangle(gp_brush, kp)
        End If

        If linet = 0 Then
            If fillt = 0 Then
                q_gra.FillRectangle(gp_brush, kp)
            End If
            q_gra.DrawRectangle(gp_pen, kp)
        End If

    End Sub

    ''' <summary>
    ''' Used in pairs around long operations: False before the work and True after it on every exit
    ''' path, so the panels are never left disabled. apply_to_pb decides whether the picture box is
    ''' included.
    ''' </summary>
    Private Sub lock_unlock_for_dxfmap(ByVal ipu As Boolean, ByVal apply_to_pb As Boolean)
        If apply_to_pb = True Then
            spb.Enabled = ipu
        End If
        top_pana.Enabled = ipu
        dxf_tc.Enabled = ipu
    End Sub

    ''' <summary>
    ''' Fits an extent to the picture box by taking the larger of the horizontal and vertical
    ''' map-units-per-pixel ratios, so the whole extent is visible, and centres the view on it.
    ''' Example: a 1000 by 500 extent in a 500 by 500 box gives ratios 2 and 1, so the zoom is 2 and
    ''' the centre is (lx1+500, ly1+250).
    ''' </summary>
    Private Sub dsp_alls(ByVal lx1 As Double, ByVal ly1 As Double, ByVal lx2 As Double, ByVal ly2 As Double)

        px1 = lx2 - lx1
        py1 = ly2 - ly1
        px1 = px1 / spb.Width
        py1 = py1 / spb.Height
        If px1 > py1 Then
            pzoom_ratee = px1
        Else
            pzoom_ratee = py1
        End If

        pview_y = ly1 + ((ly2 - ly1) / 2)
        pview_x = lx1 + ((lx2 - lx1) / 2)

    End Sub

    Private Sub open_a_dxf()

        ofd.InitialDirectory = loaded_dxf_pathh
        ' Falls back to the default database folder when no DXF has been opened yet.
        If loaded_dxf_pathh = "" Then ofd.InitialDirectory = default_database_pathh
        ofd.FileName = ""
        ofd.Filter = "CAD Files [DXF]|*.dxf"
        ofd.Title = "Open DXF CAD File"
        If ofd.ShowDialog = DialogResult.OK Then

            set_clr_scrnn(True)
            clear_nappa()
            boun_box = False
            dxf_tc.SelectedIndex = 1
            abox_tb.Text = ""
            deselect_laya()

            sendscrmess("Opening DXF File ... Please Wait.")
            ' Controls stay disabled while the file loads and are re-enabled on both the failure
            ' path and the success path.
            lock_unlock_for_dxfmap(False, True)

            ' On a failed load, the map is reset and mapa_changes is cleared so that closing the
            ' form does not ask to save an empty map.
            If load_dxf_filee(ofd.FileName) = False Then
                lock_unlock_for_dxfmap(True, True)
                sendscrmess("")
                mapa_changes = False
                reset_to_no_mapp()
                Exit Sub
            End If

            lock_unlock_for_dxfmap(True, True)
            Me.Text = ofd.FileName
            sendscrmess("")

            ' The shape path is cleared because save_system_map prefers it over the DXF path when
            ' it picks the map name.
            loaded_shp_path = ""
            loaded_dxf_pathh = ofd.FileName

            ' The flag is set before saving so that, if the save fails, the new map still counts
            ' as unsaved when the form closes.
            mapa_changes = True
            If save_system_map() = True Then
                mapa_changes = False
            End If

            load_layaz()

            update_stats()

            ' The view is fitted to the new map extents before the first draw.
            dsp_alls(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)

            disp_mapa_screen()

        End If

    End Sub


    Private Sub spb_Click(sender As Object, e As EventArgs) Handles spb.Click


    End Sub

    ''' <summary>
    ''' Every press first cancels panning and calls stop_da_mapp. A right click clears the layer
    ''' selection and the bounding box instead of starting a pan.
    ''' </summary>
    Private Sub spb_MouseDown(sender As Object, e As MouseEventArgs) Handles spb.MouseDown

        scroll_mode = 0
        stop_da_mapp()

        If e.Button = Windows.Forms.MouseButtons.Right Then
            laya_cb.SelectedIndex = -1
            current_nlayers = laya_cb.SelectedIndex
            reset_bounbox()
            Exit Sub
        End If

        ' In mode 800 a left click stores the first box corner with Y negated and moves to mode
        ' 801, where MouseMove and MouseUp use this corner.
        If e.Button = Windows.Forms.MouseButtons.Left And dxf_mod_moda = 800 Then

            Form1.get_map_poza(e.X, e.Y)
            got_map_yy = got_map_yy * -1
            scale_x3 = got_map_x
            scale_y3 = got_map_yy
            dxf_mod_moda = 801
            copy_to_cbitt()

            Exit Sub
        End If

        ' Panning needs loaded entities. Mode 1 means the button is down but the pointer has not
        ' moved yet.
        If lipoo_total = 0 Then Exit Sub
        scroll_mode = 1
        scroll_start_x = e.X
        scroll_start_y = e.Y

    End Sub

    Private Sub spb_MouseMove(sender As Object, e As MouseEventArgs) Handles spb.MouseMove

        spb.Focus()
        Form1.get_map_poza(e.X, e.Y)
        ' The Y shown to the user is got_map_yy negated, the same orientation in which the box
        ' corners are stored.
        coord_lab.Text = "X: " & Math.Round(got_map_x, 1) & "  Y: " & Math.Round(got_map_yy * -1, 1)

        If doing_mousemove = True Then Exit Sub

        ' While the box is being dragged, the current pointer is the second corner. Negating the
        ' stored Y values again brings both corners back to the raw got_map_yy orientation that
        ' draw_stretchboxzz expects.
        If dxf_mod_moda = 801 Then


            got_map_yy = got_map_yy * -1
            scale_x4 = got_map_x
            scale_y4 = got_map_yy

            scale_x1 = scale_x3
            scale_y1 = scale_y3 * -1
            scale_x2 = scale_x4
            scale_y2 = scale_y4 * -1

            ' The corners are swapped so that x1 <= x2 and y1 <= y2, which lets the box be dragged
            ' in any direction; the shared xx1 is used as the swap temporary.
            If scale_x2 < scale_x1 Then
                xx1 = scale_x1
                scale_x1 = scale_x2
                scale_x2 = xx1
            End If
            If scale_y2 < scale_y1 Then
                xx1 = scale_y1
                scale_y1 = scale_y2
                scale_y2 = xx1
            End If
            ' The box is redrawn on every move with the outline-and-fill style.
            copy_to_mbit()
            set_bounbox_colour()
            draw_stretchboxzz(0, 0, scale_x1, scale_y1, scale_x2, scale_y2)
            spb.Refresh()
            spb.Focus()

            Exit Sub
        End If

        ' Any movement while the button is held turns a click into a drag, so the release will
        ' pan.
        If scroll_mode = 1 Then scroll_mode = 2
        doing_mousemove = False
        spb.Focus()

    End Sub

    Private Sub spb_MouseUp(sender As Object, e As MouseEventArgs) Handles spb.MouseUp

        ' Finishes the box with the same corner sorting as MouseMove and stores it as the bounding
        ' box. A box with zero width or zero height is rejected by clearing boun_box.
        If dxf_mod_moda = 801 Then

            Form1.get_map_poza(e.X, e.Y)
            got_map_yy = got_map_yy * -1
            scale_x4 = got_map_x
            scale_y4 = got_map_yy
            scale_x1 = scale_x3
            scale_y1 = scale_y3 * -1
            scale_x2 = scale_x4
            scale_y2 = scale_y4 * -1
            If scale_x2 < scale_x1 Then
                xx1 = scale_x1
                scale_x1 = scale_x2
                scale_x2 = xx1
            End If
            If scale_y2 < scale_y1 Then
                xx1 = scale_y1
                scale_y1 = scale_y2
                scale_y2 = xx1
            End If

            boun_box = True
            boun_box_x1 = scale_x1
            boun_box_x2 = scale_x2
            boun_box_y1 = scale_y1
            boun_box_y2 = scale_y2

            If boun_box_x1 = boun_box_x2 Or boun_box_y1 = boun_box_y2 Then boun_box = False

            boun_boxx_markit = False
            ReDim lipstat(0)
            sendscrmess("")
            update_stats()

            ' The bitmap and graphics used while the box was being dragged are released here,
            ' before returning to idle mode.
            If c_bit IsNot Nothing Then c_bit.Dispose()
            If c_gra IsNot Nothing Then c_gra.Dispose()

            dxf_mod_moda = 0

            disp_mapa_screen()
            Exit Sub
        End If

        ' A press and release with no movement does nothing.
        If scroll_mode = 1 Then
            scroll_mode = 0
            Exit Sub
        End If

        ' The pan starts only after the pointer has moved more than 4 pixels on either axis. The
        ' pixel offset (start minus end) is scaled by pzoom_ratee into map units, so the view
        ' centre moves opposite to the drag. For example, dragging 100 px at zoom 2 shifts pview_x
        ' by -200.
        If scroll_mode = 2 Then

            xx1 = scroll_start_x - e.X
            yy1 = scroll_start_y - e.Y
            If Math.Abs(xx1) > 4 Or Math.Abs(yy1) > 4 Then
                xx1 = xx1 * pzoom_ratee
                yy1 = yy1 * pzoom_ratee

                pview_x = pview_x + xx1
                pview_y = pview_y + yy1

                scroll_mode = 0
                disp_mapa_screen()
                Exit Sub
            End If
        End If

        scroll_mode = 0

    End Sub

    ''' <summary>
    ''' Zooms about the pointer. The map offset of the pointer from the view centre is read before
    ''' and after zoomin or zoomout, and the view is shifted by the difference. For example, if the
    ''' pointer is 100 units right of centre and 50 after the zoom, d1 = -50 and pview_x grows by
    ''' 50, so the same map point stays under the pointer.
    ''' </summary>
    Private Sub spb_MouseWheel(sender As Object, e As MouseEventArgs) Handles spb.MouseWheel

        Dim d1, d2 As Double

        If lipoo_total = 0 Then Exit Sub

        If e.Delta > 0 Then

            Form1.get_map_poza(e.X, e.Y)

            d1 = got_map_x
            d2 = got_map_yy
            d1 = d1 - pview_x
            d2 = d2 - pview_y

            zoomin()

            Form1.get_map_poza(e.X, e.Y)

            Dim ub As Double
            Dim ub1 As Double
            ub = got_map_x
            ub1 = got_map_yy
            ub = ub - pview_x
            ub1 = ub1 - pview_y
            d1 = ub - d1
            d2 = ub1 - d2

            pview_x = pview_x - d1
            pview_y = pview_y - d2

            disp_mapa_screen()
            Exit Sub
        End If

        If e.Delta < 0 Then

            Form1.get_map_poza(e.X, e.Y)

            d1 = got_map_x
            d2 = got_map_yy
            d1 = d1 - pview_x
            d2 = d2 - pview_y

            zoomout()

            Form1.get_map_poza(e.X, e.Y)

            Dim ub As Double
            Dim ub1 As Double
            ub = got_map_x
            ub1 = got_map_yy
            ub = ub - pview_x
            ub1 = ub1 - pview_y
            d1 = ub - d1
            d2 = ub1 - d2

            pview_x = pview_x - d1
            pview_y = pview_y - d2

            disp_mapa_screen()
            Exit Sub
        End If

    End Sub

    Private Sub laya_cb_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles laya_cb.ItemCheck

    End Sub

    ''' <summary>
    ''' Empties the layer detail labels shown in the side panel.
    ''' </summary>
    Private Sub clear_nappa()
        laynam_lab.Text = ""
        layaci_lab.Text = ""
        laycol_lab.BackColor = Color.White
    End Sub

    Private Sub laya_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles laya_cb.SelectedIndexChanged

        ' ig_dlaya suppresses the nested event raised when this handler sets SelectedIndex to -1.
        If ig_dlaya = True Then Exit Sub
        editlay_pana.Enabled = False
        clear_nappa()
        If laya_cb.SelectedIndex < 0 Then Exit Sub
        current_nlayers = laya_cb.SelectedIndex
        editlay_pana.Enabled = True
        laynam_lab.Text = nlayers(laya_cb.SelectedIndex)
        layaci_lab.Text = nlayers_cadcol(laya_cb.SelectedIndex)
        ' nlayers_prgcol holds a packed ARGB integer.
        laycol_lab.BackColor = System.Drawing.Color.FromArgb(nlayers_prgcol(laya_cb.SelectedIndex))

        ' The layer's visible flag follows its checkbox. mapa_changes is set only when the flag
        ' actually flips, and a layer that becomes hidden is also deselected.
        If nlayers_stata(laya_cb.SelectedIndex) = False Then
            nlayers_stata(laya_cb.SelectedIndex) = laya_cb.GetItemChecked(laya_cb.SelectedIndex)
            If nlayers_stata(laya_cb.SelectedIndex) = True Then mapa_changes = True
        Else
            nlayers_stata(laya_cb.SelectedIndex) = laya_cb.GetItemChecked(laya_cb.SelectedIndex)
            If nlayers_stata(laya_cb.SelectedIndex) = False Then
                mapa_changes = True
                ig_dlaya = True

                current_nlayers = -1
                laya_cb.SelectedIndex = -1
                ig_dlaya = False

            End If
        End If

        disp_mapa_screen()

    End Sub

    Private Sub dxf_form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' When do_yesno_box returns False, a save is attempted, and a failed save cancels the
        ' close so the changes are not lost.
        current_nlayers = -1
        ReDim lipstat(0)

        If mapa_changes = True Then
            If do_yesno_box("changes_smp", "") = False Then
                If save_system_map() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The bounding box flags are cleared so the next session starts without a limit box.
        ig_mapar = True
        boun_boxx_dspit = False
        boun_boxx_markit = False
        boun_box = False
        ' The main window is told of a changed map, which it offers to save with the database.
        If mapa_changes = True Then changez_map = True
        mapa_changes = False

    End Sub

    Private Sub dxf_form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape only raises abort_dxf_conv; nothing is stopped in this handler.
        If e.KeyCode = Keys.Escape Then abort_dxf_conv = True
    End Sub

    ''' <summary>
    ''' Picks an AutoCAD Color Index for a new layer from keywords in its name, ignoring case. The
    ''' first matching test wins, so order matters: "SHORELINE" returns 5 from SHORE before LINE is
    ''' tested. Names with no match get 7.
    ''' </summary>
    Private Function get_aci_from_shp_layerdesc(kiv As String) As Short

        kiv = kiv.ToUpper

        If kiv.Contains("WOOD") = True Then Return 3
        If kiv.Contains("ROAD") = True Then Return 7
        If kiv.Contains("LAND") = True Then Return 22
        If kiv.Contains("BUILDING") = True Then Return 8
        If kiv.Contains("TREE") = True Then Return 3
        If kiv.Contains("NATURAL") = True Then Return 3
        If kiv.Contains("WATER") = True Then Return 5
        If kiv.Contains("SEA") = True Then Return 5
        If kiv.Contains("RIVER") = True Then Return 5
        If kiv.Contains("PLACE") = True Then Return 1
        If kiv.Contains("RAILWAY") = True Then Return 2
        If kiv.Contains("HEIGHT") = True Then Return 30
        If kiv.Contains("TIDAL") = True Then Return 5
        If kiv.Contains("SHORE") = True Then Return 5
        If kiv.Contains("SDMIN") = True Then Return 4
        If kiv.Contains("LINE") = True Then Return 7
        If kiv.Contains("POINT") = True Then Return 1

        If kiv.Contains("POLYGON") = True Then Return 8
        If kiv.Contains("PGON") = True Then Return 8

        Return 7

    End Function


    Private Sub dxf_form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        sendscrmess("")
        boun_box = False
        dxf_mod_moda = 0
        ' ig_konts is raised only while the labels are cleared.
        ig_konts = True
        clear_nappa()
        ig_konts = False
        dsp_alls(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)
        ' ig_mapar is cleared before the first draw; FormClosing sets it again.
        ig_mapar = False
        disp_mapa_screen()

        load_layaz()
        update_stats()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles erase_is_but.Click

        If boun_box = True Then

            ' Declining resets the box mode and redraws without erasing anything.
            If MsgBox("Erase ALL Items INSIDE Box?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                dxf_mod_moda = 0
                disp_mapa_screen()
                Exit Sub
            End If

            lock_unlock_for_dxfmap(False, True)
            deselect_laya()

            ' lipstat gets one entry per entity index from 0 to lipoo_total for the marking pass.
            ReDim lipstat(lipoo_total)
            mod_the_stat_array(0)
            ' The display pass runs with boun_boxx_markit set, between mod_the_stat_array(0) and
            ' (2). The flags and lipstat are cleared right after, so later redraws mark nothing.
            ' The pass shows the whole box, so nothing inside it is left undrawn and unmarked.
            boun_boxx_markit = True
            boun_boxx_dspit = True
            ' The user's view is saved and restored around the pass, so fitting it to the box does
            ' not change what the user sees afterwards.
            Dim vx As Double = pview_x, vy As Double = pview_y, vz As Double = pzoom_ratee
            dsp_alls(boun_box_x1, boun_box_y1, boun_box_x2, boun_box_y2)
            disp_mapa_screen()
            pview_x = vx : pview_y = vy : pzoom_ratee = vz
            mod_the_stat_array(2)
            boun_boxx_markit = False
            boun_boxx_dspit = False
            ReDim lipstat(0)

            dxf_mod_moda = 0

            ' After the erase, empty entries are removed, the stacks are tidied, the extents are
            ' recomputed and the layer list is reloaded. An erase that removes every entity resets
            ' the form to having no map.
            remove_empty_post_conversion()
            cleanup_xyr_stak_post_conversionn()
            update_text_stack()

            set_dxf_limits_post_conversion()
            load_layaz()

            lock_unlock_for_dxfmap(True, True)
            If lipoo_total = 0 Then
                reset_to_no_mapp()
                Exit Sub
            End If
            update_stats()
            sendscrmess("")
            mapa_changes = True
            disp_mapa_screen()

            Exit Sub

        End If

        ' Without a bounding box the button only cancels any pending box mode.
        dxf_mod_moda = 0


    End Sub

    ''' <summary>
    ''' Compares names ignoring case and returns the index of the first layer with the same name, or
    ''' -1. For example, "roads" matches a layer stored as "ROADS".
    ''' </summary>
    Private Function is_layer_name_used(ByVal ij As String) As Short

        Dim b As Short = -1
        Dim k As Short

        If total_nlayers = 0 Then Return b
        For k = 0 To total_nlayers - 1
            If ij.ToUpper = nlayers(k).ToUpper Then Return k
        Next

        Return b

    End Function

    ''' <summary>
    ''' typi 0 opens a file as a new map and drops all existing layers first; typi 1 merges the file
    ''' into the current map. The file name becomes the layer name. A name that cleans to empty
    ''' becomes "AxiShp_" followed by the next layer number.
    ''' </summary>
    Private Sub open_shape_file(ByVal typi As Byte)

        ofd.InitialDirectory = ""
        ofd.FileName = ""
        tp = "(ESRI format) Shape File"
        ofd.Title = tp
        If typi = 0 Then ofd.Title = "Open " & tp
        If typi = 1 Then ofd.Title = "Merge " & tp

        ofd.Filter = "SHP Files [SHP]|*.shp"


        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then

            dxf_tc.SelectedIndex = 1
            abox_tb.Text = ""

            do_message("Converting SHP File ..." & nl)
            sendscrmess("Opening SHP File ... Please Wait.")
            lock_unlock_for_dxfmap(False, True)


            If typi = 0 Then total_nlayers = 0


            Dim converted_new_layer As Boolean = False
            Dim k As String = Path.GetFileNameWithoutExtension(ofd.FileName)
            k = force_to_layer_spec(k)
            If k = "" Then
                k = "AxiShp_" & Trim(total_nlayers + 1)
            End If


            Dim myp As Short = is_layer_name_used(k)


            Dim sts As Short
            ' An unused name creates a new visible layer coloured from get_aci_from_shp_layerdesc.
            ' An existing name sends the entities into that layer instead.
            If myp < 0 Then

                Dim ac As Short = 7
                ac = get_aci_from_shp_layerdesc(k)

                chk_array("dxf_layers", 5, 1, False)
                nlayers(total_nlayers) = k
                nlayers_stata(total_nlayers) = True
                nlayers_cadcol(total_nlayers) = ac
                nlayers_prgcol(total_nlayers) = get_col_from_cad(nlayers_cadcol(total_nlayers))
                total_nlayers = total_nlayers + 1
                current_nlayers = total_nlayers - 1
                converted_new_layer = True
            Else
                current_nlayers = myp
            End If

            conversion_overflow = 0
            sts = convert_shpp(typi, ofd.FileName, 0)
            ' A conversion that leaves no entities is treated as error -20.
            If lipoo_total = 0 Then sts = -20

            ' A layer added for this import is removed again on failure. Codes: -1 file error, -9
            ' unsupported entity type, -15 entity limit exceeded, -20 nothing found.
            If sts < 0 Then
                If converted_new_layer = True Then
                    total_nlayers = total_nlayers - 1
                    current_nlayers = total_nlayers - 1
                End If

                If sts = -20 Then do_message(nl & "No entities Found - Aborting.")
                If sts = -1 Then
                    tp = "File Error - Aborting." & nl & nl & "File may be in use or corrupted."
                    do_message(nl & tp)
                    MsgBox(tp, vbCritical, "File Error")
                End If
                If sts = -9 Then
                    tp = "Conversion Error - Aborting." & nl & nl & "Entity type not supported." & nl & "Only Points, Polylines and Polygons are permitted."
                    do_message(nl & tp)
                    MsgBox(tp, vbCritical, "File Not Supported")
                End If
                If sts = -15 Then
                    tp = "Error - Aborting." & nl & nl & "Entity limit exceeded." & nl & "Define or reduce the size of import limit box and try again."
                    do_message(nl & tp)
                    MsgBox(tp, vbCritical, "Merge File Error")
                End If

                lock_unlock_for_dxfmap(True, True)
                sendscrmess("")
                ' A failed open resets the map; a failed merge keeps the map that was already
                ' loaded.
                If typi = 0 Then
                    mapa_changes = False
                    reset_to_no_mapp()
                    Exit Sub
                End If
            Else

                ' A nonzero conversion_overflow holds the entity count of a file that was thinned
                ' on import, and the user is told to bound the area and reload it.
                If conversion_overflow <> 0 Then
                    tp = "The shape file contains  " & format_number_into_thousands_no_decimal(conversion_overflow) & "  entities which is to high for the system to process and display in a usable state." & nl & nl
                    tp = tp & "The map has subsequently been THINNED to show just an approximation!" & nl & nl
                    tp = tp & "Use the bounding tool to define the actual required area within the map and then RELOAD the same file to obtain complete entities within the selected area." & nl & nl
                    tp = tp & "If required, additional related shape files can then be MERGED, using the same bounding area." & nl
                    MsgBox(tp, vbExclamation, "Incomplete File Map")

                End If

                If removed_small_length_lines <> 0 Then do_message("Removed " & removed_small_length_lines & " small length lines.")

                do_message(nl & "Counting entities...")
                do_message(countup_ents_post_conversion() & nl)
                loaded_shp_path = ofd.FileName
                loaded_dxf_pathh = ""
                set_dxf_limits_post_conversion()
                current_nlayers = -1
                map_dxf_statas = True

                ' A nonzero conversion_type forces units of 1; otherwise set_map_unitz works them
                ' out from the extents.
                Dim ftm As Boolean = False
                If conversion_type <> 0 Then ftm = True
                set_map_unitz(ftm)

                tp = nl
                tp = tp & "Map Width: " & Math.Round(dxf_map_x2 - dxf_map_x1, 1) & nl
                tp = tp & "Map Height: " & Math.Round(dxf_map_y2 - dxf_map_y1, 1)
                do_message(tp)



                current_nlayers = -1
                load_layaz()
                update_stats()

                mapa_changes = True
                do_message("SHP Import Complete.")
                lock_unlock_for_dxfmap(True, True)
                dsp_alls(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)
                sendscrmess("")

                disp_mapa_screen()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets map_units_factor to 1 (meters) or 1000 (mm). If the larger of the map width and height
    ''' is under 10000, meters are chosen. Otherwise the text, circle and line tests decide in
    ''' order, the first True one winning, and millimetres are the default. For example, a 25000 by
    ''' 8000 extent goes to the tests.
    ''' </summary>
    Private Sub set_map_unitz(ByVal ftm As Boolean)

        Dim ff As Boolean = False

        If ftm = True Then
            map_units_factor = 1
        Else
            Dim szx As Double = dxf_map_x2 - dxf_map_x1
            If szx < dxf_map_y2 - dxf_map_y1 Then szx = dxf_map_y2 - dxf_map_y1

            If szx < 10000 Then
                map_units_factor = 1
                do_message("Extents #: " & Math.Round(szx, 2))

            Else
                If anak_text_MOREpercy() = True Then
                    map_units_factor = 1000
                ElseIf anak_text_LESSpercy() = True Then
                    map_units_factor = 1

                ElseIf anak_circles_percyy() = True Then
                    map_units_factor = 1000

                ElseIf anak_lines_percy_less_than_75() = True Then

                    ' ff is set only when the line test under 75 passes and the test over 1000
                    ' also passes; the user is then asked to set the units by hand.
                    If anak_lines_percy_more_than_1000() = True Then ff = True

                    map_units_factor = 1

                Else
                    map_units_factor = 1000
                    do_message("Default #")
                End If
            End If

        End If

        If map_units_factor = 1 Then
            do_message("Units set to Meters.")
        Else
            do_message("Units set to MM.")
        End If

        If ff Then
            do_message("Units Discrepancy")
            MsgBox("Unable to determine whether m or mm. You need to check the plan and go to Map Settings and manually set the units.")
        End If

    End Sub


    ''' <summary>
    ''' A variant that decides from the extent and a single line test, with no discrepancy warning.
    ''' </summary>
    Private Sub set_map_unitzxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx(ByVal ftm As Boolean)

        If ftm = True Then
            map_units_factor = 1
        Else

            Dim szx As Double = dxf_map_x2 - dxf_map_x1
            If szx < dxf_map_y2 - dxf_map_y1 Then szx = dxf_map_y2 - dxf_map_y1

            If szx < 10000 Then
                map_units_factor = 1
            Else

                If anak_lines_percyy() = True Then
                    map_units_factor = 1
                Else
                    map_units_factor = 1000
                End If

            End If

        End If

        If map_units_factor = 1 Then
            do_message("Units set to Meters.")
        Else
            do_message("Units set to MM.")
        End If

    End Sub

    ''' <summary>
    ''' Everything is disabled first and then re-enabled as the conditions allow. The erase buttons
    ''' need both loaded entities and an active bounding box.
    ''' </summary>
    Private Sub update_stats()

        db_but.Enabled = False
        ctxm_msf.Enabled = False
        erase_is_but.Enabled = False
        erase_os_but.Enabled = False
        alert_lab.Visible = False

        If lipoo_total <> 0 Then
            ctxm_msf.Enabled = True
            db_but.Enabled = True

            If boun_box = True Then
                alert_lab.Visible = True
                alert_lab.Text = "SHP Limits Active"
                erase_is_but.Enabled = True
                erase_os_but.Enabled = True
            End If
        End If

        zoom_pana.Visible = szc_cb.Checked

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If lipoo_total = 0 Then Exit Sub
        abox_tb.Text = ""
        sendscrmess("Save System Map ... Please Wait.")
        do_message("Saving AxciScape Map File..." & nl)
        save_system_map()
        deselect_laya()

        do_message("Completed.")
        sendscrmess("")
    End Sub

    ''' <summary>
    ''' The map name comes from the shape path if set, otherwise the DXF path, otherwise the last
    ''' saved or loaded map path. Form1.save_mapparr returns the saved path, or an empty string when
    ''' nothing was saved. A successful save clears both change flags and shows the path as the
    ''' title.
    ''' </summary>
    Private Function save_system_map() As Boolean

        tp = ""
        If loaded_dxf_pathh <> "" Then tp = Path.GetFileNameWithoutExtension(loaded_dxf_pathh)
        If loaded_shp_path <> "" Then tp = Path.GetFileNameWithoutExtension(loaded_shp_path)
        If tp = "" Then
            If dxf_map_pathh <> "" Then
                tp = Path.GetFileNameWithoutExtension(dxf_map_pathh)
            End If
        End If

        tp = Form1.save_mapparr(tp)
        If tp <> "" Then
            Me.Text = tp
            dxf_map_pathh = tp
            mapa_changes = False
            changez_map = False
            Return True
        End If

        Return False

    End Function

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click


        deselect_laya()

        ' An empty path from start_load_map means no map was chosen.
        Dim hh As String = Form1.start_load_map
        If hh = "" Then Exit Sub
        dxf_tc.SelectedIndex = 1
        abox_tb.Text = ""
        current_nlayers = -1

        sendscrmess("Loading AxciScape Map ... Please Wait.")
        lock_unlock_for_dxfmap(False, True)
        Dim kl As Short = Form1.load_true_mapa(hh)
        sendscrmess("")
        lock_unlock_for_dxfmap(True, True)

        ' A negative result from load_true_mapa aborts. 0 is the older single-layer format and 1
        ' is V1.08.
        If kl < 0 Then Exit Sub

        ' Both source paths are cleared, so a later save is named after dxf_map_pathh, the loaded
        ' map file.
        loaded_dxf_pathh = ""
        loaded_shp_path = ""

        boun_box = False

        do_message("Opening AxciScape Map File...")
        If kl = 0 Then
            do_message("Early pre V1.08 format.")
            do_message("Single Layer.")
        End If
        If kl = 1 Then
            do_message("V1.08 format.")
        End If


        Me.Text = hh
        dxf_map_pathh = hh
        mapa_changes = False
        load_layaz()

        update_stats()
        ' Entities are counted and the extents recomputed before the view is fitted to them.
        countup_ents_post_conversion()
        set_dxf_limits_post_conversion()
        dsp_alls(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)

        do_message(nl & "Completed.")
        disp_mapa_screen()

    End Sub

End Class
End Namespace
