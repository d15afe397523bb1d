' Draws map overlays onto the shared m_gra surface and decides which trees and houses are near the
' visible area. Map coordinates become screen pixels by subtracting the view origin (view_xx,
' view_yy) and dividing by zoom_rrate. Y is negated first, then the half screen size is added. The
' sun marker routines read azi_in_rad after calling calc_altyt, then offset an image and a small
' triangle from the tree's screen point along that angle. The proximity tests compare map
' positions against left_scrn, rght_scrn, top_scrn and bot_scrn. Scratch fields such as xx1, yy1,
' actual_x and pixel_x are shared and overwritten by every call.
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the sun marker only when show_sun_symbol is set and the scaled image is at least 10
    ''' pixels wide, so it disappears at coarse zoom.
    ''' </summary>
    Private Sub dsp_sun_iconn_org(ByVal tree_x As Double, ByVal tree_y As Double)
        If show_sun_symbol Then
            ' azi_in_rad is read only after this call with the current time fields.
            Call calc_altyt(time_is_local, cmin, cday, cmonth)
            ' Example: tree_x 1000, view_xx 200, zoom_rrate 2, screen_width_halff 400 gives xx1 =
            ' 800/2 + 400 = 800.
            xx1 = (tree_x - view_xx) / zoom_rrate
            yy1 = (tree_y * -1 - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            ' Any point outside the picture box ends the routine before anything is drawn; edges
            ' themselves count as inside.
            If xx1 > mpb.Width Then Exit Sub
            If xx1 < 0 Then Exit Sub
            If yy1 > mpb.Height Then Exit Sub
            If yy1 < 0 Then Exit Sub

            actual_x = CInt(xx1)
            actual_y = CInt(yy1)

            '// Rotated around tree screen centre
            dt_angle_rad = azi_in_rad - Math.PI
            ' The angle is turned half a circle from the azimuth and wrapped into 0 to 2π.
            ' Example: azi_in_rad π/2 gives -π/2, then 3π/2, whose sine is -1, so the image lands
            ' tdistant pixels to the right of the tree.
            If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + (Math.PI * 2)
            If mapsett_rot_flag Then
                dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * (Math.PI / 180))
                If dt_angle_rad >= dt_angle_rad + (Math.PI * 2) Then dt_angle_rad = dt_angle_rad - (Math.PI * 2)
            End If

            Dim tdistant As Double

            ' The offset is a fixed 13 map units, so its pixel length shrinks as zoom_rrate grows;
            ' map_units_factor 10 and zoom 2 give 65 pixels.
            tdistant = (13 * map_units_factor) / zoom_rrate

            Dim sunSize As Single
            If ss_image IsNot Nothing Then
                ' The image is scaled from its own width. A 66-pixel image with factor 10 and zoom
                ' 2 gives 66/33*10/2 = 10, just passing the threshold.
                sunSize = ss_image.Width / 33 * map_units_factor / zoom_rrate
                If sunSize >= 10 Then
                    '//Get the sun symbols coordinates for the image symbol
                    pixel_x = Math.Sin(dt_angle_rad) * tdistant
                    pixel_y = Math.Cos(dt_angle_rad) * tdistant
                    ' Screen X is mirrored by the -1 while Y is added directly, and half the size
                    ' is subtracted so the image is centred on the offset point.
                    x1 = actual_x + ((pixel_x) * -1) - (sunSize / 2)
                    y1 = actual_y + (pixel_y) - (sunSize / 2)

                    m_gra.DrawImage(ss_image, x1, y1, sunSize, sunSize)

                    Dim iconn_one As Point
                    Dim iconn_two As Point
                    Dim iconn_three As Point

                    '///// one

                    pixel_x = Math.Sin(dt_angle_rad) * (tdistant - ((11 * map_units_factor) / zoom_rrate))
                    ' The triangle apex sits 11 map units nearer the tree than the image centre;
                    ' with the example numbers that is 65 - 55 = 10 pixels from the tree.
                    pixel_y = Math.Cos(dt_angle_rad) * (tdistant - ((11 * map_units_factor) / zoom_rrate))
                    iconn_one.X = actual_x + ((pixel_x) * -1)
                    iconn_one.Y = actual_y + (pixel_y)

                    '///// two
                    dt_angle_rad = azi_in_rad - Math.PI
                    ' The two base corners use the same base angle turned 3 degrees each way. Each
                    ' is recomputed from azi_in_rad because dt_angle_rad was left holding the apex
                    ' angle.
                    dt_angle_rad = dt_angle_rad - (3 * Math.PI / 180)
                    If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + (Math.PI * 2)
                    If mapsett_rot_flag Then
                        dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * (Math.PI / 180))
                        If dt_angle_rad >= dt_angle_rad + (Math.PI * 2) Then dt_angle_rad = dt_angle_rad - (Math.PI * 2)
                    End If

                    ' Base corners sit 3.3 map units inside tdistant, 48.5 pixels in the example,
                    ' so the triangle is a narrow pointer running from near the image toward the
                    ' tree.
                    pixel_x = Math.Sin(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
                    pixel_y = Math.Cos(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
                    iconn_two.X = actual_x + ((pixel_x) * -1)
                    iconn_two.Y = actual_y + (pixel_y)

                    '////// three
                    dt_angle_rad = azi_in_rad - Math.PI
                    dt_angle_rad = dt_angle_rad + (3 * Math.PI / 180)
                    If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + (Math.PI * 2)
                    If mapsett_rot_flag Then
                        dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * (Math.PI / 180))
                        If dt_angle_rad >= dt_angle_rad + (Math.PI * 2) Then dt_angle_rad = dt_angle_rad - (Math.PI * 2)
                    End If

                    pixel_x = Math.Sin(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
                    pixel_y = Math.Cos(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
                    iconn_three.X = actual_x + ((pixel_x) * -1)
                    iconn_three.Y = actual_y + (pixel_y)

                    Dim sun_iconn(2) As Point
                    sun_iconn(0) = iconn_one
                    sun_iconn(1) = iconn_two
                    sun_iconn(2) = iconn_three

                    ' Filling before outlining keeps the orange border visible over the yellow
                    ' fill.
                    m_gra.FillPolygon(Brushes.Yellow, sun_iconn)
                    m_gra.DrawPolygon(Pens.Orange, sun_iconn)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same geometry as dsp_sun_iconn_org, but it ignores show_sun_symbol and the minimum-size
    ''' check, drawing whenever ss_image exists.
    ''' </summary>
    Private Sub dsp_sun_iconn(ByVal tree_x As Double, ByVal tree_y As Double)
        Call calc_altyt(time_is_local, cmin, cday, cmonth)
        xx1 = (tree_x - view_xx) / zoom_rrate
        yy1 = (tree_y * -1 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff

        If xx1 > mpb.Width Then Exit Sub
        If xx1 < 0 Then Exit Sub
        If yy1 > mpb.Height Then Exit Sub
        If yy1 < 0 Then Exit Sub

        actual_x = CInt(xx1)
        actual_y = CInt(yy1)

        '// Rotated around tree screen centre
        dt_angle_rad = azi_in_rad - Math.PI
        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + (Math.PI * 2)
        If mapsett_rot_flag Then
            dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * (Math.PI / 180))
            If dt_angle_rad >= dt_angle_rad + (Math.PI * 2) Then dt_angle_rad = dt_angle_rad - (Math.PI * 2)
        End If

        Dim tdistant As Double

        tdistant = (13 * map_units_factor) / zoom_rrate

        Dim sunSize As Single
        If ss_image IsNot Nothing Then
            ' No lower bound here, so at coarse zoom the image can shrink to a few pixels or less.
            sunSize = ss_image.Width / 33 * map_units_factor / zoom_rrate

            '//Get the sun symbols coordinates for the image symbol
            pixel_x = Math.Sin(dt_angle_rad) * tdistant
            pixel_y = Math.Cos(dt_angle_rad) * tdistant
            x1 = actual_x + ((pixel_x) * -1) - (sunSize / 2)
            y1 = actual_y + (pixel_y) - (sunSize / 2)

            m_gra.DrawImage(ss_image, x1, y1, sunSize, sunSize)

            Dim iconn_one As Point
            Dim iconn_two As Point
            Dim iconn_three As Point

            '///// one

            pixel_x = Math.Sin(dt_angle_rad) * (tdistant - ((11 * map_units_factor) / zoom_rrate))
            pixel_y = Math.Cos(dt_angle_rad) * (tdistant - ((11 * map_units_factor) / zoom_rrate))
            iconn_one.X = actual_x + ((pixel_x) * -1)
            iconn_one.Y = actual_y + (pixel_y)

            '///// two
            dt_angle_rad = azi_in_rad - Math.PI
            dt_angle_rad = dt_angle_rad - (3 * Math.PI / 180)
            If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + (Math.PI * 2)
            If mapsett_rot_flag Then
                dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * (Math.PI / 180))
                If dt_angle_rad >= dt_angle_rad + (Math.PI * 2) Then dt_angle_rad = dt_angle_rad - (Math.PI * 2)
            End If

            pixel_x = Math.Sin(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
            pixel_y = Math.Cos(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
            iconn_two.X = actual_x + ((pixel_x) * -1)
            iconn_two.Y = actual_y + (pixel_y)

            '////// three
            dt_angle_rad = azi_in_rad - Math.PI
            dt_angle_rad = dt_angle_rad + (3 * Math.PI / 180)
            If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + (Math.PI * 2)
            If mapsett_rot_flag Then
                dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * (Math.PI / 180))
                If dt_angle_rad >= dt_angle_rad + (Math.PI * 2) Then dt_angle_rad = dt_angle_rad - (Math.PI * 2)
            End If

            pixel_x = Math.Sin(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
            pixel_y = Math.Cos(dt_angle_rad) * (tdistant - ((3.3 * map_units_factor) / zoom_rrate))
            iconn_three.X = actual_x + ((pixel_x) * -1)
            iconn_three.Y = actual_y + (pixel_y)

            Dim sun_iconn(2) As Point
            sun_iconn(0) = iconn_one
            sun_iconn(1) = iconn_two
            sun_iconn(2) = iconn_three

            m_gra.FillPolygon(Brushes.Yellow, sun_iconn)
            m_gra.DrawPolygon(Pens.Orange, sun_iconn)
        End If
    End Sub

    Private Sub dsp_box_sun_icon(ByVal tree_x As Double, ByVal tree_y As Double)
    End Sub

    ''' <summary>
    ''' Sets tree_centre_on_screen(tada) when any point in xyz_array lies within a margin of the
    ''' screen bounds. The points are whatever update_fields_userdata leaves in xyz_array and
    ''' xyz_count.
    ''' </summary>
    Private Sub update_tree_proximityy(ByVal tada As Integer)
        Dim fifty_klmms As Integer = (50 * map_units_factor)
        Dim ars As Short
        ' Trees with a rebuild index of 0 or more get a doubled margin, 100 map units instead of
        ' 50.
        If true_rebuild_indexx(tada) >= 0 Or trace_rebuild_index(tada) >= 0 Then fifty_klmms = (100 * map_units_factor)

        ' Clearing first means every early exit below leaves the tree marked as not near the
        ' screen.
        tree_centre_on_screen(tada) = False '// Ready the tree screen proximity
        Call update_fields_userdata(tada, 1, False)
        ' With no points the tree stays marked off screen.
        If xyz_count = 0 Then Exit Sub
        ' A single point is tested with four reject checks; with factor 10 the margin is 500, so x
        ' at left_scrn - 499 still passes.
        If xyz_count = 1 Then
            If xyz_array(0, 0) + fifty_klmms < left_scrn Then Exit Sub

            If xyz_array(0, 0) - fifty_klmms > rght_scrn Then Exit Sub

            If xyz_array(1, 0) + fifty_klmms < top_scrn Then Exit Sub

            If xyz_array(1, 0) - fifty_klmms > bot_scrn Then Exit Sub
            tree_centre_on_screen(tada) = True '// Set the tree screen proximity
            Exit Sub
        End If

        ' With several points, the first one inside the widened box marks the tree and stops the
        ' scan.
        For ars = 0 To xyz_count - 1
            If xyz_array(0, ars) + fifty_klmms > left_scrn AndAlso xyz_array(0, ars) - fifty_klmms < rght_scrn AndAlso xyz_array(1, ars) + fifty_klmms > top_scrn AndAlso xyz_array(1, ars) - fifty_klmms < bot_scrn Then
                tree_centre_on_screen(tada) = True '// Set the tree screen proximity
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' Bounding-box overlap test of the house extents against the screen widened by 50 map units on
    ''' every side.
    ''' </summary>
    Private Function is_house_on_screen(ByVal indy As Integer) As Boolean
        Dim fifty_klmms As Integer = (50 * map_units_factor)

        ' Each check rejects only when the whole box lies beyond one edge, so partial overlap
        ' returns True.
        If houses_lowest_x(indy) - fifty_klmms > rght_scrn Then Return False ' completely right of right-of-screen
        If houses_highest_x(indy) + fifty_klmms < left_scrn Then Return False ' completely left of left-of-screen
        If houses_lowest_y(indy) - fifty_klmms > bot_scrn Then Return False ' completely above top-of-screen
        If houses_highest_y(indy) + fifty_klmms < top_scrn Then Return False ' completely below bottom-of-screen

        Return True
    End Function

    ''' <summary>
    ''' tx and ty are offset by the tree's stored limits to form its shadow extent, with no extra
    ''' margin.
    ''' </summary>
    Private Function is_tree_shadow_on_screenn(ByVal tx As Double, ByVal ty As Double, ByVal indy As Integer) As Boolean
        ' The left limit is compared with the right screen edge: if even the leftmost part is past
        ' it, the shadow cannot be visible.
        If tx + tree_limitar_left(indy) > rght_scrn Then Return False ' completely right of right-of-screen
        If tx + tree_limita_right(indy) < left_scrn Then Return False ' completely left of left-of-screen
        If ty + tree_limita_bott(indy) > bot_scrn Then Return False ' completely above top-of-screen
        If ty + tree_limita_top(indy) < top_scrn Then Return False ' completely below bottom-of-screen
        Return True
    End Function

    ''' <summary>
    ''' Draws a point marker with a text label. The selected point gets a thicker orange ring unless
    ''' animation is running.
    ''' </summary>
    Private Sub draw_an_PT(ByVal jeka As Integer, ByVal doing_anim_mode As Boolean)
        'icon size....
        Dim txt_sz As Single = 0.5

        ' Same map-to-screen transform as the sun routines; off-screen points are skipped.
        xx1 = (pt_pozz(0, jeka) - view_xx) / zoom_rrate
        yy1 = ((pt_pozz(1, jeka) * -1) - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        If xx1 > mpb.Width Then Exit Sub
        If xx1 < 0 Then Exit Sub
        If yy1 > mpb.Height Then Exit Sub
        If yy1 < 0 Then Exit Sub


        sx1 = xx1
        sy1 = yy1

        gp_pen.Width = 1
        ' Default colours come from Clayer_systcoll entries 2 and 3, stored as ARGB integers.
        gp_brush.Color = Color.FromArgb(CInt(Clayer_systcoll(2)))
        gp_pen.Color = Color.FromArgb(CInt(Clayer_systcoll(3)))

        ' The highlight overrides those colours only for pt_current.
        If pt_current = jeka And ((doing_anim_mode) = False) Then
            gp_pen.Width = 3
            gp_pen.Color = Color.DarkOrange
            gp_brush.Color = Color.Orange
        End If

        ' Inner dot of radius 4, filled and outlined in black.
        nw1 = 4

        nx1 = sx1 - nw1
        ny1 = sy1 - nw1
        m_gra.FillEllipse(gp_brush, nx1, ny1, nw1 * 2, nw1 * 2)
        m_gra.DrawEllipse(Pens.Black, nx1, ny1, nw1 * 2, nw1 * 2)

        ' Outer ring of radius 12 drawn with gp_pen, so its width and colour follow the selection
        ' state.
        nw1 = 12

        nx1 = sx1 - nw1
        ny1 = sy1 - nw1
        m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)


        ' Label size scales with zoom and is clamped to 9–20 pixels. Factor 10 at zoom 1 gives 5,
        ' raised to 9; at zoom 0.2 it gives 25, cut to 20.
        txt_sz = txt_sz * map_units_factor / zoom_rrate


        tp = Trim(pt_namea(jeka))

        If txt_sz < 9 Then
            txt_sz = 9
            If pb_txta IsNot Nothing Then pb_txta.Dispose()
            pb_txta = New System.Drawing.Font("Microsoft Sans Serif", txt_sz, System.Drawing.GraphicsUnit.Pixel)
            sizeoftext = TextRenderer.MeasureText(tp, pb_txta)
        End If
        If txt_sz > 20 Then txt_sz = 20


        If txt_sz = 0 Then Exit Sub

        ' pb_txta is a shared field, so the previous font is disposed before a new one replaces
        ' it.
        If pb_txta IsNot Nothing Then pb_txta.Dispose()
        pb_txta = New System.Drawing.Font("Microsoft Sans Serif", txt_sz, System.Drawing.GraphicsUnit.Pixel)

        sizeoftext = TextRenderer.MeasureText(tp, pb_txta)

        ' The label box starts 5 pixels right of and below the point. It is sized by
        ' TextRenderer.MeasureText, then filled white and outlined black behind the text.
        nx1 = sx1 + 5
        ny1 = sy1 + 5

        text_op_rect = New Rectangle(nx1, ny1, sizeoftext.Width, sizeoftext.Height)


        m_gra.FillRectangle(System.Drawing.Brushes.White, text_op_rect)
        m_gra.DrawRectangle(System.Drawing.Pens.Black, text_op_rect)


        m_gra.DrawString(tp, pb_txta, System.Drawing.Brushes.Black, nx1, ny1)

    End Sub

End Class
End Namespace
