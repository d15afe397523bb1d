' Handles mouse movement over the map picture box mpb, along with the drawing helpers it uses.
' Each move runs as one guarded pass: it rebuilds the view from cbit, then rescales a stretched
' background image, snaps to the nearest visible item point and records it as the mouse lock,
' drags an area or house vertex with the left button, or updates a magnifier frame. Shared fields
' such as xx1/yy1, got_map_x/got_map_yy and gp_pen carry values between helper calls, so their
' order matters. The plot routines convert map coordinates to screen coordinates and draw closed
' polygons onto m_gra.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D

Namespace allavex
Partial Public Class Form1
    Inherits Form



    ''' <summary>
    ''' doing_mousemove works as a reentrancy flag. Once it is set, every exit path below clears it
    ''' again, and any new early exit must do the same or all later moves are ignored.
    ''' </summary>
    Private Sub pb_main_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mpb.MouseMove

        ' Move events are dropped while ANAzzING or map_running is set, or while an earlier move
        ' is still being handled.
        If ANAzzING Then Exit Sub
        If doing_mousemove Then Exit Sub
        If map_running Then Exit Sub


        ' Right-button drags are ignored before event_x/event_y or the lock state are touched.
        If e.Button = MouseButtons.Right Then
            Exit Sub
        End If

        event_x = e.X
        event_y = e.Y
        ' mouse_lock_typar is reset on each move, so a lock remains only if the snap search below
        ' finds a point again.
        mouse_lock_typar = 0
        doing_mousemove = True

        ' A middle-button drag only moves scroll_mode from 1 to 2. No redraw or snapping happens.
        If e.Button = MouseButtons.Middle Then

            If scroll_mode = 1 Then scroll_mode = 2

            doing_mousemove = False
            Exit Sub
        End If

        ' In any drawing mode, or while a vertex is dragged, the view is rebuilt on each move so
        ' earlier snap marks vanish. Mode 3951 skips this step because it redraws the whole bitmap
        ' itself.
        If map_mode <> 0 Or move_area_vertice_modw = 2 Or move_house_vertice_modw = 2 Then
            If map_mode <> 3951 Then
                copy_cbit_to_mbit(False)
            End If
            ' Only these modes also redraw the built items over the rebuilt view.
            If map_mode = 18001 Or map_mode = 17001 Or map_mode = 13001 _
               Or map_mode = 14001 Or map_mode = 1033 Or map_mode = 1043 Or map_mode = 1934 _
          Or map_mode = 1944 Or map_mode = 1111 Or map_mode = 1121 Or map_mode = 1983 _
          Or map_mode = 1984 Then
                dsp_build_items(False)
            End If
            mpb.Refresh()
        End If

        ' Mode 3951 stretches the background bitmap. Its scale comes from the map distance and
        ' bearing between the point where the stretch began and the current cursor.
        If map_mode = 3951 Then
            xx1 = stretchimage_start_x - event_x
            yy1 = stretchimage_start_y - event_y

            ' A repeat event at the same pixel is dropped. stretchimage_start_x/y then track the
            ' last pixel handled.
            If xx1 = 0 And yy1 = 0 Then
                doing_mousemove = False
                Exit Sub
            End If

            stretchimage_start_x = event_x
            stretchimage_start_y = event_y

            get_snap_or_map_poz(event_x, event_y)

            scale_x2 = got_map_x
            scale_y2 = got_map_yy
            Dim your_distance As Double = get_distance_double(stretchimage_truestart_mapx, stretchimage_truestart_mapy, scale_x2, scale_y2)
            If your_distance = 0 Then
                doing_mousemove = False
                Exit Sub
            End If
            If IsNothing(your_distance) Then
                doing_mousemove = False
                Exit Sub
            End If

            Dim your_bearing As Double = get_bearingd(stretchimage_truestart_mapx, stretchimage_truestart_mapy, scale_x2, scale_y2)
            If IsNothing(your_bearing) Then
                doing_mousemove = False
                Exit Sub
            End If
            ' The bearing is turned back by the bitmap rotation so the offsets lie along the
            ' bitmap's own axes.
            your_bearing += map_bitmap_rotate * -1
            Dim deltex As Double = get_ofst_x_dub(your_bearing, your_distance)
            Dim deltey As Double = get_ofst_y_dub(your_bearing, your_distance)

            ' The offsets become scale deltas relative to bitmap size, times 3. For example, a
            ' 50-unit x offset on a 300-pixel-wide bitmap adds 50/300*3 = 0.5, taking a starting
            ' scale of 1 to 1.5.
            deltex = deltex / map_bitmap.Width * 3
            deltey = deltey / map_bitmap.Height * 3
            Dim scale_x_tt As Double = stretchimage_truestart_scalex + deltex
            Dim scale_y_tt As Double = stretchimage_truestart_scaley + deltey

            ' A non-positive scale is rejected: the bitmap keeps its old scale and position but is
            ' still redrawn.
            If Not (scale_x_tt <= 0 Or scale_y_tt <= 0) Then
                ' The position is rescaled about the rotation pivot so the pivot stays fixed. With
                ' map_bitmap_x 110, pivot 100, old scale 2 and new scale 3, the offset 10 becomes
                ' 5 unscaled and 15 rescaled, giving 115.
                scale_x3 = map_bitmap_x - map_bitmap_rot_x
                scale_y3 = map_bitmap_y - map_bitmap_rot_y
                scale_x3 = scale_x3 / map_bitmap_scale_x
                scale_y3 = scale_y3 / map_bitmap_scale_y
                map_bitmap_scale_x = stretchimage_truestart_scalex + deltex
                map_bitmap_scale_y = stretchimage_truestart_scaley + deltey
                scale_x3 = scale_x3 * map_bitmap_scale_x
                scale_y3 = scale_y3 * map_bitmap_scale_y
                map_bitmap_x = map_bitmap_rot_x + scale_x3
                map_bitmap_y = map_bitmap_rot_y + scale_y3
                set_bitmap_limits()
            End If

            ' The whole canvas is cleared to white before the bitmap is redrawn at its new scale
            ' and position.
            m_gra.Clear(Color.White)
            map_bitmap_status = True
            do_bitmap_dspar()
            copy_cbit_to_mbit(True)
            mpb.Refresh()
            doing_mousemove = False
            Exit Sub
        End If

        If scroll_mode = 1 Then scroll_mode = 2

        If map_mode <> 0 Or move_area_vertice_modw = 2 Or move_house_vertice_modw = 2 Then
            ' get_map_poza sets got_map_x/got_map_yy for the cursor, then each item on a visible
            ' layer is checked and the nearest qualifying point is kept. zizz holds the item
            ' index, zizx the slot in lipod_xy_stak, and zizy which of the item's points (0, 1 or
            ' 2) won.
            If snap_moda Then

                Dim zizz As Integer = -1
                Dim zizy As Integer = -1
                Dim zizx As Integer = -1
                Dim okii As Integer
                Dim zl1 As Integer

                get_map_poza(event_x, event_y)

                Dim best_distz As Double = 10000000000000000
                If lipoo_total <> 0 Then
                    ' Each candidate is placed in xx1/yy1 and must pass mio() before its distance
                    ' is compared.
                    mouse_move_inc = 10 * pzoom_ratee
                    For zp As Integer = 0 To lipoo_total - 1
                        If nlayers_stata(liplayy(zp)) = False Then Continue For
                        ' lipodixx gives each item's start slot in lipod_xy_stak, where row 0 is x
                        ' and row 1 is y. The item code picks the slots: codes 10 and 15 use the
                        ' next slot only, 30 and 5 the start slot, 20 two slots and 33 three.
                        Select Case lipkode(zp)
                            Case 10, 15
                                okii = lipodixx(zp)
                                xx1 = lipod_xy_stak(0, okii + 1)
                                yy1 = lipod_xy_stak(1, okii + 1)
                                If mio() Then
                                    ' xx1 is reused to hold the distance, overwriting the
                                    ' candidate x after mio() has seen it.
                                    xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                    If xx1 < best_distz Then
                                        zizy = 0
                                        best_distz = xx1
                                        zizz = zp
                                        zizx = okii + 1
                                    End If
                                End If
                            Case 30, 5
                                okii = lipodixx(zp)
                                xx1 = lipod_xy_stak(0, okii)
                                yy1 = lipod_xy_stak(1, okii)
                                If mio() Then
                                    xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                    If xx1 < best_distz Then
                                        best_distz = xx1
                                        zizy = 0
                                        zizz = zp
                                        zizx = okii
                                    End If
                                End If
                            Case 20
                                okii = lipodixx(zp)
                                xx1 = lipod_xy_stak(0, okii)
                                yy1 = lipod_xy_stak(1, okii)
                                If mio() Then
                                    xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                    If xx1 < best_distz Then
                                        best_distz = xx1
                                        zizy = 0
                                        zizz = zp
                                        zizx = okii
                                    End If
                                End If
                                xx1 = lipod_xy_stak(0, okii + 1)
                                yy1 = lipod_xy_stak(1, okii + 1)
                                If mio() Then
                                    xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                    If xx1 < best_distz Then
                                        zizy = 1
                                        best_distz = xx1
                                        zizz = zp
                                        zizx = okii + 1
                                    End If
                                End If
                            Case 33
                                okii = lipodixx(zp)
                                xx1 = lipod_xy_stak(0, okii)
                                yy1 = lipod_xy_stak(1, okii)
                                If mio() Then
                                    xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                    If xx1 < best_distz Then
                                        best_distz = xx1
                                        zizy = 0
                                        zizz = zp
                                        zizx = okii
                                    End If
                                End If

                                xx1 = lipod_xy_stak(0, okii + 1)
                                yy1 = lipod_xy_stak(1, okii + 1)
                                If mio() Then
                                    xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                    If xx1 < best_distz Then
                                        zizy = 1
                                        best_distz = xx1
                                        zizz = zp
                                        zizx = okii + 1
                                    End If
                                End If
                                xx1 = lipod_xy_stak(0, okii + 2)
                                yy1 = lipod_xy_stak(1, okii + 2)
                                If mio() Then
                                    xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                    If xx1 < best_distz Then
                                        zizy = 2
                                        best_distz = xx1
                                        zizz = zp
                                        zizx = okii + 2
                                    End If
                                End If
                            ' Code 29 stores its point count in the x row of the start slot, with
                            ' the points in the slots that follow. A count of 0 skips the item.
                            Case 29
                                okii = lipodixx(zp)
                                zl1 = lipod_xy_stak(0, okii)
                                If zl1 = 0 Then Continue For
                                For zp1 As Integer = 0 To zl1 - 1
                                    xx1 = lipod_xy_stak(0, okii + zp1 + 1)
                                    yy1 = lipod_xy_stak(1, okii + zp1 + 1)
                                    If mio() Then
                                        xx1 = get_distance_double(got_map_x, got_map_yy, xx1, yy1)
                                        If xx1 < best_distz Then
                                            best_distz = xx1
                                            zizy = 0
                                            zizz = zp
                                            zizx = okii + zp1 + 1
                                        End If
                                    End If
                                Next
                        End Select
                    Next
                End If
                ' When no item qualifies, the two uxcircle points are tried in order, with y
                ' negated to match the stored items. A hit locks with type 99 and draws the spot
                ' and message at once.
                If zizz < 0 Then
                    If uxcircle_stat(0) Then
                        xx1 = uxcircle_x(0)
                        yy1 = uxcircle_y(0) * -1
                        If mio() Then

                            mouse_lock_true_z = 0
                            mouse_lock_typar = 99
                            mouse_lock_true_x = uxcircle_x(0)
                            mouse_lock_true_y = uxcircle_y(0) * -1
                            xx1 = uxcircle_x(0)
                            yy1 = uxcircle_y(0)
                            draw_spot_circle(False, True, xx1, yy1 * -1)
                            draw_lock_messs(False, 10)
                            mpb.Refresh()

                            ' Setting zizz to 0 stops the second circle from being tested once the
                            ' first has matched.
                            zizz = 0
                        End If
                    End If
                    If uxcircle_stat(1) And zizz < 0 Then
                        xx1 = uxcircle_x(1)
                        yy1 = uxcircle_y(1) * -1
                        If mio() Then

                            mouse_lock_true_z = 0
                            mouse_lock_typar = 99
                            mouse_lock_true_x = uxcircle_x(1)
                            mouse_lock_true_y = uxcircle_y(1) * -1
                            xx1 = uxcircle_x(1)
                            yy1 = uxcircle_y(1)
                            draw_spot_circle(False, True, xx1, yy1 * -1)
                            draw_lock_messs(False, 10)
                            mpb.Refresh()

                            zizz = 0
                        End If
                    End If
                    ' zizz is reset to -1 afterwards, so the item lock block below never runs for
                    ' a circle lock.
                    zizz = -1
                End If
                If zizz >= 0 Then
                    mouse_lock_true_z = 0
                    mouse_lock_typar = lipkode(zizz)
                    mouse_lock_true_x = lipod_xy_stak(0, zizx)
                    mouse_lock_true_y = lipod_xy_stak(1, zizx)

                    ' Only items with a resource index get a z value. zizy 0 takes resource_zz1
                    ' and zizy 1 takes resource_zz2, each only when its stat flag is set, while a
                    ' third point (zizy 2) keeps z at 0.
                    If lipodizz(zizz) >= 0 Then
                        unpackar_resource(False, lipodizz(zizz))
                        If zizy = 0 And resource_zz1_stat Then mouse_lock_true_z = resource_zz1
                        If zizy = 1 And resource_zz2_stat Then mouse_lock_true_z = resource_zz2
                    End If

                    xx1 = lipod_xy_stak(0, zizx)
                    yy1 = lipod_xy_stak(1, zizx)
                    ' Types 20, 29 and 33 are drawn with the first flag True and all others with
                    ' False.
                    If mouse_lock_typar = 20 Or mouse_lock_typar = 29 Or mouse_lock_typar = 33 Then
                        draw_spot_circle(True, True, xx1, yy1)
                    Else
                        draw_spot_circle(False, True, xx1, yy1)
                    End If

                    draw_lock_messs(False, mouse_lock_typar)
                    mpb.Refresh()

                End If
            End If
        End If

        If e.Button = MouseButtons.Left Then

            ' During a left-button area vertex drag, the selected vertex follows the snapped or
            ' map position and the area is marked unbuilt before its stats update and it is
            ' redrawn. The handler ends here whether or not a vertex is selected, so the magnifier
            ' is not updated.
            If move_area_vertice_modw = 2 Then

                If areas_current >= 0 And areas_vertice_current >= 0 Then
                    get_snap_or_map_poz(e.X, e.Y)
                    areas_pozz(areas_vertice_current, 0, areas_current) = got_map_x
                    areas_pozz(areas_vertice_current, 1, areas_current) = got_map_yy
                    areas_builtt(areas_current) = False
                    update_area_statz()
                    draw_an_areA(areas_current, True, False)
                    mpb.Refresh()
                    doing_mousemove = False
                    Exit Sub
                End If
                doing_mousemove = False
                Exit Sub
            End If

            ' House vertices work the same way, and the draw stack display is also flagged for
            ' reload.
            If move_house_vertice_modw = 2 Then
                If houses_current >= 0 And houses_vertice_current >= 0 Then
                    get_snap_or_map_poz(e.X, e.Y)
                    houses_pozz(houses_vertice_current, 0, houses_current) = got_map_x
                    houses_pozz(houses_vertice_current, 1, houses_current) = got_map_yy
                    houses_builtt(houses_current) = False
                    update_house_stats()
                    draw_an_housee(houses_current, False, True, False)
                    set_to_reload_drawstak_display(True, False, False)
                    mpb.Refresh()
                    doing_mousemove = False
                    Exit Sub
                End If
                doing_mousemove = False
                Exit Sub
            End If
        End If

        ' The magnifier source is centred on the cursor at half the target size, so it shows the
        ' area at twice its size. For example, a 160 by 160 target takes an 80 by 80 source from
        ' (e.X-40, e.Y-40).
        If zoom_window Then
            zoom_sorse_rect.X = e.X - zoom_targ_rect.Width / 4
            zoom_sorse_rect.Y = e.Y - zoom_targ_rect.Height / 4
            zoom_sorse_rect.Width = zoom_targ_rect.Width / 2
            zoom_sorse_rect.Height = zoom_targ_rect.Height / 2

            dsp_empty_mag_frame()

            ' The close hint appears only while the cursor is within the top-left 160 by 160
            ' pixels.
            If e.X < 160 And e.Y < 160 Then
                Using hint_font As New Font("Microsoft Sans Serif", 10, GraphicsUnit.Pixel)
                    m_gra.DrawString("Click To Close", hint_font, cell_txt_col, zoom_targ_rect, format_centre)
                End Using
            End If
            mpb.Refresh()
        End If


        ' Focus returns to the picture box at the end of each move that gets this far.
        mpb.Focus()
        doing_mousemove = False

    End Sub

    ''' <summary>
    ''' Draws the points in rows 1 and 2 of xya_plot_array, shifted by ssx/ssy, as a closed polygon
    ''' on m_gra and refreshes mpb. Fewer than two points draws nothing.
    ''' </summary>
    Friend Sub plot_dsp_array(ByVal ssx As Double, ByVal ssy As Double, ByVal di As Color, ByVal widd As Short)
        If xya_plot_array_count < 2 Then Exit Sub

        Dim xyarráy(xya_plot_array_count - 1) As PointF
        For i As Integer = 0 To xya_plot_array_count - 1
            xx1 = xya_plot_array(1, i)
            yy1 = xya_plot_array(2, i)

            xx1 += ssx
            yy1 += ssy

            ' Map y grows upward, so y is negated before the view offset is applied. The point is
            ' then made relative to view_xx/view_yy, divided by zoom_rrate and moved to the screen
            ' centre; for example, x 150, ssx 0, view_xx 100, zoom_rrate 2 and half width 400 give
            ' 425.
            yy1 *= -1

            xx1 -= view_xx
            xx1 = xx1 / zoom_rrate
            yy1 -= view_yy
            yy1 = yy1 / zoom_rrate

            xx1 += screen_width_halff
            yy1 += screen_height_halff
            xyarráy(i).X = xx1
            xyarráy(i).Y = yy1
        Next
        ' gp_pen is shared, so its width and colour are set on each call.
        gp_pen.Width = widd
        gp_pen.Color = di
        m_gra.DrawPolygon(gp_pen, xyarráy)
        mpb.Refresh()
    End Sub

    ''' <summary>
    ''' Uses the same transform as plot_dsp_array but reads rows 0 and 1 of sxya_plot_array. It does
    ''' not refresh mpb, leaving that to the caller.
    ''' </summary>
    Friend Sub plot_dsp_array_sm2(ByVal ssx As Double, ByVal ssy As Double, ByVal di As Color, ByVal widd As Short)
        If sxya_plot_array_count < 2 Then Exit Sub

        Dim xyarráy(sxya_plot_array_count - 1) As PointF
        For i As Integer = 0 To sxya_plot_array_count - 1
            xx1 = sxya_plot_array(0, i)
            yy1 = sxya_plot_array(1, i)

            xx1 += ssx
            yy1 += ssy

            yy1 *= -1

            xx1 -= view_xx
            xx1 = xx1 / zoom_rrate
            yy1 -= view_yy
            yy1 = yy1 / zoom_rrate

            xx1 += screen_width_halff
            yy1 += screen_height_halff
            xyarráy(i).X = xx1
            xyarráy(i).Y = yy1
        Next
        gp_pen.Width = widd
        gp_pen.Color = di
        m_gra.DrawPolygon(gp_pen, xyarráy)
    End Sub

    ''' <summary>
    ''' With justclrit set, only the magnifier rectangle is blanked. Otherwise xya_plot_array is
    ''' drawn at three times size, centred in that rectangle, with y negated but no view offset or
    ''' zoom applied.
    ''' </summary>
    Private Sub test_dsp_arrayy(ByVal texti As String, ByVal justclrit As Boolean,
                             ByVal di As Color)

        If justclrit Then
            m_gra.FillRectangle(Brushes.White, zoom_targ_rect)
            mpb.Refresh()
            Exit Sub
        End If

        Dim ssx As Double = zoom_targ_rect.Width / 2
        Dim ssy As Double = zoom_targ_rect.Height / 2

        If xya_plot_array_count < 2 Then Exit Sub

        Dim xyarráy(xya_plot_array_count - 1) As PointF
        For i As Integer = 0 To xya_plot_array_count - 1
            xx1 = xya_plot_array(1, i)
            yy1 = xya_plot_array(2, i)

            yy1 *= -1
            xx1 *= 3
            yy1 *= 3
            xx1 += ssx
            yy1 += ssy
            xyarráy(i).X = CSng(xx1)
            xyarráy(i).Y = CSng(yy1)
        Next
        gp_pen.Width = 1
        gp_pen.Color = di

        m_gra.DrawPolygon(gp_pen, xyarráy)
        mpb.Refresh()
    End Sub
    ''' <summary>
    ''' Fills the magnifier rectangle white, draws its border, copies the source part of m_bit into
    ''' it and adds a dashed pink cross through (80, 80).
    ''' </summary>
    Private Sub dsp_empty_mag_frame()
        gp_pen.Color = Color.Black
        gp_pen.Width = 1
        m_gra.FillRectangle(Brushes.White, zoom_targ_rect)
        m_gra.DrawRectangle(gp_pen, 0, 0, zoom_targ_rect.Width + 1, zoom_targ_rect.Height + 1)
        m_gra.DrawImage(m_bit, zoom_targ_rect, zoom_sorse_rect, GraphicsUnit.Pixel)
        gp_pen.Color = Color.LightPink
        gp_pen.DashStyle = Drawing2D.DashStyle.Dash
        ' The crosshair uses fixed pixel positions for a 160-pixel frame, the same size the
        ' close-hint test in the move handler uses.
        m_gra.DrawLine(gp_pen, 1, 80, 160, 80)
        m_gra.DrawLine(gp_pen, 80, 1, 80, 160)
        ' The dash style is set back to solid because gp_pen is shared with other drawing code.
        gp_pen.DashStyle = Drawing2D.DashStyle.Solid
    End Sub

End Class
End Namespace
