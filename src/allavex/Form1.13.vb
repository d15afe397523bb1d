' Draws the map's decorations onto the shared m_gra surface: a tinted overlay for the current
' area, a title box with date, position, scale bar and north image, a sun-direction box, user
' circles, radial measuring rings and tree shadow polygons. Small helpers copy c_bit onto it, set
' the entity pen colour, format yes/no text, log to a text box and pick the largest canopy extent.
' Most methods share and overwrite the same pens, brushes, gp_rect, xx1/yy1 and tp, so callers
' must set pen colour, width and dash style before drawing. World points go to the screen as (x -
' view_xx) / zoom_rrate + screen_width_halff, with y negated first.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports system.Drawing.Drawing2D
Imports System.Math

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub dspar_end()

    End Sub

    ''' <summary>
    ''' P_bit is recoloured in place, so each call needs a freshly loaded mask. A second
    ''' pass over the same bitmap would find no opaque white left.
    ''' </summary>
    Private Sub draw_overlay_image()

        Dim dp_rect, sp_rect As Rectangle

        ' sx2 ends as the number of opaque-white mask pixels that were tinted.
        sx2 = 0
        gp_colour = Color.Yellow
        rr = gp_colour.R
        gg = gp_colour.G
        bb = gp_colour.B
        ' The yellow is rebuilt with alpha 150 so the map beneath shows through the overlay.
        gp_colour = Color.FromArgb(150, rr, gg, bb)
        For y1 As Integer = 0 To P_bit.Height - 1

            For s As Integer = 0 To P_bit.Width - 1

                ' ToArgb of -1 is opaque white, with all four channels at 255.
                If P_bit.GetPixel(s, y1).ToArgb = -1 Then
                    P_bit.setpixel(s, y1, gp_colour)
                    sx2 = sx2 + 1
                Else
                    ' Every other pixel is set to white and then keyed out by MakeTransparent, so
                    ' only the tinted pixels are drawn.
                    P_bit.SetPixel(s, y1, Color.White)
                End If
            Next s
        Next y1
        P_bit.MakeTransparent(Color.White)

        sp_rect = New Rectangle(0, 0, P_bit.Width, P_bit.Height)

        ' Size example: a 200-pixel-wide mask with map_units_factor 10 and zoom_rrate 2 gives 200
        ' * 10 / 10 / 2 = 100 screen pixels.
        dp_rect.Width = P_bit.Width * map_units_factor / 10 / zoom_rrate
        dp_rect.Height = P_bit.Height * map_units_factor / 10 / zoom_rrate
        ' The area centre goes to screen coordinates with y negated, and the next steps move it
        ' back by half the rectangle so the mask is centred on it.
        xx1 = (areas_centar(0, areas_current) - view_xx) / zoom_rrate
        yy1 = (areas_centar(1, areas_current) * -1 - view_yy) / zoom_rrate
        sx1 = xx1 + screen_width_halff
        sy1 = yy1 + screen_height_halff
        sx1 = sx1 - dp_rect.Width / 2
        sy1 = sy1 - dp_rect.Height / 2

        dp_rect.X = sx1
        dp_rect.Y = sy1
        ' The mask is drawn flipped top to bottom, which matches the negated y: its top-left corner
        ' goes to the bottom-left of dp_rect. Mono's RotateFlip leaves a drawn-on bitmap unturned.
        m_gra.DrawImage(P_bit, {New Point(dp_rect.Left, dp_rect.Bottom), New Point(dp_rect.Right, dp_rect.Bottom), dp_rect.Location}, sp_rect, GraphicsUnit.Pixel)

    End Sub
    ''' <summary>
    ''' Draws the outer border and the 200-pixel title box, with heading, time, date, latitude and
    ''' longitude, optional scale bar, north image and name text, only when show_title is set.
    ''' </summary>
    Private Sub do_title_border_ashadd()

        Dim xx As Integer
        If show_title Then

            gp_pen.Width = 1
            gp_pen.Color = Color.Black
            m_gra.DrawLine(gp_pen, 0, 0, mpb.Width, 0)
            m_gra.DrawLine(gp_pen, 0, 0, 0, mpb.Height)
            m_gra.DrawLine(gp_pen, mpb.Width - 1, 0, mpb.Width - 1, mpb.Height)
            m_gra.DrawLine(gp_pen, 0, mpb.Height - 1, mpb.Width - 1, mpb.Height - 1)

            xx = 200
            gp_pen.Width = 1

            gp_rect.Y = 0
            gp_rect.X = 0
            gp_rect.Width = xx
            gp_rect.Height = 84
            ' Without the scale bar the box shrinks from 84 to 55 pixels high, since the bar sits
            ' at y = 78.
            If Not show_scalebar Then gp_rect.Height = 55
            cell_bg_col.Color = Color.White
            m_gra.FillRectangle(cell_bg_col, gp_rect)
            gp_pen.Color = Color.Black
            m_gra.DrawRectangle(gp_pen, gp_rect)
            cell_txt_col.Color = Color.Black
            gp_brush.Color = Color.Black
            ' The title text holds time, day, month and year on one line, then latitude marked N
            ' and the absolute longitude followed by the term chosen from its sign.
            tp = sort_time(cmin) + "  " + day_term(cday + 1) + " " + months(cmonth) + " " + cyeara.ToString + nl
            tp = tp + get_degrees(lat_in_rad) + " N      " + get_degrees(Abs(long_in_rad)) + get_longitude_term(long_in_rad)

            gp_rect.Y = 6
            gp_rect.X = 0
            gp_rect.Width = 150
            gp_rect.Height = 12
            ' The previous font is disposed before each new Font, so its handle is released.
            If pb_txta IsNot Nothing Then pb_txta.Dispose()
            pb_txta = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

            m_gra.DrawString("Tree Shadow Plot", pb_txta, Brushes.Black, gp_rect, format_centre)

            gp_rect.Y = 25
            gp_rect.X = 0
            gp_rect.Height = 25
            pb_txta.Dispose()
            pb_txta = New Font("Microsoft Sans Serif", 8)
            m_gra.DrawString(tp, pb_txta, Brushes.Black, gp_rect, format_centre)

            ' Rates 10, 5 and 1 are tried in turn. do_scale_bar returns False when one step of a
            ' rate is wider than the 150-pixel limit, so the next smaller rate is tried.
            If show_scalebar Then
                If Not do_scale_bar(xx, 10) Then
                    If Not do_scale_bar(xx, 5) Then
                        do_scale_bar(xx, 1)
                    End If
                End If
            End If
            If Not mapsett_rot_flag Then
                Using nsew_img As Image = My.Resources.nsew
                    m_gra.DrawImage(nsew_img, 147, 3, 50, 50)
                End Using
            Else

                ' When the map is rotated, the three corners of the 50-pixel north image, at
                ' offsets (0,0), (50,0) and (0,50) around its centre 25,25, are passed through
                ' mod_rot_xy. Each result is read from xx1/yy1 and placed at the image origin
                ' (147,3), and DrawImage maps these points to the image's top-left, top-right and
                ' bottom-left.
                Dim np1, np2, np3 As Point
                Dim z1, z2 As Double
                Dim f_array(2) As Point

                z1 = 25
                z2 = 25
                mod_rot_xy(mapsett_rot_angla, z1, z2, 0, 0)

                np1 = New Point(xx1 + 147, yy1 + 3)

                mod_rot_xy(mapsett_rot_angla, z1, z2, 50, 0)
                np2 = New Point(xx1 + 147, yy1 + 3)

                mod_rot_xy(mapsett_rot_angla, z1, z2, 0, 50)
                np3 = New Point(xx1 + 147, yy1 + 3)

                f_array(0) = np1
                f_array(1) = np2
                f_array(2) = np3
                Using nsew_img As Image = My.Resources.nsew
                    m_gra.DrawImage(nsew_img, f_array)
                End Using

            End If


            ' The name text is placed 75 pixels in from the right edge.
            gp_brush.Color = Color.Gray
            m_gra.DrawString("AllaVexow", pb_txt_n8, gp_brush, mpb.Width - 75, 1)

        End If

    End Sub

    ''' <summary>
    ''' Draws an 84-pixel box at the bottom-left with a light grid. It places the sun image on a
    ''' circle around the centre and draws an orange triangle pointing away from it.
    ''' </summary>
    Private Sub do_title_sun_box()

        Dim np1, np2, np3 As Point

        If show_SUNtitle Then
            gp_pen.Color = Color.Black
            gp_pen.Width = 1
            gp_rect.Height = 84
            gp_rect.Y = mpb.Height - gp_rect.Height
            gp_rect.X = 0
            gp_rect.Width = 84
            m_gra.FillRectangle(Brushes.White, gp_rect)
            m_gra.DrawRectangle(Pens.Black, gp_rect)

            ' The box centre is kept in actual_x/actual_y for all placements below.
            actual_x = gp_rect.Width / 2
            actual_y = gp_rect.Y + gp_rect.Height / 2
            m_gra.DrawLine(Pens.LightGray, actual_x, gp_rect.Y, actual_x, gp_rect.Y + gp_rect.Height)
            m_gra.DrawLine(Pens.LightGray, 0, actual_y, gp_rect.X + gp_rect.Width, actual_y)
            m_gra.DrawLine(Pens.LightGray, 0, gp_rect.Y, gp_rect.X + gp_rect.Width, gp_rect.Y + gp_rect.Height)
            m_gra.DrawLine(Pens.LightGray, gp_rect.X + gp_rect.Width, gp_rect.Y, 0, gp_rect.Y + gp_rect.Height)

            calc_altyt(time_is_local, cmin, cday, cmonth)
            ' The angle is the azimuth from calc_altyt minus PI, wrapped into 0 to 2 PI, and the
            ' map rotation in degrees is added in radians when the map is rotated.
            dt_angle_rad = azi_in_rad - PI
            If dt_angle_rad < 0 Then
                dt_angle_rad = dt_angle_rad + PI * 2 'Zero to 360
            End If
            If mapsett_rot_flag Then
                dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * Math.PI / 180)
                If dt_angle_rad >= dt_angle_rad + (2 * Math.PI) Then dt_angle_rad = dt_angle_rad - (2 * Math.PI)
            End If
            ' The sun image goes 26 pixels from the centre, with x taken from -sin and y from
            ' +cos. At angle 0 it lands straight below the centre, then is shifted by 16 so the
            ' 32-pixel image is centred.
            pixel_x = Sin(dt_angle_rad) * 26
            pixel_y = Cos(dt_angle_rad) * 26
            x1 = actual_x + (pixel_x * -1) - 16
            y1 = actual_y + pixel_y - 16
            If ss_image IsNot Nothing Then m_gra.DrawImage(ss_image, x1, y1, 32, 32)


            ' The triangle tip uses radius -36, which puts it on the side opposite the sun. At
            ' angle 0 it is 36 pixels above the centre.
            pixel_x = Sin(dt_angle_rad) * -36
            pixel_y = Cos(dt_angle_rad) * -36
            np1 = New Point(actual_x + (pixel_x * -1), actual_y + pixel_y)

            ' The two base corners sit 11 pixels out, at 20 degrees either side of the sun
            ' direction, so the triangle points away from the sun.
            dt_angle_rad = azi_in_rad - PI
            dt_angle_rad = dt_angle_rad - 0.3490658503988659 '- 20 degrees

            If dt_angle_rad < 0 Then
                dt_angle_rad = dt_angle_rad + PI * 2 'Zero to 360
            End If
            If mapsett_rot_flag Then
                dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * Math.PI / 180)
                If dt_angle_rad >= dt_angle_rad + (2 * Math.PI) Then dt_angle_rad = dt_angle_rad - (2 * Math.PI)
            End If
            pixel_x = Sin(dt_angle_rad) * 11
            pixel_y = Cos(dt_angle_rad) * 11
            np2 = New Point(actual_x + (pixel_x * -1), actual_y + pixel_y)

            dt_angle_rad = azi_in_rad - PI
            dt_angle_rad = dt_angle_rad + 0.3490658503988659 '+ 20 degrees
            If dt_angle_rad < 0 Then
                dt_angle_rad = dt_angle_rad + PI * 2 'Zero to 360
            End If
            If mapsett_rot_flag Then
                dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * Math.PI / 180)
                If dt_angle_rad >= dt_angle_rad + (2 * Math.PI) Then dt_angle_rad = dt_angle_rad - (2 * Math.PI)
            End If
            pixel_x = Sin(dt_angle_rad) * 11
            pixel_y = Cos(dt_angle_rad) * 11
            np3 = New Point(actual_x + (pixel_x * -1), actual_y + pixel_y)

            Dim tri_array(2) As Point
            tri_array(0) = np1
            tri_array(1) = np2
            tri_array(2) = np3
            m_gra.FillPolygon(Brushes.DarkOrange, tri_array)
            m_gra.DrawPolygon(Pens.Red, tri_array)
            ' The border is redrawn last so the sun image and triangle do not cover it.
            m_gra.DrawRectangle(Pens.Black, gp_rect)

        End If

    End Sub

    ''' <summary>
    ''' Draws the scale bar in the title box for one rate and returns False only when one step of
    ''' that rate is wider than 150 pixels.
    ''' </summary>
    Private Function do_scale_bar(ByVal box_wid As Integer, ByVal rate As Integer) As Boolean
        Dim uqlevel, zd1, uzd0, uzd1 As Integer
        Dim zcntr1 As Short
        On Error GoTo bum_test_exit

        ' nw1 is the screen width of one step of `rate`. Example: rate 10, map_units_factor 10 and
        ' zoom_rrate 2 give 50 pixels.
        xx2 = rate * map_units_factor

        xx2 = xx2 / zoom_rrate
        nw1 = xx2

        zd1 = 150
        ' The step count fits the bar into 150 pixels. Counts above 3 are rounded down to a
        ' multiple of 3, so 150 / 20 = 7 becomes 6, while 50-pixel steps give 3.
        uqlevel = Int(zd1 / nw1)
        If uqlevel > 3 Then uqlevel = Int(uqlevel / 3) * 3
        If uqlevel < 1 Then Return False
        zcntr1 = 0
        ' The bar is centred in the box. With box width 200, 3 steps of 50 pixels give uzd0 = 100
        ' - 75 = 25.
        uzd0 = box_wid / 2 - (nw1 * uqlevel / 2) + 0
        uzd1 = 78

        gp_brush.Color = Color.Black
        m_gra.DrawLine(gp_pen, uzd0, uzd1, uzd0 + nw1 * uqlevel, uzd1)
        m_gra.DrawString("0", pb_txt_n8, gp_brush, uzd0 - 6, uzd1 - 18)
        m_gra.DrawLine(gp_pen, uzd0, uzd1 - 5, uzd0, uzd1)
        ' Half-step ticks are added only when a step is wider than 12 pixels.
        If nw1 > 12 Then m_gra.DrawLine(gp_pen, uzd0 + (nw1 / 2), uzd1 - 3, uzd0 + (nw1 / 2), uzd1)

        For q1 As Integer = 1 To uqlevel - 1
            If nw1 > 5 Then
                m_gra.DrawLine(gp_pen, uzd0 + (nw1 * q1), uzd1 - 5, uzd0 + (nw1 * q1), uzd1)
                If nw1 > 12 Then m_gra.DrawLine(gp_pen, uzd0 + (nw1 * q1) + (nw1 / 2), uzd1 - 3, uzd0 + (nw1 * q1) + (nw1 / 2), uzd1)
                If nw1 > 16 Then
                    ' Steps over 16 pixels are labelled at every tick. Steps of 9 to 16 pixels are
                    ' labelled only when zcntr1 is 2, which is at q1 = 3, 6, 9 and so on.
                    m_gra.DrawString(q1 * rate, pb_txt_n8, gp_brush, uzd0 + (nw1 * q1) - 6, uzd1 - 18)
                ElseIf nw1 > 8 Then
                    If zcntr1 = 2 Then m_gra.DrawString(q1 * rate, pb_txt_n8, gp_brush, uzd0 + (nw1 * q1) - 6, uzd1 - 18)
                End If
            End If
            zcntr1 = zcntr1 + 1
            If zcntr1 > 2 Then zcntr1 = 0
        Next q1

        m_gra.DrawLine(gp_pen, uzd0 + (nw1 * uqlevel), uzd1 - 5, uzd0 + (nw1 * uqlevel), uzd1)
        tp = Val(uqlevel * rate).ToString + "m"

        ' The end label such as "30m" is moved left 10 pixels for each length threshold it passes
        ' (4, 6 and 8 characters), so longer text stays near the box edge.
        uzd0 = uzd0 + (nw1 * uqlevel) - 6
        If Len(tp) > 4 Then uzd0 = uzd0 - 10
        If Len(tp) > 6 Then uzd0 = uzd0 - 10
        If Len(tp) > 8 Then uzd0 = uzd0 - 10
        m_gra.DrawString(tp, pb_txt_n8, gp_brush, uzd0, uzd1 - 18)
        Return True

bum_test_exit:
        Return True
    End Function

    ''' <summary>
    ''' Draws user circle fig only when it has a non-zero diameter and is picked, in dashed dark
    ''' magenta with a small marker ring of 0.4 units.
    ''' </summary>
    Private Sub do_user_circle(ByVal fig As Short)

        If Not (ucircle_diam(fig) = 0) And ucircle_pickedd(fig) Then
            gp_pen.Color = Color.DarkMagenta
            gp_brush.Color = Color.DarkMagenta
            gp_pen.Width = 1
            gp_pen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
            draw_circleer(False, -1, 0, ucircle_x(fig), ucircle_y(fig) * -1, 0, 0.4 * map_units_factor)
            ' The label "C<n>:   <diameter>" is drawn only when the value draw_circleer returns
            ' for the full circle is above 8.
            If draw_circleer(False, 0, 0, ucircle_x(fig), ucircle_y(fig) * -1, 0, ucircle_diam(fig) * map_units_factor) > 8 Then
                draw_text("C" & (fig + 1) & ":   " & ucircle_diam(fig), pb_txt8, ucircle_x(fig), ucircle_y(fig) * -1)
            End If
            ' The dash style is set back to solid so later drawing with the shared pen is not
            ' dashed.
            gp_pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
        End If

    End Sub
    Private Sub do_radial_measure_gfx(ByVal gpint As Integer)

        Dim sk4 As Integer

        ' The vertex is converted to screen coordinates only to test visibility, and nothing is
        ' drawn when it lies outside the picture box.
        xx1 = xyz_array(0, gpint) : yy1 = xyz_array(1, gpint) * -1
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        If xx1 > mpb.Width Then
            Exit Sub
        ElseIf xx1 < 0 Then
            Exit Sub
        ElseIf yy1 > mpb.Height Then
            Exit Sub
        ElseIf yy1 < 0 Then
            Exit Sub
        End If

        xx2 = 40 * map_units_factor
        xx2 = xx2 / zoom_rrate
        ' If 40 m come to under 20 px the rings would crowd, so nothing is drawn.
        If xx2 < 20 Then Exit Sub

        gp_pen.Color = Color.Red
        gp_pen.Width = 1
        gp_pen.DashStyle = Drawing.Drawing2D.DashStyle.Dash


        ' Twenty rings are drawn at 1 to 20 units. Each fifth ring (5, 10, 15, 20) is solid red
        ' and labelled on both sides, and the others are dashed plum.
        sk4 = 1
        Dim sk5 As Integer = 0
        Do
            gp_pen.Color = Color.Plum
            gp_pen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
            sk5 = sk5 + 1
            If sk5 = 5 Then
                sk5 = 0
                gp_pen.Color = Color.Red
                gp_pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                px2 = sk4 * map_units_factor
                draw_text(sk4 & "m", pb_txt_n8, xyz_array(0, gpint) + px2, xyz_array(1, gpint) * -1)
                draw_text(sk4 & "m", pb_txt_n8, xyz_array(0, gpint) - px2, xyz_array(1, gpint) * -1)

            End If

            draw_circle_nostore(False, xyz_array(0, gpint), xyz_array(1, gpint) * -1, sk4 * map_units_factor)
            sk4 = sk4 + 1
        Loop Until sk4 = 21
        px2 = 20 * map_units_factor
        ' The pen is still solid red from ring 20 when the two 20-unit horizontal lines are drawn.
        draw_line_nostore(gp_pen, xyz_array(0, gpint), xyz_array(1, gpint) * -1, xyz_array(0, gpint) + px2, xyz_array(1, gpint) * -1)
        draw_line_nostore(gp_pen, xyz_array(0, gpint), xyz_array(1, gpint) * -1, xyz_array(0, gpint) - px2, xyz_array(1, gpint) * -1)

    End Sub
    ''' <summary>
    ''' Draws a 0.4-unit dark magenta marker for each of the two extra user circles whose status
    ''' flag is set.
    ''' </summary>
    Private Sub do_user_xcircles()
        If uxcircle_stat(0) Then


            gp_pen.Color = Color.DarkMagenta
            gp_pen.Width = 1
            draw_circleer(False, -1, 0, uxcircle_x(0), uxcircle_y(0) * -1, 0, 0.4 * map_units_factor)

        End If
        If uxcircle_stat(1) Then
            gp_pen.Color = Color.DarkMagenta
            gp_pen.Width = 1
            draw_circleer(False, -1, 0, uxcircle_x(1), uxcircle_y(1) * -1, 0, 0.4 * map_units_factor)
        End If

    End Sub

    Private Sub draw_true_line_closed_shadoww(ByVal tindy As Integer)

        ' A negative start index means no shadow points are stored for tindy.
        If true_rebuild_indexx(tindy) < 0 Then Exit Sub

        xya_plot_array_count = 0
        chk_array("xya_redim", true_rebuild_count(tindy), -1, True)

        ' The stored points for tindy are copied into xya_plot_array with the first field zeroed,
        ' and the shadow is drawn once with no offset.
        For sk As Integer = true_rebuild_indexx(tindy) To true_rebuild_indexx(tindy) + true_rebuild_count(tindy) - 1

            xya_plot_array(0, xya_plot_array_count) = 0
            xya_plot_array(1, xya_plot_array_count) = true_shad_xy_drawstakk(0, sk)
            xya_plot_array(2, xya_plot_array_count) = true_shad_xy_drawstakk(1, sk)
            xya_plot_array_count = xya_plot_array_count + 1

        Next sk

        draw_true_shadow_array(tindy, 0, xya_plot_array_count, 0, 0, show_true_shadd_hatch, False, False)


    End Sub
    ''' <summary>
    ''' Builds the same point list as the closed version, then draws it once for each tree vertex,
    ''' offset by that vertex, when is_tree_shadow_on_screenn reports it visible.
    ''' </summary>
    Private Sub draw_true_shadoww(ByVal tindy As Integer)

        If true_rebuild_indexx(tindy) < 0 Then Exit Sub

        xya_plot_array_count = 0
        chk_array("xya_redim", true_rebuild_count(tindy), -1, True)
        For sk As Integer = true_rebuild_indexx(tindy) To true_rebuild_indexx(tindy) + true_rebuild_count(tindy) - 1
            xya_plot_array(0, xya_plot_array_count) = 0
            xya_plot_array(1, xya_plot_array_count) = true_shad_xy_drawstakk(0, sk)
            xya_plot_array(2, xya_plot_array_count) = true_shad_xy_drawstakk(1, sk)
            xya_plot_array_count = xya_plot_array_count + 1
        Next sk

        For sk As Integer = 0 To xyz_count - 1

            If is_tree_shadow_on_screenn(xyz_array(0, sk), xyz_array(1, sk), tindy) = True Then
                draw_true_shadow_array(tindy, 0, xya_plot_array_count, xyz_array(0, sk), xyz_array(1, sk), show_true_shadd_hatch, False, False)
            End If

        Next sk

        ' For the current entity, current_vertex is reset to 0 when it is out of range. The shadow
        ' index and that vertex's position are recorded for the hatched current-shadow drawing.
        If current_index = tindy Then
            If current_vertex < 0 Then current_vertex = 0
            If current_vertex >= xyz_count Then current_vertex = 0
            doing_a_current_hatched_true_shadoww = tindy
            doing_a_current_shadow_x = xyz_array(0, current_vertex)
            doing_a_current_shadow_y = xyz_array(1, current_vertex)
        End If

    End Sub
    Private Sub copy_cbit_to_mbit(ByVal do_tranparent_white As Boolean)
        On Error GoTo bum_test_exit

        ' Nothing is copied unless m_bit, m_gra and c_bit all exist, and any drawing error jumps
        ' to the end.
        If m_bit Is Nothing Then Exit Sub
        If m_gra Is Nothing Then Exit Sub
        If c_bit Is Nothing Then Exit Sub

        ' With the flag set, c_bit is drawn through a colour key whose low and high bounds are
        ' both FromArgb(0, 255, 255, 255), so pixels in that key range are skipped.
        If do_tranparent_white Then
            Dim dp_rect As Rectangle
            dp_rect = New Rectangle(0, 0, c_bit.Width, c_bit.Height)
            Dim ia As New ImageAttributes
            ia.SetColorKey(Color.FromArgb(0, 255, 255, 255), Color.FromArgb(0, 255, 255, 255))
            m_gra.DrawImage(c_bit, dp_rect, 0, 0, c_bit.Width, c_bit.Height, GraphicsUnit.Pixel, ia)
        Else
            m_gra.DrawImage(c_bit, 0, 0)
        End If
bum_test_exit:

    End Sub


    Private Sub set_bst()

        ' def_zonee is clamped to 0..2 before set_dstt, so -1 becomes 0 and 5 becomes 2.
        If def_zonee < 0 Then def_zonee = 0
        If def_zonee > 2 Then def_zonee = 2
        set_dstt(def_zonee, cyeara)


    End Sub

    ''' <summary>
    ''' Only 1 gives "Polygon", and every other value gives "Point".
    ''' </summary>
    Private Function target_state(ByVal gig As Short) As String
        If gig = 1 Then
            Return "Polygon"
        Else
            Return "Point"
        End If

    End Function

    ''' <summary>
    ''' Returns "Yes" only for 0, the reverse of the usual truth test.
    ''' </summary>
    Private Function zero_yes(ByVal gig As Short) As String
        If gig = 0 Then
            Return "Yes"
        Else
            Return "No"
        End If

    End Function

    Private Function true_yes(ByVal gig As Boolean) As String
        If gig Then
            Return "Yes"
        Else
            Return "No"
        End If

    End Function

    ''' <summary>
    ''' Clearing ignores tex, and otherwise tex is appended with a trailing nl.
    ''' </summary>
    Private Sub txt_wind(ByVal clearit As Boolean, ByVal tex As String)

        If clearit Then
            opu_tb.Text = ""
        Else
            opu_tb.Text = opu_tb.Text & tex & nl
        End If

    End Sub

    ''' <summary>
    ''' Without the map colour, the pen takes the ARGB value of the entity's layer from
    ''' nlayers_prgcol via liplayy, and unpackar_resource runs when lipodizz is not negative. With
    ''' the map colour, every entity gets map_colourr.
    ''' </summary>
    Friend Sub set_entity_color(ByVal gp_mg As Integer)

        If Not use_map_colour Then

            dspar_pen.Color = Color.FromArgb(nlayers_prgcol(liplayy(gp_mg)))

            If lipodizz(gp_mg) >= 0 Then unpackar_resource(True, lipodizz(gp_mg))

        Else

            dspar_pen.Color = Color.FromArgb(map_colourr)


        End If

    End Sub

    ''' <summary>
    ''' Marks a screen point with a 16-pixel red circle and a 20-pixel crosshair, leaving the shared
    ''' pen red at width 1.
    ''' </summary>
    Private Sub dsp_picked_location(ByVal exa As Integer, ByVal eya As Integer)

        gp_pen.Color = Color.Red
        gp_pen.Width = 2
        m_gra.DrawEllipse(gp_pen, exa - 8, eya - 8, 16, 16)
        gp_pen.Width = 1
        m_gra.DrawLine(gp_pen, exa - 10, eya, exa + 10, eya)
        m_gra.DrawLine(gp_pen, exa, eya - 10, exa, eya + 10)

    End Sub
    Friend Function get_bigg_cany(ByVal upplow_index As Integer, ByVal doing_upper As Boolean) As Single

        Dim window_z1, window_z2, window_z3, window_z4 As Single

        If Not doing_upper Then
            window_z1 = tree_data_north_lower(upplow_index) * map_units_factor
            window_z2 = tree_data_south_lower(upplow_index) * map_units_factor
            window_z3 = tree_data_east_lower(upplow_index) * map_units_factor
            window_z4 = tree_data_west_lower(upplow_index) * map_units_factor
        Else
            window_z1 = tree_data_north_upperr(upplow_index) * map_units_factor
            window_z2 = tree_data_south_upper(upplow_index) * map_units_factor
            window_z3 = tree_data_east_upper(upplow_index) * map_units_factor
            window_z4 = tree_data_west_upper(upplow_index) * map_units_factor
        End If
        ' Returns the largest of the four scaled values. North 2, south 3, east 1 and west 2.5
        ' with map_units_factor 10 give 30.
        If window_z2 > window_z1 Then window_z1 = window_z2
        If window_z3 > window_z1 Then window_z1 = window_z3
        If window_z4 > window_z1 Then window_z1 = window_z4

        Return window_z1

    End Function

End Class
End Namespace
