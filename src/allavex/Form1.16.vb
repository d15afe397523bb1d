' Turns mouse presses on the main map picture box into selection, editing, scrolling and mode
' actions, and supplies the screen-to-map and map-to-screen conversions those handlers use. The
' MouseDown handler first serves the active map_mode. In mode 0 it hit-tests the image handle,
' then areas, points, houses and data vertices in that order, and stops at the first hit; with no
' hit it starts a drag scroll. The conversions return results through shared fields rather than
' return values: get_snap_or_map_poz fills got_map_x, got_map_yy, got_map_z and got_map_tt, and
' get_pix_poz_in_xx1_yy1 fills xx1 and yy1, so callers must read them straight after the call. The
' drawing helpers paint onto m_gra.
Imports System.Environment
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.Ports
Imports System.Math
Imports System.Threading

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Handles one mouse press on mpb. Each branch ends with Exit Sub, so the order of the checks
    ''' below decides which action a press gets. Nothing happens while ANAzzING is True.
    ''' </summary>
    Private Sub pb_main_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mpb.MouseDown
        If ANAzzING = True Then
            Exit Sub
        End If
        ' Scrolling is reset and stop_da_mapp is called before any branch, so every accepted press
        ' first ends a previous scroll.
        scroll_mode = 0
        stop_da_mapp()
        ' The middle button always starts a drag scroll from the press point, whatever map_mode
        ' holds.
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            scroll_mode = 1
            scroll_start_x = e.X
            scroll_start_y = e.Y
            Exit Sub
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' While a mode is active, a right click opens a context menu for the listed modes. In
            ' any other mode it cancels the mode through canc_map_but and then falls through to
            ' the logic below.
            If map_mode <> 0 Then
                If map_mode = 13001 Or map_mode = 14001 Then
                    cms_polyadd_Rclicka.Show(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y)
                    Exit Sub
                End If
                If map_mode = 1033 Or map_mode = 1934 Or map_mode = 1111 Or map_mode = 1121 Or map_mode = 1983 _
                Or map_mode = 1043 Or map_mode = 1944 Or map_mode = 1984 Then
                    cms_treeplot_Rclicka.Show(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y)
                    Exit Sub
                End If
                canc_map_but()
            End If
        End If
        ' In these modes a press that gets this far goes no further.
        If map_mode = 1095 Or map_mode = 1195 Or map_mode = 1933 Or map_mode = 2000 Or map_mode = 2001 Then
            Exit Sub
        End If
        Dim ppt As New Point(e.X, e.Y)
        ' While the zoom window is shown, a press inside zoom_targ_rect closes it and redraws,
        ' before any map hit-testing.
        If zoom_window = True Then
            If zoom_targ_rect.Contains(ppt) = True Then
                zoom_window = False
                disp_screens(False, True)
                Exit Sub
            End If
        End If

        ' The lat/long rectangle acts as a button only while latlong_SETi is False.
        If latlong_SETi = False Then
            If latlong_rect.Contains(ppt) = True Then
                do_latlong_form()
                Exit Sub
            End If
        End If

        ' Uses event_x/event_y, not e.X/e.Y. It records the screen start, the current bitmap scale
        ' and the map position as the base for the stretch, then advances the mode to 3951.
        If map_mode = 3950 Then
            get_snap_or_map_poz(event_x, event_y)
            stretchimage_start_x = event_x
            stretchimage_start_y = event_y

            stretchimage_truestart_scalex = map_bitmap_scale_x
            stretchimage_truestart_scaley = map_bitmap_scale_y

            stretchimage_truestart_mapx = got_map_x
            stretchimage_truestart_mapy = got_map_yy
            set_blip(0, stretchimage_truestart_mapx, stretchimage_truestart_mapy, "Stretch Map Source Pt")
            map_mode = 3951
            ' map_bitmap_status is False while disp_screens runs and True again before
            ' do_bitmap_dspar and copy_cbit_to_mbit, so these steps see different states.
            map_bitmap_status = False
            disp_screens(False, True)
            m_gra.Clear(Color.White)
            map_bitmap_status = True
            do_bitmap_dspar()
            copy_cbit_to_mbit(True)

            mpb.Refresh()
            Exit Sub
        End If

        ' Selection mode. A press that matches no item reaches dg_skipperd and starts a scroll.
        If map_mode = 0 Then
            Dim t_area_pix_index As Integer, t_area_vertice_index As Integer
            Dim min_distancez As Double, min_dist As Short
            ' Sets got_map_x/got_map_yy for the data-vertex test below. t_area_pix_index stays -1
            ' until a data vertex matches.
            get_snap_or_map_poz(e.X, e.Y)
            t_area_pix_index = -1
            t_area_vertice_index = -1
            ' The image handle is the map_bitmap_rot point projected to the screen, with Y
            ' negated. A press within 15 px of it on both axes toggles the image menu. Example:
            ' with the handle at pixel x 200, event_x 210 is inside and 216 is outside.
            If map_bitmap_status = True Then
                Dim flagil As Boolean
                flagil = False
                xx1 = (map_bitmap_rot_x - view_xx) / zoom_rrate
                yy1 = (-(map_bitmap_rot_y) - view_yy) / zoom_rrate
                xx1 = xx1 + screen_width_halff
                yy1 = yy1 + screen_height_halff
                If event_x < xx1 - 15 Then
                    flagil = True
                End If
                If event_x > xx1 + 15 Then
                    flagil = True
                End If
                If event_y < yy1 - 15 Then
                    flagil = True
                End If
                If event_y > yy1 + 15 Then
                    flagil = True
                End If
                If flagil = False Then
                    toggle_image_menuu()
                    Exit Sub
                End If
            End If
            Dim ii As Integer
            Dim jj As Integer
            Dim tolerr As Single
            Dim flaggy As Boolean
            If areas_countt = 0 Then GoTo dg_skipperx
            For ii = 0 To areas_countt - 1
                ' Areas drawn 6 px or less across in either direction are skipped, so tiny areas
                ' cannot be picked.
                If areas_pix_widdy(ii) > 6 AndAlso areas_pix_hgty(ii) > 6 Then
                    get_pix_poz_in_xx1_yy1(areas_centar(0, ii), -areas_centar(1, ii))
                    flaggy = False
                    ' flaggy turns True when the press lies outside a square of ±tolerr pixels
                    ' around the projected point. Example: with tolerr 20 and the centre at x 100,
                    ' presses from 80 to 120 inclusive count.
                    tolerr = 20
                    If e.X < xx1 - tolerr Then flaggy = True
                    If e.X > xx1 + tolerr Then flaggy = True
                    If e.Y < yy1 - tolerr Then flaggy = True
                    If e.Y > yy1 + tolerr Then flaggy = True
                    If flaggy = False Then
                        ' Pressing another area's centre selects that area and clears any point
                        ' selection. Pressing the selected area's centre again opens its menu on a
                        ' right click, or otherwise deselects it.
                        If ii <> areas_current Then
                            menu_yappi = 1
                            pt_current = -1
                            set_PTTmode_to_index(-1)
                            set_Pcbmode_to_index(ii, -1)
                            Exit Sub
                        End If
                        If e.Button = Windows.Forms.MouseButtons.Right Then
                            do_area_cms()
                            Exit Sub
                        End If
                        menu_yappi = 2
                        areas_current = -1
                        disp_screens(False, True)
                        Exit Sub
                    End If
                    ' Vertices are tested only when the area is over 12 px in both directions,
                    ' using a tighter 6 px box. A vertex match on an area that is not current
                    ' changes nothing, and the loop goes on.
                    If areas_pix_widdy(ii) > 12 AndAlso areas_pix_hgty(ii) > 12 Then
                        tolerr = 6
                        For jj = 0 To areas_pozz_count(ii) - 1
                            flaggy = False
                            get_pix_poz_in_xx1_yy1(areas_pozz(jj, 0, ii), -areas_pozz(jj, 1, ii))
                            If e.X < xx1 - tolerr Then flaggy = True
                            If e.X > xx1 + tolerr Then flaggy = True
                            If e.Y < yy1 - tolerr Then flaggy = True
                            If e.Y > yy1 + tolerr Then flaggy = True
                            If flaggy = False Then
                                ' A second press on the selected vertex opens the area menu on a
                                ' right click. A left press starts a vertex move only when
                                ' menu_yappi is 1, turning snapping on and redrawing the area.
                                If areas_current = ii And areas_vertice_current = jj Then
                                    If e.Button = Windows.Forms.MouseButtons.Right Then
                                        do_area_cms()
                                        Exit Sub
                                    End If
                                    If menu_yappi <> 1 Then
                                        Exit Sub
                                    End If
                                    move_area_vertice_modw = 2
                                    set_snap_on()
                                    draw_an_areA(areas_current, True, False)

                                    mpb.Refresh()
                                    Exit Sub
                                End If
                                ' Inside the current area, pressing another vertex only moves the
                                ' vertex selection.
                                If areas_current = ii Then
                                    areas_vertice_current = jj
                                    disp_screens(False, True)
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                End If
            Next

dg_skipperx:
            If pt_count = 0 Then GoTo gscp
            ' Points have no size filter. Each uses the same 20 px box, and the select, menu and
            ' deselect pattern matches the area-centre test.
            For ii = 0 To pt_count - 1
                get_pix_poz_in_xx1_yy1(pt_pozz(0, ii), -pt_pozz(1, ii))
                flaggy = False
                tolerr = 20
                If e.X < xx1 - tolerr Then flaggy = True
                If e.X > xx1 + tolerr Then flaggy = True
                If e.Y < yy1 - tolerr Then flaggy = True
                If e.Y > yy1 + tolerr Then flaggy = True
                If flaggy = False Then
                    If ii <> pt_current Then
                        menu_yappi = 5
                        areas_current = -1
                        set_Pcbmode_to_index(-1, -1)
                        set_PTTmode_to_index(ii)
                        Exit Sub
                    End If
                    If e.Button = Windows.Forms.MouseButtons.Right Then
                        do_point_cms()
                        Exit Sub
                    End If
                    menu_yappi = 2
                    pt_current = -1
                    disp_screens(False, True)
                    Exit Sub
                End If
            Next

gscp:
            If houses_count = 0 Then GoTo dg_skipperh
            For ii = 0 To houses_count - 1
                ' Houses follow the area rules with two differences. A vertex press on a house
                ' that is not current selects that house and vertex together through
                ' set_Hcbmode_to_index(ii, jj), and a vertex move needs menu_yappi 4.
                If houses_pix_widdy(ii) > 6 AndAlso houses_pix_hgty(ii) > 6 Then
                    get_pix_poz_in_xx1_yy1(houses_centar(0, ii), -houses_centar(1, ii))
                    flaggy = False
                    tolerr = 20
                    If e.X < xx1 - tolerr Then flaggy = True
                    If e.X > xx1 + tolerr Then flaggy = True
                    If e.Y < yy1 - tolerr Then flaggy = True
                    If e.Y > yy1 + tolerr Then flaggy = True
                    If flaggy = False Then
                        If ii <> houses_current Then
                            menu_yappi = 4
                            set_Hcbmode_to_index(ii, -1)
                            Exit Sub
                        End If
                        If e.Button = Windows.Forms.MouseButtons.Right Then
                            do_house_cms()
                            Exit Sub
                        End If
                        menu_yappi = 2
                        houses_current = -1
                        disp_screens(False, True)
                        Exit Sub
                    End If
                    If houses_pix_widdy(ii) > 12 AndAlso houses_pix_hgty(ii) > 12 Then
                        tolerr = 6
                        For jj = 0 To houses_pozz_count(ii) - 1
                            flaggy = False
                            get_pix_poz_in_xx1_yy1(houses_pozz(jj, 0, ii), -houses_pozz(jj, 1, ii))
                            If e.X < xx1 - tolerr Then flaggy = True
                            If e.X > xx1 + tolerr Then flaggy = True
                            If e.Y < yy1 - tolerr Then flaggy = True
                            If e.Y > yy1 + tolerr Then flaggy = True
                            If flaggy = False Then
                                If houses_current = ii And houses_vertice_current = jj Then
                                    If e.Button = Windows.Forms.MouseButtons.Right Then
                                        do_house_cms()
                                        Exit Sub
                                    End If
                                    If menu_yappi <> 4 Then
                                        Exit Sub
                                    End If

                                    move_house_vertice_modw = 2
                                    set_snap_on()
                                    draw_an_housee(houses_current, False, True, False)
                                    mpb.Refresh()
                                    Exit Sub
                                End If
                                If houses_current = ii Then
                                    houses_vertice_current = jj
                                    disp_screens(False, True)
                                    Exit Sub
                                End If
                                set_Hcbmode_to_index(ii, jj)

                                Exit Sub
                            End If
                        Next
                    End If
                End If
            Next

dg_skipperh:
            If data_count = 0 Then GoTo dg_skipperd

            ' Data vertices are compared in map units rather than pixels. The box reaches 1.5 ×
            ' map_units_factor on each side at any zoom.
            tolerr = 1.5 * map_units_factor

            For ii = 0 To data_count - 1

                ' Items for which update_fields_userdata returns False are skipped. After the
                ' call, xyz_array and xyz_count are read as item ii's vertices, so they must hold
                ' that item at this point.
                If update_fields_userdata(ii, 0, False) = False Then GoTo horshypo
                If xyz_count = 0 Then GoTo horshypo

                For jj = 0 To xyz_count - 1
                    flaggy = False
                    If got_map_x < xyz_array(0, jj) - tolerr Then flaggy = True
                    If got_map_x > xyz_array(0, jj) + tolerr Then flaggy = True
                    If got_map_yy < xyz_array(1, jj) - tolerr Then flaggy = True
                    If got_map_yy > xyz_array(1, jj) + tolerr Then flaggy = True
                    If flaggy = False Then
                        ' Keeps the nearest matching vertex across all items. The first match sets
                        ' the minimum, and later matches replace it only when strictly closer, so
                        ' on a tie the earlier one wins. min_dist stores the winning item's vertex
                        ' count, not a distance.
                        If t_area_pix_index < 0 Then
                            t_area_vertice_index = jj
                            min_distancez = get_distance_double(got_map_x, got_map_yy, xyz_array(0, jj), xyz_array(1, jj))
                            t_area_pix_index = ii
                            min_dist = xyz_count
                        Else
                            Dim tdistance As Double
                            tdistance = get_distance_double(got_map_x, got_map_yy, xyz_array(0, jj), xyz_array(1, jj))
                            If tdistance < min_distancez Then
                                t_area_vertice_index = jj
                                t_area_pix_index = ii
                                min_distancez = tdistance
                                min_dist = xyz_count
                            End If
                        End If
                    End If
                Next
horshypo:
            Next

            If t_area_pix_index >= 0 Then
                ' When the current item is pressed, a different vertex becomes current_vertex.
                ' Pressing the same vertex opens the menu on a right click, or otherwise clears
                ' the selection.
                If current_index = t_area_pix_index Then
                    If current_vertex <> t_area_vertice_index Then
                        current_vertex = t_area_vertice_index
                        menu_yappi = 2
                        disp_screens(False, True)
                        Exit Sub
                    End If
                    If e.Button = Windows.Forms.MouseButtons.Right Then
                        cms_delete_s_vertice.Visible = False
                        cms_replot_s_vertice.Visible = False
                        ' The delete and replot vertex entries appear only when the winning item
                        ' has more than one vertex.
                        If min_dist > 1 Then
                            cms_delete_s_vertice.Visible = True
                            cms_replot_s_vertice.Visible = True
                        End If
                        cms_tree_Rclick.Show(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
                        Exit Sub
                    End If
                    current_index = -1
                    current_vertex = -1
                    sset_cbmode_to_index(current_index, True, False)
                    disp_screens(False, True)
                    Exit Sub
                Else

                    ' For a newly pressed item, inc_modar is saved in hold_inc_modar and set False
                    ' before sset_cbmode_to_index runs. The nearest vertex becomes current.
                    hold_inc_modar = inc_modar
                    inc_modar = False
                    current_vertex = t_area_vertice_index
                    menu_yappi = 2
                    sset_cbmode_to_index(t_area_pix_index, True, True)
                    Exit Sub
                End If
            End If
dg_skipperd:
            ' Nothing was hit, so a drag scroll starts from the press point.
            scroll_mode = 1
            scroll_start_x = e.X
            scroll_start_y = e.Y
            Exit Sub

        End If

        ' Other modes also record a scroll start here, so in any mode besides 90 and 88 the press
        ' only arms scrolling.
        scroll_mode = 1
        scroll_start_x = e.X
        scroll_start_y = e.Y
        ' Re-centres the view on the pressed or snapped point and then returns to mode 0.
        ' got_map_yy is negated back because get_snap_or_map_poz stores Y with its sign inverted.
        If map_mode = 90 Then
            get_snap_or_map_poz(e.X, e.Y)
            pview_x = got_map_x
            pview_y = (got_map_yy * -1)
            zoom_close()
            map_mode = 0
            set_snap_off()
            update_map_menus()
            disp_screens(False, True)
            Exit Sub
        End If
        If map_mode = 88 Then
            get_snap_or_map_poz(e.X, e.Y)
            Dim huro As String
            huro = "Freehand"
            ' Any got_map_tt not listed, including 999 for an unsnapped position, is reported as
            ' Freehand.
            If got_map_tt = 20 Or got_map_tt = 29 Or got_map_tt = 33 Then
                huro = "Line"
            End If
            If got_map_tt = 10 Then
                huro = "Circle"
            End If
            If got_map_tt = 30 Then
                huro = "Point"
            End If
            If got_map_tt = 5 Then
                huro = "Insert"
            End If

            MsgBox("Entity: " & huro & nl & "Map X: " & got_map_x & nl & "Map Y: " _
            & got_map_yy & nl & "Map Z: " & got_map_z & nl, MsgBoxStyle.Information, "Interrogate Snap Centre")
            map_mode = 0
            set_snap_off()
            update_map_menus()
            disp_screens(False, True)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Converts a screen position to map coordinates. With snapping on and a lock type set, the
    ''' locked point is copied, with Y negated. Otherwise the pixel offset from the screen centre is
    ''' scaled by zoom_rrate and added to pview. Example: half width 400, press x 500, pview_x 1000
    ''' and zoom_rrate 2 give got_map_x 1200. Half height 300, press y 350 and pview_y -500 give
    ''' -400, stored as 400.
    ''' </summary>
    Friend Sub get_snap_or_map_poz(xc As Integer, yc As Integer)
        If snap_moda = True And mouse_lock_typar <> 0 Then
            got_map_x = mouse_lock_true_x
            got_map_yy = mouse_lock_true_y * -1
            got_map_z = mouse_lock_true_z
            got_map_tt = mouse_lock_typar
            Exit Sub
        End If
        xc = xc - screen_width_halff
        yc = yc - screen_height_halff
        got_map_x = pview_x + (xc * zoom_rrate)
        got_map_yy = pview_y + (yc * zoom_rrate)
        got_map_yy = got_map_yy * -1
        ' Unsnapped positions carry Z 0 and type 999.
        got_map_z = 0
        got_map_tt = 999
    End Sub
    ''' <summary>
    ''' Converts a map point to screen pixels in xx1/yy1, using view_xx/view_yy. Callers pass Y
    ''' already negated. Example: view_xx 1000, zoom_rrate 2, half width 400 and map x 1200 give
    ''' pixel 500.
    ''' </summary>
    Friend Sub get_pix_poz_in_xx1_yy1(txx1 As Double, tyy1 As Double)
        xx1 = (txx1 - view_xx) / zoom_rrate
        yy1 = (tyy1 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
    End Sub
    Friend Sub get_map_poza(xc As Integer, yc As Integer) 'for holding doclick while moving map
        ' Scales by pzoom_ratee instead of zoom_rrate, leaves got_map_yy unnegated and leaves
        ' got_map_z/got_map_tt as they were.
        xc = xc - screen_width_halff
        yc = yc - screen_height_halff
        got_map_x = pview_x + (xc * pzoom_ratee)
        got_map_yy = pview_y + (yc * pzoom_ratee)
    End Sub
    ''' <summary>
    ''' Draws a label centred along the top edge at y 2. When hide is False the label is orange with
    ''' black text; when True, a white block of the same measured size erases it. meh picks the
    ''' text, and any value other than 10, 30 or 5 gives LINE LOCK.
    ''' </summary>
    Private Sub draw_lock_messs(hide As Boolean, meh As Short)
        tp = "LINE LOCK"
        If meh = 10 Then tp = "CIRCLE LOCK"
        If meh = 30 Then tp = "POINT LOCK"
        If meh = 5 Then tp = "INSERT LOCK"
        sizeoftext = TextRenderer.MeasureText(tp, pb_txt10)
        If hide = True Then
            m_gra.FillRectangle(Brushes.White, System.Convert.ToUInt16((mpb.Width / 2) - (sizeoftext.Width / 2)),
                                2, sizeoftext.Width, sizeoftext.Height)
        Else
            m_gra.FillRectangle(Brushes.Orange, System.Convert.ToUInt16((mpb.Width / 2) - (sizeoftext.Width / 2)),
                                2, sizeoftext.Width, sizeoftext.Height)

            gp_pen.Color = Color.Black
            gp_pen.Width = 1
            m_gra.DrawString(tp, pb_txt10, Brushes.Black, System.Convert.ToUInt16((mpb.Width / 2) - (sizeoftext.Width / 2)) + 2, 3)
        End If
    End Sub
    ''' <summary>
    ''' Returns True when got_map_x/got_map_yy lie within ±mouse_move_inc of xx1/yy1 on both axes.
    ''' Points exactly on the bounds count as inside.
    ''' </summary>
    Private Function mio() As Boolean
        If got_map_x < xx1 - mouse_move_inc Then
            mio = False
        ElseIf got_map_x > xx1 + mouse_move_inc Then
            mio = False
        ElseIf got_map_yy < yy1 - mouse_move_inc Then
            mio = False
        ElseIf got_map_yy > yy1 + mouse_move_inc Then
            mio = False
        Else
            mio = True
        End If
    End Function
    ''' <summary>
    ''' Draws a ring centred on a map point: blue and 12 px across, or red and 8 px when smallred is
    ''' set. dubba adds a second ring twice as wide. Example: smallred at pixel (100, 50) draws a
    ''' box at (96, 46) of size 8 and, with dubba, one at (92, 42) of size 16.
    ''' </summary>
    Friend Sub draw_spot_circle(smallred As Boolean, dubba As Boolean, txx1 As Double, tyy1 As Double)
        gp_pen.Color = Color.Blue
        sx1 = 6
        sx2 = 12
        If smallred = True Then
            sx1 = 4
            sx2 = 8
            gp_pen.Color = Color.Red
        End If
        gp_pen.Width = 2
        ' Overwrites the shared xx1/yy1, so callers holding earlier values there lose them.
        get_pix_poz_in_xx1_yy1(txx1, tyy1)
        nx1 = xx1
        ny1 = yy1
        m_gra.DrawEllipse(gp_pen, (nx1 - sx1), (ny1 - sx1), sx2, sx2)
        If dubba = True Then
            m_gra.DrawEllipse(gp_pen, (nx1 - (sx1 * 2)), (ny1 - (sx1 * 2)), sx2 * 2, sx2 * 2)
        End If
    End Sub

#End Region

End Class
End Namespace
