' Draws the plan's overlays onto the shared graphics object m_gra: area outlines and labels, tree
' centre markers, and each tree's shadow outline with its measurements. Every routine maps world
' coordinates to the screen by subtracting window_x or window_y and multiplying by bit_zoom.
' Results pass through form-level scratch fields such as actual_x, x1 to y2, cas1_short and
' stringSize, so each drawing step overwrites what the previous step left there. get_shad_len
' needs calc_alt to set alt_in_rad and azi_in_rad, and get_csp_mod to fill pixel_x and pixel_y,
' before it reads those values.
Imports System.Drawing.Drawing2D
Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws all tot_areas areas, five corners each. Areas with status 1 get a closed polygon, a
    ''' centred name and a height label. Any other area is drawn as a single red marker at corner 0
    ''' with its text beside it.
    ''' </summary>
    Private Sub dsp_area()

        ' With no areas the routine returns before touching any scratch field.
        If tot_areas = 0 Then Exit Sub
        Dim point_1 As Point
        Dim point_2 As Point
        Dim point_3 As Point
        Dim point_4 As Point
        Dim point_5 As Point
        ' Row 0 holds the screen x and row 1 the screen y of the five corners, so the label and
        ' bounding-box passes below can reuse them.
        Dim ActualSingle(1, 4) As Single


        ' Area indexes are zero-based while current_area is one-based, which is why each selection
        ' test compares against current_area - 1.
        For loop3_short = 0 To CShort(tot_areas - 1) '' loops for every area
            If areas_stat(loop3_short) = 1 Then '' checking if the area is active
                ' Corner markers on active areas are 14 pixels across, so each cross arm reaches
                ' 14/2 + 3 = 10 pixels from the corner.
                cas1_short = 14
                '' doing area corner calculations
                For loop1_short = 0 To 4
                    ' Example: a corner at world x 150 with window_x 100 and bit_zoom 2 lands at
                    ' screen x 100.
                    actual_x = CInt((areas_poz(loop3_short, loop1_short, 0) - window_x) * bit_zoom)
                    actual_y = CInt((areas_poz(loop3_short, loop1_short, 1) - window_y) * bit_zoom)

                    ' Only the selected area gets corner crosses and circles; the crosses are
                    ' further limited to when locked is False.
                    If current_area - 1 = loop3_short Then ''setting any changes to points of the current area

                        If locked = False Then
                            'X gridline
                            x1 = actual_x
                            y1 = actual_y - (cas1_short / 2 + 3)
                            x2 = actual_x
                            y2 = actual_y + (cas1_short / 2 + 3)
                            m_gra.DrawLine(Pens.Blue, x1, y1, x2, y2)
                            'Y gridline
                            x1 = actual_x - (cas1_short / 2 + 3)
                            y1 = actual_y
                            x2 = actual_x + (cas1_short / 2 + 3)
                            y2 = actual_y
                            m_gra.DrawLine(Pens.Blue, x1, y1, x2, y2)
                        End If

                        'drawing circles
                        x1 = CSng(actual_x - cas1_short / 2)
                        ' Moving the ellipse's top-left corner back by half the diameter centres
                        ' the circle on the corner point.
                        y1 = CSng(actual_y - cas1_short / 2)
                        m_gra.DrawEllipse(Pens.Blue, x1, y1, CSng(cas1_short), CSng(cas1_short))
                    End If

                    ActualSingle(0, loop1_short) = actual_x
                    ActualSingle(1, loop1_short) = actual_y
                Next

                '' updating points for making the polygon
                point_1.X = CInt((areas_poz(loop3_short, 0, 0) - window_x) * bit_zoom)
                point_1.Y = CInt((areas_poz(loop3_short, 0, 1) - window_y) * bit_zoom)

                point_2.X = CInt((areas_poz(loop3_short, 1, 0) - window_x) * bit_zoom)
                point_2.Y = CInt((areas_poz(loop3_short, 1, 1) - window_y) * bit_zoom)

                point_3.X = CInt((areas_poz(loop3_short, 2, 0) - window_x) * bit_zoom)
                point_3.Y = CInt((areas_poz(loop3_short, 2, 1) - window_y) * bit_zoom)

                point_4.X = CInt((areas_poz(loop3_short, 3, 0) - window_x) * bit_zoom)
                point_4.Y = CInt((areas_poz(loop3_short, 3, 1) - window_y) * bit_zoom)

                point_5.X = CInt((areas_poz(loop3_short, 4, 0) - window_x) * bit_zoom)
                point_5.Y = CInt((areas_poz(loop3_short, 4, 1) - window_y) * bit_zoom)

                '' making a polygon for the area
                Dim curvePoints() As Point = {point_1, point_2, point_3, point_4, point_5}
                ' Legal areas get a blue outline plus a translucent fill; other areas get only the
                ' bold_red outline.
                If areas_legal(loop3_short) = True Then
                    m_gra.DrawPolygon(Pens.Blue, curvePoints)
                    rr = colour_area.R
                    gg = colour_area.G
                    bb = colour_area.B
                    ' area_opacity becomes the alpha channel, from 0 (invisible) to 255 (opaque);
                    ' Color.FromArgb throws on values outside 0 to 255.
                    gp_colour = Color.FromArgb(CInt(area_opacity), CInt(rr), CInt(gg), CInt(bb))
                    ' gp_brush is shared, so its colour is set again for every filled area.
                    gp_brush.Color = gp_colour
                    m_gra.FillPolygon(gp_brush, curvePoints)
                Else
                    m_gra.DrawPolygon(bold_red, curvePoints)

                End If

                'doing area corner
                For loop1_short = 0 To 4


                    ' Corner letters sit 9 pixels right of and below their corner.
                    x1 = ActualSingle(0, loop1_short) + 9
                    y1 = ActualSingle(1, loop1_short) + 9


                    If current_area - 1 = loop3_short Then
                        ' displaying the points
                        loop2_short = CShort(65 + loop1_short)
                        If back_text = True Then
                            ' When back_text is on, a white rectangle the size of the measured
                            ' text is painted first so the letter stays readable over the fill.
                            stringSize = m_gra.MeasureString(Chr(loop2_short), pb_txt)
                            x2 = stringSize.Width
                            y2 = stringSize.Height
                            m_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
                        End If
                        m_gra.DrawString(Chr(loop2_short), pb_txt, Brushes.Blue, x1, y1)
                    End If

                Next

                ' Finds the bounding box of the five screen corners: x1,y1 keep the minimum and
                ' x2,y2 the maximum, both seeded from corner 0.
                x1 = ActualSingle(0, 0)
                y1 = ActualSingle(1, 0)
                x2 = ActualSingle(0, 0)
                y2 = ActualSingle(1, 0)

                For loop1_short = 1 To 4
                    If ActualSingle(0, loop1_short) < x1 Then
                        x1 = ActualSingle(0, loop1_short)
                    End If

                    If ActualSingle(0, loop1_short) > x2 Then
                        x2 = ActualSingle(0, loop1_short)
                    End If

                    If ActualSingle(1, loop1_short) < y1 Then
                        y1 = ActualSingle(1, loop1_short)
                    End If

                    If ActualSingle(1, loop1_short) > y2 Then
                        y2 = ActualSingle(1, loop1_short)
                    End If

                Next

                ' displaying name and height label
                stringSize = m_gra.MeasureString(areas_name(loop3_short), pb_txt)
                ' Moves to the box centre and then back by half the text size to centre the name.
                ' Example: a box from x 100 to 200 with text 40 wide starts the text at 130.
                x1 += (x2 - x1) / 2
                y1 += (y2 - y1) / 2
                x2 = stringSize.Width
                y2 = stringSize.Height
                x1 -= x2 / 2
                y1 -= y2 / 2

                If back_text = True Then
                    m_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
                End If
                If current_area - 1 = loop3_short Then
                    m_gra.DrawString(areas_name(loop3_short), pb_txt_bold, Brushes.Blue, x1, y1)
                Else
                    m_gra.DrawString(areas_name(loop3_short), pb_txt, Brushes.Blue, x1, y1)
                End If

                ' The height line sits a fixed 12 pixels below the top of the name; this offset
                ' does not come from the measured text height.
                y1 += 12
                If back_text = True Then
                    ' The stored height is divided by 1000 and given an "m" suffix, so 2500 shows
                    ' as "2.5m".
                    stringSize = m_gra.MeasureString(areas_height(loop3_short) / 1000 & "m", pb_txt)
                    ' The white background here is 5 pixels wider than the text.
                    x2 = stringSize.Width + 5
                    y2 = stringSize.Height
                    m_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
                End If
                If current_area - 1 = loop3_short Then
                    m_gra.DrawString(areas_height(loop3_short) / 1000 & "m", pb_txt_bold, Brushes.Blue, x1, y1)
                Else
                    m_gra.DrawString(areas_height(loop3_short) / 1000 & "m", pb_txt, Brushes.Blue, x1, y1)
                End If

            Else 'displaying for collapsed areas
                ' Inactive areas are shown only at corner 0; the other four corners are not drawn.
                actual_x = CInt((areas_poz(loop3_short, 0, 0) - window_x) * bit_zoom)
                actual_y = CInt((areas_poz(loop3_short, 0, 1) - window_y) * bit_zoom)


                ' The marker is 8 pixels across, or 14 when the area is selected, giving cross
                ' arms of 7 or 10 pixels.
                cas1_short = 8
                If current_area - 1 = loop3_short Then
                    cas1_short = 14
                End If

                If locked = False Then
                    'drawing x grid and y grid
                    'X gridline
                    x1 = actual_x
                    y1 = actual_y - (cas1_short / 2 + 3)
                    x2 = actual_x
                    y2 = actual_y + (cas1_short / 2 + 3)
                    m_gra.DrawLine(Pens.Red, x1, y1, x2, y2)

                    'Y gridline
                    x1 = actual_x - (cas1_short / 2 + 3)
                    y1 = actual_y
                    x2 = actual_x + (cas1_short / 2 + 3)
                    y2 = actual_y
                    m_gra.DrawLine(Pens.Red, x1, y1, x2, y2)
                End If

                'drawing circles
                x1 = CSng(actual_x - cas1_short / 2)
                y1 = CSng(actual_y - cas1_short / 2)
                m_gra.DrawEllipse(Pens.Red, x1, y1, CSng(cas1_short), CSng(cas1_short))

                x1 = actual_x + 6
                y1 = actual_y + 6

                '' displaying area info
                If back_text = True Then
                    stringSize = m_gra.MeasureString(areas_name(loop3_short), pb_txt)
                    x2 = stringSize.Width
                    y2 = stringSize.Height
                    m_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
                End If
                m_gra.DrawString(areas_name(loop3_short), pb_txt, Brushes.Red, x1, y1)
                x1 = actual_x + 6
                y1 = actual_y + 6 + 12
                If back_text = True Then
                    stringSize = m_gra.MeasureString(areas_height(loop3_short) / 1000 & "m", pb_txt)
                    x2 = stringSize.Width
                    y2 = stringSize.Height
                    m_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
                End If
                m_gra.DrawString(areas_height(loop3_short) / 1000 & "m", pb_txt, Brushes.Red, x1, y1)

            End If

        Next loop3_short

    End Sub
    Private Sub centre_point()

    End Sub
    ''' <summary>
    ''' Scrolls so the current tree's world position becomes the scroll bars' value, then redraws
    ''' once. ScrollBar.Value throws if a position lies outside the bar's Minimum to Maximum range.
    ''' </summary>
    Private Sub centre_tree()
        ' dsp_flag stays False while both bars change and is set to True before the single
        ' dsp_scrn call.
        dsp_flag = False

        ' centring window
        vb_hsb.Value = trees_xpos(current_tree)
        vb_vsb.Value = trees_ypos(current_tree)
        dsp_flag = True
        dsp_scrn()

    End Sub
    Private Sub zoom_point()
        bit_zoom = 2

        centre_point()

    End Sub
    ''' <summary>
    ''' Takes the pixel distance from the current tree's centre to one area corner and multiplies it
    ''' by picked_mm_per_pix. With no As clause, the result is returned as Object.
    ''' </summary>
    Private Function calc_area_distance(ByVal area_num As Byte, ByVal area_corner As Byte)
        '' returns distance of the area corner from the tree

        calc_area_distance = _
        get_distance(trees_xpos(current_tree), trees_ypos(current_tree), _
        areas_poz(area_num, area_corner, 0), areas_poz(area_num, area_corner, 1)) * _
        picked_mm_per_pix

    End Function

    ''' <summary>
    ''' Fixes the zoom factor at 2 screen pixels per world unit, then centres on the current tree.
    ''' </summary>
    Private Sub zoom_tree()

        bit_zoom = 2

        centre_tree()

    End Sub
    ''' <summary>
    ''' Draws one tree's centre. The current tree, when not locked, gets a cross with 14-pixel arms;
    ''' other trees get a 2-pixel dot. All trees get a 20-pixel circle, bold for the current tree,
    ''' and a name tag if show_tag is on.
    ''' </summary>
    Private Sub dsp_tree_cen(ByVal tnum As Byte)   '' centre points
        cas1_short = 20
        actual_x = CInt((trees_xpos(tnum) - window_x) * bit_zoom)
        actual_y = CInt((trees_ypos(tnum) - window_y) * bit_zoom)

        If locked = False And current_tree = tnum Then
            'drawing x grid and y grid

            'X gridline
            x1 = actual_x
            y1 = actual_y - 14
            x2 = actual_x
            y2 = actual_y + 14
            m_gra.DrawLine(Pens.Brown, x1, y1, x2, y2)

            'Y gridline
            x1 = actual_x - 14
            y1 = actual_y
            x2 = actual_x + 14
            y2 = actual_y
            m_gra.DrawLine(Pens.Brown, x1, y1, x2, y2)

        Else
            m_gra.DrawEllipse(bold_brown, actual_x - 1, actual_y - 1, 2, 2)
        End If

        'drawing circles
        actual_x = CInt(actual_x - cas1_short / 2)
        actual_y = CInt(actual_y - cas1_short / 2)
        If current_tree = tnum Then
            m_gra.DrawEllipse(bold_brown, actual_x, actual_y, CInt(cas1_short), CInt(cas1_short))
        Else
            m_gra.DrawEllipse(Pens.Brown, actual_x, actual_y, CInt(cas1_short), CInt(cas1_short))
        End If

        If show_tag = True Then
            x1 = actual_x + 20
            y1 = actual_y + 20
            If back_text = True Then
                stringSize = m_gra.MeasureString(trees_name(tnum), pb_txt2)
                x2 = stringSize.Width
                y2 = stringSize.Height
                m_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
            End If
            m_gra.DrawString(trees_name(tnum), pb_txt2, Brushes.Black, x1, y1)
        End If

    End Sub
    ''' <summary>
    ''' Computes the tree's shadow length for the given time and date and, when the display flags
    ''' allow, draws the shadow outline, axis lines, sun points and length labels. Results come back
    ''' through shadow_max_length and shadow_st_length.
    ''' </summary>
    Private Sub get_shad_len(ByVal tnum As Byte, ByVal ztime As Short, ByVal zday As Byte, ByVal zmonth As Byte, ByVal deed As Boolean)

        '' length is calculated by drawing lines from the trunk center  by 1 mm to the outer shadow boundary
        'initializing shadow maximum length
        shadow_max_length = 0
        shadow_st_length = 0
        calc_alt(False, ztime, zday, zmonth)

        ' At a sun altitude of about 6 degrees (0.1047 rad) or lower, nothing is computed, which
        ' also keeps the tangent below from producing very long shadows.
        If alt_in_rad <= 0.10471976F Then Exit Sub

        ' The shadow points away from the sun, so π is subtracted from the azimuth and the result
        ' wrapped into 0 to 2π. Example: an azimuth of 240° gives 60°.
        dt_angle_rad = azi_in_rad - Math.PI
        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + 2 * Math.PI
        actual_x = CInt((trees_xpos(tnum) - window_x) * bit_zoom)
        actual_y = CInt((trees_ypos(tnum) - window_y) * bit_zoom)

        ' Shadow length equals height divided by tan(altitude); at 45° the shadow is as long as
        ' the height.
        shad_thgt = CSng(t_hgt_dim / Math.Tan(alt_in_rad))
        shad_shgt = CSng(c_hgt_dim / Math.Tan(alt_in_rad))

        ' Sine feeds x and cosine feeds y, so the angle is measured from up-screen toward +x. At
        ' 90° the whole offset lies along x.
        tree_top_act_x = CSng(Math.Sin(dt_angle_rad) * shad_thgt)
        tree_top_act_y = CSng(Math.Cos(dt_angle_rad) * shad_thgt)

        tree_stop_act_x = CSng(Math.Sin(dt_angle_rad) * shad_shgt)
        tree_stop_act_y = CSng(Math.Cos(dt_angle_rad) * shad_shgt)

        Dim sx, sy As Single
        Dim mx, my As Single
        Dim x3, y3 As Single
        Dim val_l As Single
        Dim top As Byte

        val_l = 0

        ''' This runs twice - most definitely not a loop since we're dealing with 2 vectors
        ' 0 for the stem, 1 for the top of the tree
        For top = 0 To 1

            ' Pass 1 offsets the outline by the t_hgt_dim shadow and pass 0 by the c_hgt_dim
            ' shadow.
            If top = 1 Then
                sx = tree_top_act_x
                sy = tree_top_act_y
            Else
                sx = tree_stop_act_x
                sy = tree_stop_act_y
            End If

            ' Screen y grows downward, so y offsets are subtracted; gfx_zoom scales the offsets
            ' down for the screen.
            mx = actual_x + sx / gfx_zoom
            my = actual_y - sy / gfx_zoom

            ' Step 359 is loaded first so the outline's first segment starts at the last boundary
            ' point, which closes the ring.
            get_csp_mod(359, top, tnum)


            cas_x_single = CSng(mx + pixel_x / gfx_zoom)
            cas_y_single = CSng(my - pixel_y / gfx_zoom)

            'Looping through 360 degrees

            For loop1_short = 0 To 359

                ' get_csp_mod sets pixel_x and pixel_y for this step; every read below depends on
                ' that call.
                get_csp_mod(loop1_short, top, tnum)

                ' The outline is drawn only when dimensions, shadow and deed are all on and
                ' target_hght_stat is not zero.
                If dimensions And shadow And deed And (target_hght_stat <> 0) Then
                    'GRAPHICS: a Blue line
                    ' FROM:
                    x1 = cas_x_single
                    y1 = cas_y_single
                    ' TO:
                    x2 = CSng(mx + pixel_x / gfx_zoom)
                    y2 = CSng(my - pixel_y / gfx_zoom)
                    m_gra.DrawLine(Pens.Blue, x1, y1, x2, y2)
                    cas_x_single = x2
                    cas_y_single = y2
                End If

                'Calculating length of shadow vector from center of trunk to shadow boundary
                cas1_single = CSng(Math.Abs(sx + pixel_x))
                cas2_single = CSng(Math.Abs(sy + pixel_y))
                cas2_single = CSng((cas1_single ^ 2 + cas2_single ^ 2) ^ 0.5)

                ' val_l keeps the largest distance across both passes. x3 and y3 copy the screen
                ' point last set in the drawing branch, which is the only branch that uses them.
                If val_l < cas2_single Then
                    val_l = cas2_single
                    x3 = x2
                    y3 = y2
                End If

            Next loop1_short
            '--- END of width line loop ---

            '' drawing vectors for length and width
            If dimensions And shadow And deed And (target_hght_stat <> 0) Then

                ' Draws two lines across each outline, from step 0 to 180 and from step 270 to 90.
                get_csp_mod(0, top, tnum)
                x1 = CSng(mx + pixel_x / gfx_zoom)
                y1 = CSng(my - pixel_y / gfx_zoom)

                get_csp_mod(180, top, tnum)
                x2 = CSng(mx + pixel_x / gfx_zoom)
                y2 = CSng(my - pixel_y / gfx_zoom)

                m_gra.DrawLine(Pens.Blue, x1, y1, x2, y2)

                get_csp_mod(270, top, tnum)
                x1 = CSng(mx + pixel_x / gfx_zoom)
                y1 = CSng(my - pixel_y / gfx_zoom)

                get_csp_mod(90, top, tnum)
                x2 = CSng(mx + pixel_x / gfx_zoom)
                y2 = CSng(my - pixel_y / gfx_zoom)

                m_gra.DrawLine(Pens.Blue, x1, y1, x2, y2)

            End If
        Next top
        '--- End vector loop ---

        'Assigning values to public variables
        shadow_max_length = val_l
        ' shadow_st_length is the t_hgt_dim shadow alone. Example: 10000 at 45° gives 10000, shown
        ' as "10m".
        cas1_single = CSng(Math.Abs(tree_top_act_x))
        cas2_single = CSng(Math.Abs(tree_top_act_y))
        shadow_st_length = CSng((cas1_single ^ 2 + cas2_single ^ 2) ^ 0.5)
        ' Drawing sun's rays

        If dimensions And shadow And deed And (target_hght_stat <> 0) Then


            ' sx and sy are reused as the screen tip of the c_hgt_dim shadow, which anchors both
            ' sun points.
            sx = actual_x + tree_stop_act_x / gfx_zoom
            sy = actual_y - tree_stop_act_y / gfx_zoom
            x1 = sx + sun_left_x / gfx_zoom
            y1 = sy - sun_left_y / gfx_zoom
            m_gra.FillEllipse(Brushes.Gold, x1 - 4, y1 - 4, 8, 8)

            ' Example: 12340 is rounded to 12.34 and shown as "12.34m".
            tp = CStr(Math.Round(sun_left / 1000, 2)) & "m"
            If back_text = True Then
                stringSize = m_gra.MeasureString(tp, pb_txt)
                m_gra.FillRectangle(Brushes.White, x1 + 5, y1 + 5, stringSize.Width, stringSize.Height)
            End If
            m_gra.DrawString(tp, pb_txt, Brushes.Black, x1 + 5, y1 + 5)

            x2 = sx + sun_right_x / gfx_zoom
            y2 = sy - sun_right_y / gfx_zoom
            m_gra.FillEllipse(Brushes.Gold, x2 - 4, y2 - 4, 8, 8)

            tp = CStr(Math.Round(sun_right / 1000, 2)) & "m"
            If back_text = True Then
                stringSize = m_gra.MeasureString(tp, pb_txt)
                m_gra.FillRectangle(Brushes.White, x2 + 5, y2 + 5, stringSize.Width, stringSize.Height)
            End If
            m_gra.DrawString(tp, pb_txt, Brushes.Black, x2 + 5, y2 + 5)

            ' The gold dot marks the farthest boundary point found, labelled with
            ' shadow_max_length.
            m_gra.FillEllipse(Brushes.Gold, x3 - 4, y3 - 4, 8, 8)
            tp = CStr(Math.Round(shadow_max_length / 1000, 2)) & "m"
            If back_text = True Then
                stringSize = m_gra.MeasureString(tp, pb_txt)
                m_gra.FillRectangle(Brushes.White, x3, y3, stringSize.Width, stringSize.Height)
            End If
            m_gra.DrawString(tp, pb_txt, Brushes.Black, x3, y3)

            ' A gold line runs from the trunk to the tip of the t_hgt_dim shadow, labelled and
            ' circled at that tip.
            x1 = actual_x
            y1 = actual_y
            x2 = actual_x + tree_top_act_x / gfx_zoom
            y2 = actual_y - tree_top_act_y / gfx_zoom
            m_gra.DrawLine(Pens.Gold, x1, y1, x2, y2)
            tp = CStr(Math.Round(shadow_st_length / 1000, 2)) & "m"
            If back_text = True Then
                stringSize = m_gra.MeasureString(tp, pb_txt)
                m_gra.FillRectangle(Brushes.White, x2, y2, stringSize.Width, stringSize.Height)
            End If
            m_gra.DrawString(tp, pb_txt, Brushes.Black, x2, y2)
            m_gra.DrawEllipse(Pens.Gold, x2 - 4, y2 - 4, 8, 8)

            ' The hollow circle marks the tip of the c_hgt_dim shadow.
            x2 = actual_x + tree_stop_act_x / gfx_zoom
            y2 = actual_y - tree_stop_act_y / gfx_zoom
            m_gra.DrawEllipse(Pens.Gold, x2 - 4, y2 - 4, 8, 8)
        End If

    End Sub
End Class
End Namespace
