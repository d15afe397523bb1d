' Draws overlays on the shared m_gra surface: a title block with a scale bar, a compass image, a
' sun-direction marker and a sun-path clock around a tree. calc_shad_width finds how far an
' ellipse reaches on each side of a given angle. These methods pass results through form-level
' fields, not return values. calc_shad_width writes the sun_right and sun_left fields, and the
' drawing methods read azi_in_rad and alt_in_rad after calling calc_alt. Scratch fields such as
' x1, y1, x2, y2, tp and loop1_short are shared, so each method overwrites whatever another left
' there. A locked compass is placed using title_w and title_h, so dsp_title must run first for it
' to line up.
Option Strict Off
Option Explicit On


Imports System.Math


Namespace shadow_2005
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Samples one quarter of an ellipse whose radii come from sprd_dim, once for the right side
    ''' and once for the left. For each point it keeps the largest absolute value of distance times
    ''' the sine of an offset angle. The results go into sun_right, sun_left and the matching angle
    ''' and x/y fields; nothing is returned.
    ''' </summary>
    Private Sub calc_shad_width(ByVal dw_angle As Single)

        ' A single 2π is added, so the angle is only brought into range if it is above -2π.
        If dw_angle < 0 Then
            dw_angle += 2 * PI
        End If
        ' Picks a quadrant row from 0 to 3, for example 1.0 rad / 1.5708 = 0.64, giving row 0, and
        ' -π/2 + 2π = 4.712, giving row 3. An angle of exactly 2π would give 4, so it is clamped
        ' to 3.
        cas1_short = Int(dw_angle / (PI * 0.5))
        If cas1_short > 3 Then
            cas1_short = 3
        End If

        ' Row layout per quadrant: columns 0 and 1 are the start angles for the right and left
        ' sweeps, 2 and 3 are base offsets built from dw_angle, and 4 and 5 are added before Abs.
        ' Columns 6 to 9 pick which sprd_dim entries scale y and x in each sweep.
        cont_array(0, 0) = 3 * PI * 0.5
        cont_array(0, 1) = PI * 0.5
        cont_array(0, 2) = 0 + dw_angle
        cont_array(0, 3) = -PI + dw_angle
        cont_array(0, 4) = -PI * 0.5
        cont_array(0, 5) = -PI * 0.5
        cont_array(0, 6) = sprd_dim(0, 0)
        cont_array(0, 7) = sprd_dim(0, 3)
        cont_array(0, 8) = sprd_dim(0, 1)
        cont_array(0, 9) = sprd_dim(0, 2)

        cont_array(1, 0) = 0
        cont_array(1, 1) = PI
        cont_array(1, 2) = PI * 0.5 + dw_angle
        cont_array(1, 3) = PI - dw_angle
        cont_array(1, 4) = 0
        cont_array(1, 5) = -PI * 0.5
        cont_array(1, 6) = sprd_dim(0, 0)
        cont_array(1, 7) = sprd_dim(0, 2)
        cont_array(1, 8) = sprd_dim(0, 1)
        cont_array(1, 9) = sprd_dim(0, 3)

        cont_array(2, 0) = PI * 0.5
        cont_array(2, 1) = 3 * PI * 0.5
        cont_array(2, 2) = dw_angle - PI
        cont_array(2, 3) = 3 * PI * 0.5 - dw_angle
        cont_array(2, 4) = -PI * 0.5
        cont_array(2, 5) = 0
        cont_array(2, 6) = sprd_dim(0, 1)
        cont_array(2, 7) = sprd_dim(0, 2)
        cont_array(2, 8) = sprd_dim(0, 0)
        cont_array(2, 9) = sprd_dim(0, 3)

        cont_array(3, 0) = PI
        cont_array(3, 1) = 0
        cont_array(3, 2) = dw_angle - 3 * PI * 0.5
        cont_array(3, 3) = 2 * PI - dw_angle
        cont_array(3, 4) = 0
        cont_array(3, 5) = -PI * 0.5
        cont_array(3, 6) = sprd_dim(0, 1)
        cont_array(3, 7) = sprd_dim(0, 3)
        cont_array(3, 8) = sprd_dim(0, 0)
        cont_array(3, 9) = sprd_dim(0, 2)

        sun_right = 0
        sun_left = 0

        ' 0.017453292 is π/180, so the sweep runs from 1° to 89° past the start angle and skips
        ' both quadrant edges.
        For loop1_short = 1 To 89
            cas2_single = cont_array(cas1_short, 0) + loop1_short * 0.017453292F
            y1 = Cos(cas2_single) * cont_array(cas1_short, 6)
            x1 = Sin(cas2_single) * cont_array(cas1_short, 7)
            ' cas1_single is the point's distance from the centre and cas3_single its angle from
            ' the x axis. The sine of the offset angle turns that distance into the extent that is
            ' compared.
            cas1_single = ((Abs(x1) ^ 2 + Abs(y1) ^ 2)) ^ 0.5
            cas3_single = Atan(Abs(y1) / Abs(x1))
            cas3_single = cont_array(cas1_short, 2) + Abs(cont_array(cas1_short, 4) + cas3_single)
            cas1_single = Sin(cas3_single) * cas1_single
            If sun_right < Abs(cas1_single) Then
                sun_right = Abs(cas1_single)
                sun_right_ang = cas2_single
                sun_right_x = x1
                sun_right_y = y1
            End If
        Next


        ' Same sweep as above, using the left-side columns 1, 3, 5, 8 and 9 and filling the
        ' sun_left fields.
        For loop1_short = 1 To 89
            cas2_single = cont_array(cas1_short, 1) + loop1_short * 0.017453292F
            y1 = Cos(cas2_single) * cont_array(cas1_short, 8)
            x1 = Sin(cas2_single) * cont_array(cas1_short, 9)
            cas1_single = ((Abs(x1) ^ 2 + Abs(y1) ^ 2)) ^ 0.5
            cas3_single = Atan(Abs(y1) / Abs(x1))
            cas3_single = cont_array(cas1_short, 3) + Abs(cont_array(cas1_short, 5) + cas3_single)
            cas1_single = Sin(cas3_single) * cas1_single
            If sun_left < Abs(cas1_single) Then
                sun_left_ang = cas2_single
                sun_left = Abs(cas1_single)
                sun_left_x = x1
                sun_left_y = y1
            End If
        Next

    End Sub


    ''' <summary>
    ''' Map to pixel: subtract the window origin, then scale by bit_zoom. For example, map_x 120,
    ''' window_x 100 and bit_zoom 2 give pixel_x 40.
    ''' </summary>
    Private Sub conv_to_pix(ByVal map_x As Single, ByVal map_y As Single)
        pixel_x = (map_x - window_x) * bit_zoom
        pixel_y = (map_y - window_y) * bit_zoom
    End Sub


    ''' <summary>
    ''' Red cross with 10-pixel arms on each side of the given pixel.
    ''' </summary>
    Private Sub plot_cross(ByVal pix_x As Short, ByVal pix_y As Short)
        x1 = pix_x
        y1 = pix_y - 10
        x2 = pix_x
        y2 = pix_y + 10

        m_gra.DrawLine(Pens.Red, x1, y1, x2, y2)

        x1 = pix_x - 10
        y1 = pix_y
        x2 = pix_x + 10
        y2 = pix_y

        m_gra.DrawLine(Pens.Red, x1, y1, x2, y2)
    End Sub


    ''' <summary>
    ''' Returns the hemisphere suffix so the title can show the longitude as a positive value.
    ''' Exactly zero gives no suffix.
    ''' </summary>
    Private Function get_longitude_term() As String

        If long_in_rad < 0 Then
            get_longitude_term = " W"
        Else
            If long_in_rad = 0 Then
                get_longitude_term = ""
            Else
                get_longitude_term = " E"
            End If
        End If

    End Function


    Private Sub dsp_title()
        Dim ca As Short

        If title_win = False Then
            Exit Sub
        End If

        ' The longitude is passed through Abs, so its sign is shown only by the suffix.
        tp = "Site:  " & place & "   Latitude: " & get_degrees(lat_in_rad) & "   Longitude: " & get_degrees(Abs(long_in_rad)) & get_longitude_term()

        'set up title bars width
        stringSize = m_gra.MeasureString(tblock_head, pb_txt2_bold)
        ' The title is at least 275 px wide and widens to the wider of the heading or the site
        ' line plus 15 px of padding.
        ca = 275
        If stringSize.Width + 15 > ca Then
            ca = stringSize.Width + 15
        End If
        stringSize = m_gra.MeasureString(tp, pb_txt)
        If stringSize.Width + 15 > ca Then
            ca = stringSize.Width + 15
        End If
        title_w = ca
        ' Extra width leaves room for the compass, which dsp_compass draws inside the right edge
        ' of the block when it is locked.
        If compass_lock And compass Then
            title_w += 75
        End If
        title_h = 100

        x1 = title_x
        y1 = title_y
        x2 = title_w
        y2 = title_h
        m_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        ' In mode 10 a double red outline replaces the optional black one.
        If soperation <> 10 Then
            If show_btitle Then
                m_gra.DrawRectangle(Pens.Black, x1 + 2, y1 + 2, x2 - 5, y2 - 5)
            End If
        Else
            m_gra.DrawRectangle(Pens.Red, x1 + 1, y1 + 1, x2 - 3, y2 - 3)
            m_gra.DrawRectangle(Pens.Red, x1 + 2, y1 + 2, x2 - 5, y2 - 5)
        End If

        y1 += 5

        'draw title heading
        stringSize = m_gra.MeasureString(tblock_head, pb_txt2_bold)
        ' Centres the heading within the block and stops it going left of x = 0.
        x1 = (title_w - stringSize.Width) / 2 + title_x
        If x1 < 0 Then
            x1 = 0
        End If
        m_gra.DrawString(tblock_head, pb_txt2_bold, Brushes.Black, x1, y1)
        y1 += 7

        y1 += 14
        x1 = title_x + 10
        m_gra.DrawString(get_date_time_string(cmin, cday, cmonth, time_type), pb_txt, Brushes.Black, x1, y1)
        y1 += 14
        x1 = title_x + 10
        m_gra.DrawString(tp, pb_txt, Brushes.Black, x1, y1)

        'draw scale if possible

        y1 = title_y + title_h - 15
        x1 = title_x + 10

        m_gra.DrawString("Scale: ", pb_txt, Brushes.Black, x1, y1 - 12)

        ' x2 is pixels per metre and y2 is how many metres fit in 170 px. For example, gfx_zoom 20
        ' gives 50 px/m and y2 = 3.4. If less than one metre fits, no bar is drawn.
        x2 = 1000 / gfx_zoom
        y2 = 170 / x2
        If y2 < 1 Then
            Exit Sub 'not much point in drawing the scale as it is rather small as it is.
        End If
        loop1_short = Int(y2)

        ' Rounds the length down: for example 170 becomes 100, 73 becomes 50, 37 becomes 30, and 6
        ' to 10 become 5. Values of 5 or less are kept.
        If loop1_short > 100 Then
            loop1_short = Int(loop1_short / 100) * 100 'force scale to round down at nice well known numbers
        Else
            If loop1_short > 50 Then
                loop1_short = Int(loop1_short / 50) * 50
            Else
                If loop1_short > 10 Then
                    loop1_short = Int(loop1_short / 10) * 10
                Else
                    If loop1_short > 5 Then
                        loop1_short = 5
                    End If
                End If
            End If
        End If

        ' Tick spacing grows with the bar length. For example, 100 m gets ticks only at 0 and 100,
        ' and 30 m gets ticks at 0, 10, 20 and 30.
        loop3_short = 1
        If loop1_short > 10 Then
            loop3_short = 5
        End If
        If loop1_short > 20 Then
            loop3_short = 10
        End If
        If loop1_short > 50 Then
            loop3_short = 50
        End If
        If loop1_short > 100 Then
            loop3_short = 100
        End If

        ' Centres the bar within a 170 px span that starts 50 px into the block.
        x1 = ((170) - (x2 * loop1_short)) / 2
        x1 = (title_x + 50) + x1
        m_gra.DrawLine(Pens.Black, x1, y1, x1 + (x2 * loop1_short), y1)
        For loop2_short = 0 To loop1_short Step loop3_short
            m_gra.DrawLine(Pens.Black, x1 + (x2 * loop2_short), y1 - 5, x1 + (x2 * loop2_short), y1)
            ' Only the last tick label gets the "m" unit.
            tp = loop2_short
            If loop2_short = loop1_short Then
                tp = tp & "m"
            End If
            m_gra.DrawString(tp, pb_txt, Brushes.Black, x1 + (x2 * loop2_short) - 5, y1 - 20)
        Next loop2_short

    End Sub


    ''' <summary>
    ''' Draws the sun image 90 px from the tree and a yellow triangle whose tip is 30 px out and
    ''' base 70 px out, so it points at the tree. azi_in_rad is read only after calc_alt has run for
    ''' the current cmin, cday and cmonth.
    ''' </summary>
    Private Sub dsp_sun_icon(ByVal tnum As Byte)
        Dim p1a As Point
        Dim p2a As Point
        Dim p3a As Point
        Dim p_list() As Point

        If show_sun = False Then
            Exit Sub
        End If

        calc_alt(False, cmin, cday, cmonth)

        actual_x = (trees_xpos(tnum) - window_x) * bit_zoom
        actual_y = (trees_ypos(tnum) - window_y) * bit_zoom

        ' Turns the azimuth half a turn and wraps it into 0 to 2π. The x offset is then negated,
        ' so this marker sits on the opposite side of the tree from the clock mark for the same
        ' azimuth.
        dt_angle_rad = (azi_in_rad - PI)
        If dt_angle_rad < 0 Then
            dt_angle_rad += (2 * PI)
        End If

        cas1_short = 90

        ' The image is drawn only when one is loaded; the triangle is drawn either way.
        If ss_image Is Nothing Then

        Else

            pixel_x = Sin(dt_angle_rad) * cas1_short
            pixel_y = Cos(dt_angle_rad) * cas1_short

            ' Subtracting half of sun_w and sun_h centres the image on the 90 px point.
            x1 = actual_x + pixel_x * -1 - sun_w / 2
            y1 = actual_y + pixel_y - sun_h / 2
            m_gra.DrawImage(ss_image, x1, y1)

        End If

        pixel_x = Sin(dt_angle_rad) * (cas1_short - 60)
        pixel_y = Cos(dt_angle_rad) * (cas1_short - 60)

        p1a.X = actual_x + pixel_x * -1
        p1a.Y = actual_y + pixel_y

        ' The two base corners sit 3° either side of the tip direction.
        dt_angle_rad = (azi_in_rad - PI)
        dt_angle_rad -= (PI / 180) * 3
        If dt_angle_rad < 0 Then
            dt_angle_rad += (2 * PI)
        End If

        pixel_x = Sin(dt_angle_rad) * (cas1_short - 20)
        pixel_y = Cos(dt_angle_rad) * (cas1_short - 20)

        p2a.X = actual_x + pixel_x * -1
        p2a.Y = actual_y + pixel_y

        dt_angle_rad = (azi_in_rad - PI)
        dt_angle_rad += (PI / 180) * 3
        If dt_angle_rad < 0 Then
            dt_angle_rad += (2 * PI)
        End If

        pixel_x = Sin(dt_angle_rad) * (cas1_short - 20)
        pixel_y = Cos(dt_angle_rad) * (cas1_short - 20)

        p3a.X = actual_x + pixel_x * -1
        p3a.Y = actual_y + pixel_y

        ReDim p_list(2)
        p_list(0) = p1a
        p_list(1) = p2a
        p_list(2) = p3a

        m_gra.FillPolygon(Brushes.Yellow, p_list)
        m_gra.DrawPolygon(Pens.Orange, p_list)

    End Sub


    ''' <summary>
    ''' Samples the sun every 5 minutes from 1:00 to 23:00. Each time the sun is more than
    ''' 0.10471976 rad (6°) up, it marks the direction on a 130 px ring around the tree.
    ''' </summary>
    Private Sub dsp_clock(ByVal tnum As Byte)
        Dim sun_rise As Boolean
        Dim sun_rise_angle As Single
        Dim tmin As Short
        Dim flop_1 As Single, flop_2 As Single
        Dim line_flop As Boolean

        If show_clock = False Then
            Exit Sub
        End If

        sun_rise = False
        sun_rise_angle = 0
        line_flop = False

        actual_x = (trees_xpos(tnum) - window_x) * bit_zoom
        actual_y = (trees_ypos(tnum) - window_y) * bit_zoom

        gp_brush.Color = colour_clock
        gp_pen.Color = colour_clock

        For tmin = 60 To 1380 Step 5
            calc_alt(False, tmin, cday, cmonth)
            If alt_in_rad > 0.10471976F Then
                dt_angle_rad = (azi_in_rad - PI)
                If dt_angle_rad < 0 Then
                    dt_angle_rad += (2 * PI)
                End If
                pixel_x = Sin(dt_angle_rad) * 130
                pixel_y = Cos(dt_angle_rad) * 130
                ' The ring point uses +x and -y, the reverse of the signs in dsp_sun_icon.
                cas_x_single = actual_x + pixel_x
                cas_y_single = actual_y + pixel_y * -1

                ' The first visible sample seeds the arc's previous point.
                If line_flop = False Then
                    flop_1 = cas_x_single
                    flop_2 = cas_y_single
                    line_flop = True
                End If

                ' Hour marks get a tick from 110 to 140 px and a 24-hour label such as 13.00 for
                ' tmin 780. Half hours get 115 to 130 px, quarters 120 to 130 px and other
                ' 5-minute steps 125 to 130 px. For example, tmin 90 is a half hour and 75 is a
                ' quarter.
                If tmin / 60 = Int(tmin / 60) Then
                    apixel_x = Sin(dt_angle_rad) * (130 + 10)
                    apixel_y = Cos(dt_angle_rad) * (130 + 10)

                    x1 = actual_x + apixel_x
                    y1 = actual_y + apixel_y * -1

                    apixel_x = Sin(dt_angle_rad) * (130 - 20)
                    apixel_y = Cos(dt_angle_rad) * (130 - 20)

                    x2 = actual_x + apixel_x
                    y2 = actual_y + apixel_y * -1

                    m_gra.DrawLine(gp_pen, x2, y2, x1, y1)

                    apixel_x = Sin(dt_angle_rad) * (130 + 23)
                    apixel_y = Cos(dt_angle_rad) * (130 + 23)

                    x2 = actual_x + apixel_x
                    y2 = actual_y + apixel_y * -1

                    m_gra.DrawString(Int(tmin / 60) & ".00", pb_txt, gp_brush, x2 - 12, y2 - 5)

                    ' "AM" is written only beside the first visible hour.
                    If sun_rise = False Then
                        apixel_x = Sin(dt_angle_rad) * (130 + 45)
                        apixel_y = Cos(dt_angle_rad) * (130 + 45)

                        x2 = actual_x + apixel_x
                        y2 = actual_y + apixel_y * -1

                        m_gra.DrawString("AM", pb_txt, gp_brush, x2 - 12, y2 - 10)
                    End If

                    ' Updated at every visible hour, so after the loop it holds the last visible
                    ' hour's direction, where "PM" is written.
                    sun_rise = True
                    sun_rise_angle = dt_angle_rad

                ElseIf tmin / 30 = Int(tmin / 30) Then
                    apixel_x = Sin(dt_angle_rad) * (130 - 15)
                    apixel_y = Cos(dt_angle_rad) * (130 - 15)
                    x2 = actual_x + apixel_x
                    y2 = actual_y + apixel_y * -1
                    m_gra.DrawLine(gp_pen, x2, y2, cas_x_single, cas_y_single)
                ElseIf tmin / 15 = Int(tmin / 15) Then
                    apixel_x = Sin(dt_angle_rad) * (130 - 10)
                    apixel_y = Cos(dt_angle_rad) * (130 - 10)
                    x2 = actual_x + apixel_x
                    y2 = actual_y + apixel_y * -1
                    m_gra.DrawLine(gp_pen, x2, y2, cas_x_single, cas_y_single)
                Else
                    apixel_x = Sin(dt_angle_rad) * (130 - 5)
                    apixel_y = Cos(dt_angle_rad) * (130 - 5)

                    x2 = actual_x + apixel_x
                    y2 = actual_y + apixel_y * -1

                    m_gra.DrawLine(gp_pen, x2, y2, cas_x_single, cas_y_single)
                    ' Only ordinary 5-minute samples join the arc and move its previous point.
                    ' Across an hour, half or quarter mark the chord runs from, for example, 9:55
                    ' to 10:05.
                    m_gra.DrawLine(gp_pen, flop_1, flop_2, cas_x_single, cas_y_single)
                    flop_1 = cas_x_single
                    flop_2 = cas_y_single
                End If
            End If
        Next tmin

        ' If no sample was above 6°, the angle is still 0 and "PM" lands straight above the tree.
        apixel_x = Sin(sun_rise_angle) * (130 + 45)
        apixel_y = Cos(sun_rise_angle) * (130 + 45)

        x2 = actual_x + apixel_x
        y2 = actual_y + apixel_y * -1

        m_gra.DrawString("PM", pb_txt, gp_brush, x2, y2 - 10)

        ' The hand is drawn from the tree out to 107 px in the current sun direction, and is left
        ' off when the sun is at or below 6°.
        calc_alt(False, cmin, cday, cmonth)
        If alt_in_rad <= 0.10471976F Then
            Exit Sub
        End If
        dt_angle_rad = (azi_in_rad - PI)
        If dt_angle_rad < 0 Then
            dt_angle_rad = dt_angle_rad + (2 * PI)
        End If
        pixel_x = Sin(dt_angle_rad) * (130 - 23)
        pixel_y = Cos(dt_angle_rad) * (130 - 23)
        x2 = actual_x + pixel_x
        y2 = actual_y + pixel_y * -1
        m_gra.DrawLine(gp_pen, x2, y2, actual_x, actual_y)
    End Sub


    ''' <summary>
    ''' Mode 7 outlines the compass area in red. A locked compass is placed inside the title block's
    ''' right edge, centred vertically, and that position is stored back into compass_x and
    ''' compass_y. An unlocked compass is drawn at its stored position.
    ''' </summary>
    Private Sub dsp_compass()
        If compass = False Then
            Exit Sub
        End If

        If soperation = 7 Then
            x1 = compass_x
            y1 = compass_y
            x2 = compass_w
            y2 = compass_h
            m_gra.DrawRectangle(Pens.Red, x1, y1, x2, y2)
        End If

        If compass_lock Then
            ' A locked compass is drawn only while the title is shown and the image is loaded.
            If title_win And nsew_image Is Nothing = False Then
                x1 = title_x + title_w - compass_w - 10
                y1 = title_y + title_h / 2 - compass_h / 2
                compass_x = x1
                compass_y = y1
                m_gra.DrawImage(nsew_image, compass_x, compass_y)
            End If
        ElseIf nsew_image Is Nothing = False Then
            m_gra.DrawImage(nsew_image, compass_x, compass_y)
        End If

    End Sub


    ''' <summary>
    ''' Sets mode 11, which dsp_title and dsp_compass do not test, then calls disable_gaff(False);
    ''' cent_view does the same with mode 8.
    ''' </summary>
    Private Sub cent_zoom()
        soperation = 11
        disable_gaff(False)
    End Sub


    Private Sub cent_view()
        soperation = 8
        disable_gaff(False)
    End Sub

End Class
End Namespace
