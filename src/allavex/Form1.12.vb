' Draws map items onto the shared graphics surface m_gra: polygon areas, house footprints and a
' positioned background bitmap, and turns negative validity codes into label text. Each routine
' maps world coordinates to pixels by subtracting view_xx or view_yy, dividing by zoom_rrate and
' adding screen_width_halff or screen_height_halff, with world Y negated so larger Y values draw
' higher up. The routines share form-level scratch fields (xx1, yy1, nx1, gp_pen, gp_brush, tp,
' pb_txta), so each one sets the pen width, colours and dash style it needs instead of relying on
' earlier values. The polygon routines store each shape's pixel bounding-box size back into
' per-item arrays, and later steps use it to size vertex handles and labels.
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws area jeka as a polygon with optional fill, hatch, vertex handles and a label. Items
    ''' that are not current or are drawn in animation mode get layer colours. The current item gets
    ''' orange and red, or green if move_area_vertice_modw is 2.
    ''' </summary>
    Private Sub draw_an_areA(ByVal jeka As Integer, _
                             ByVal do_curr_hatch As Boolean, _
                             ByVal doing_anim_mode As Boolean)

        Dim hatched As Boolean

        Dim i As Integer
        Dim somcurr_font_size As Single

        ' The pen is shared with other drawing code, so its width is reset before any outline or
        ' handle is drawn.
        gp_pen.Width = 1

        ' Alpha used for the translucent fill, taken from the layer opacity table.
        area_fill_opa = Clayer_opa(2)


        ' Highlight colours apply only to the selected area and never during animation, so
        ' animated frames look uniform.
        If areas_current = jeka And doing_anim_mode = False Then
            area_fill_col = Color.Orange
            area_line_col = Color.Red
            area_text_col = Color.DarkRed
        Else
            area_fill_col = Color.FromArgb(Clayer_systcoll(2))
            area_line_col = Color.FromArgb(Clayer_systcoll(3))
            area_text_col = Color.DarkRed
        End If


        ' One screen point per stored vertex. The array length follows areas_pozz_count, so a
        ' count of zero gives an empty array.
        Dim area_points(areas_pozz_count(jeka) - 1) As PointF



        hatched = False


        ' Converts each vertex to pixels and tracks the pixel bounding box in the same pass.
        For i = 0 To areas_pozz_count(jeka) - 1


            ' Example: world x 150, view_xx 100, zoom_rrate 2, half width 400 gives
            ' (150-100)/2+400 = 425. Y is negated first, so world y 20 with view_yy -60 and half
            ' height 300 gives (-20+60)/2+300 = 320.
            xx1 = (areas_pozz(i, 0, jeka) - view_xx) / zoom_rrate
            yy1 = (areas_pozz(i, 1, jeka) * -1 - view_yy) / zoom_rrate

            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            ' The first vertex seeds all four extremes, so the min/max comparisons that follow
            ' have a starting value.
            If i = 0 Then
                lowest_pix_xx = xx1
                highest_pix_x = xx1
                lowest_pix_y = yy1
                highest_pix_y = yy1
            Else
                If xx1 < lowest_pix_xx Then


                    lowest_pix_xx = xx1
                End If
                If yy1 < lowest_pix_y Then
                    lowest_pix_y = yy1
                End If
                If xx1 > highest_pix_x Then
                    highest_pix_x = xx1
                End If
                If yy1 > highest_pix_y Then
                    highest_pix_y = yy1
                End If
            End If


            area_points(i).X = xx1
            area_points(i).Y = yy1

        Next i

        ' Pixel width and height are stored per area. Handle drawing uses them, and the label-fit
        ' test below compares the text size against them.
        areas_pix_widdy(jeka) = highest_pix_x - lowest_pix_xx
        areas_pix_hgty(jeka) = highest_pix_y - lowest_pix_y


        ' Skips everything, label included, when the bounding box lies completely off the picture
        ' box. A box that is only partly visible is still drawn.
        If lowest_pix_xx > mpb.Width Then GoTo whole_housebad
        If highest_pix_x < 0 Then GoTo whole_housebad
        If lowest_pix_y > mpb.Height Then GoTo whole_housebad
        If highest_pix_y < 0 Then GoTo whole_housebad

        ' Vertex handles are drawn only for the selected area and not while animating.
        If doing_anim_mode = False Then
            If areas_current = jeka Then

                If areas_current = jeka Then
                    gp_brush.Color = Color.Orange
                    gp_pen.Color = Color.Red
                Else
                    gp_brush.Color = Color.FromArgb(Clayer_systcoll(3))
                    gp_pen.Color = Color.FromArgb(Clayer_systcoll(3))
                End If

                For i = 0 To areas_pozz_count(jeka) - 1


                    ' Handles are drawn only when the shape is more than 12 pixels in both
                    ' directions, so small or far-zoomed shapes are not covered by dots.
                    If areas_pix_widdy(jeka) > 12 Then
                        If areas_pix_hgty(jeka) > 12 Then


                            If areas_current <> jeka Then hatched = True
                            ' Outside vertex-edit mode (menu_yappi not 1), every vertex gets a
                            ' small filled dot with radius 4.
                            If areas_current = jeka And menu_yappi <> 1 Then hatched = True


                            If hatched = True Then
                                nw1 = 4
                                nx1 = area_points(i).X - nw1
                                ny1 = area_points(i).Y - nw1
                                m_gra.FillEllipse(gp_brush, nx1, ny1, nw1 * 2, nw1 * 2)
                                m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)
                            End If

                            ' In vertex-edit mode, every vertex gets a hollow ring with radius 6
                            ' instead of a filled dot.
                            If areas_current = jeka And menu_yappi = 1 Then

                                nw1 = 6
                                nx1 = area_points(i).X - nw1
                                ny1 = area_points(i).Y - nw1
                                m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)

                                ' The selected vertex also gets a larger dashed ring. Width and
                                ' dash are reset right after, so the rings on later vertices stay
                                ' thin and solid.
                                If areas_vertice_current = i Then
                                    nw1 = 10
                                    nx1 = area_points(i).X - nw1
                                    ny1 = area_points(i).Y - nw1
                                    gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                                    gp_pen.Width = 2
                                    m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)
                                    gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                                    gp_pen.Width = 1

                                    ' The next vertex wraps to index 0 after the last one, so the
                                    ' closing edge of the polygon also gets a midpoint marker.
                                    sx2 = i + 1
                                    If sx2 >= areas_pozz_count(jeka) Then sx2 = 0


                                    gp_brush.Color = Color.Yellow
                                    gp_pen.Color = Color.Red

                                    ' Half of the offset to the next vertex gives the edge
                                    ' midpoint. Example: (100,50) to (140,90) gives a marker
                                    ' centred at (120,70).
                                    sx1 = area_points(sx2).X - area_points(i).X
                                    sy1 = area_points(sx2).Y - area_points(i).Y

                                    sx1 = sx1 / 2
                                    sy1 = sy1 / 2


                                    ' A yellow dot with radius 6 at the edge midpoint. The brush
                                    ' and pen keep yellow and red afterwards, which does not
                                    ' matter here because later vertices in this mode draw only
                                    ' red rings.
                                    nw1 = 6
                                    nx1 = area_points(i).X + sx1 - nw1
                                    ny1 = area_points(i).Y + sy1 - nw1
                                    gp_pen.Width = 1
                                    m_gra.FillEllipse(gp_brush, nx1, ny1, nw1 * 2, nw1 * 2)
                                    m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)


                                End If


                            End If

                        End If
                    End If

                Next i

            End If
        End If

        'ATTENSTER THE AREA

        If areas_current = jeka And doing_anim_mode = False Then
            ' The selected area's outline is drawn 3 pixels wide. Other areas use 2 pixels only
            ' when target_bold_line is set, and otherwise keep the width of 1 set at the top.
            gp_pen.Width = 3
            If move_area_vertice_modw = 2 Then
                area_fill_col = Color.Green 'indicate move area
                area_line_col = Color.DarkGreen
                area_text_col = Color.DarkRed
            End If
        Else
            If target_bold_line = True Then
                gp_pen.Width = 2
            End If
        End If

        ' The default label is the stored area rounded to one decimal, e.g. 12.345 becomes
        ' "12.3m2".
        tp = CStr(Math.Round(areas_areakk(jeka) / 1, 1)) & "m2"

        '-----------------------------------------------------------------------
        'MODLEG CODE
        If areas_legall(jeka) < 0 Then

            ' A negative validity code replaces the area figure with an error message. The shape
            ' gets only a red dashed outline, and fill and hatch are skipped.
            tp = "Error: " & get_area_error_text(areas_legall(jeka))

            area_line_col = Color.Red
            area_text_col = Color.Red

            gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash

            gp_pen.Color = area_line_col

            m_gra.DrawPolygon(gp_pen, area_points)

            gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

        Else


            '-----------------------------------------------------------------------
            If show_target_hatchh = True Then
                ' The fill keeps the RGB of the chosen fill colour but swaps in the layer opacity
                ' as alpha, so the map stays visible underneath.
                gp_colour = area_fill_col

                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B

                gp_colour = Color.FromArgb(area_fill_opa, rr, gg, bb)

                gp_brush.Color = gp_colour
                m_gra.FillPolygon(gp_brush, area_points)
            End If
            gp_pen.Color = area_line_col
            ' Black dotted-diamond hatch on a transparent background, drawn over any fill to mark
            ' the shape.
            If do_curr_hatch = True Then


                gp_colour = Color.Black

                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B

                ' The previous hatch brush is disposed before it is replaced, because a new GDI+
                ' brush is made on every call.
                If hatchBrush IsNot Nothing Then hatchBrush.Dispose()
                hatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.DottedDiamond, gp_colour, Color.Transparent)

                m_gra.FillPolygon(hatchBrush, area_points)
            End If
            ' A dashed outline shows that move mode 2 is active. The solid style is restored right
            ' after, because the pen is shared.
            If move_area_vertice_modw = 2 Then
                gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            End If

            m_gra.DrawPolygon(gp_pen, area_points)
            If move_area_vertice_modw = 2 Then
                gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            End If

        End If 'MODLEG

skipp_areaa:

        If show_target_text = True Then
            ' The label is centred on the stored centre point, which is converted to pixels the
            ' same way as the vertices.
            xx1 = (areas_centar(0, jeka) - view_xx) / zoom_rrate
            yy1 = (areas_centar(1, jeka) * -1 - view_yy) / zoom_rrate

            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            nx1 = xx1 - 5
            ny1 = yy1 - 5


            gp_brush.Color = area_text_col


            xx1 = (areas_centar(0, jeka) - view_xx) / zoom_rrate
            yy1 = (areas_centar(1, jeka) * -1 - view_yy) / zoom_rrate

            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            nx1 = xx1
            ny1 = yy1


            ' Font size scales with map_units_factor and shrinks as zoom_rrate grows. Example:
            ' factor 40 and zoom 1 gives 20 pixels, while zoom 4 gives 5, which the step below
            ' raises to 9.
            somcurr_font_size = 0.5
            somcurr_font_size = somcurr_font_size * map_units_factor / zoom_rrate

            ' The label is the area name, a newline field and the size or error text. Trim removes
            ' only leading and trailing spaces.
            tp = Trim(areas_namea(jeka) & nl & tp)

            ' At the 9-pixel minimum, the text is measured. If it is wider or taller than the
            ' shape's pixel box, the size is set to 0 and no label is drawn. Sizes above the
            ' minimum are not checked against the box.
            If somcurr_font_size < 9 Then
                somcurr_font_size = 9

                If pb_txta IsNot Nothing Then pb_txta.Dispose()
                pb_txta = New Font("Microsoft Sans Serif", somcurr_font_size, GraphicsUnit.Pixel)

                sizeoftext = TextRenderer.MeasureText(tp, pb_txta)

                If areas_pix_widdy(jeka) < sizeoftext.Width Then somcurr_font_size = 0
                If areas_pix_hgty(jeka) < sizeoftext.Height Then somcurr_font_size = 0

            End If

            ' Labels are capped at 20 pixels however far the view is zoomed in.
            If somcurr_font_size > 20 Then somcurr_font_size = 20

            ' The font is rebuilt at the final size and the old one disposed, so the measurement
            ' matches the font actually drawn.
            If somcurr_font_size <> 0 Then


                '-------------------------------------------------------------------

                If pb_txta IsNot Nothing Then pb_txta.Dispose()
                pb_txta = New Font("Microsoft Sans Serif", somcurr_font_size, GraphicsUnit.Pixel)

                sizeoftext = TextRenderer.MeasureText(tp, pb_txta)


                ' Moves the origin up and left by half the text size so the text block is centred
                ' on the centre point.
                nx1 = nx1 - (sizeoftext.Width / 2)
                ny1 = ny1 - (sizeoftext.Height / 2)

                ' Optional white box with a black border behind the label for readability over
                ' fills and images.
                If show_area_text_bgg = True Then
                    text_op_rect = New Rectangle(nx1, ny1, sizeoftext.Width, sizeoftext.Height)
                    m_gra.FillRectangle(Brushes.White, text_op_rect)
                    m_gra.DrawRectangle(Pens.Black, text_op_rect)

                End If

                m_gra.DrawString(tp, pb_txta, gp_brush, nx1, ny1)


            End If

        End If

whole_housebad:
    End Sub

    ''' <summary>
    ''' Same drawing pipeline as the area routine, but for house footprints, using the house arrays,
    ''' purple highlights, edit mode menu_yappi 4 and move_house_vertice_modw.
    ''' </summary>
    Private Sub draw_an_housee(ByVal jeka As Integer, _
                              ByVal just_white As Boolean, _
                              ByVal do_curr_hatch As Boolean, _
                              doing_anim_mode As Boolean)

        Dim hatched As Boolean

        Dim i As Integer
        Dim somcurr_font_size As Single
        gp_pen.Width = 1

        area_fill_opa = Clayer_opa(2)


        ' Purple marks the selected house. Other houses use layer colours 12 and 13 with black
        ' text.
        If houses_current = jeka And doing_anim_mode = False Then
            area_fill_col = Color.MediumPurple
            area_line_col = Color.Purple
            area_text_col = Color.DarkViolet
        Else
            area_fill_col = Color.FromArgb(Clayer_systcoll(12))
            area_line_col = Color.FromArgb(Clayer_systcoll(13))
            area_text_col = Color.Black
        End If


        Dim house_points(houses_pozz_count(jeka) - 1) As PointF
        hatched = False

        For i = 0 To houses_pozz_count(jeka) - 1

            xx1 = (houses_pozz(i, 0, jeka) - view_xx) / zoom_rrate
            yy1 = (houses_pozz(i, 1, jeka) * -1 - view_yy) / zoom_rrate

            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            If i = 0 Then
                lowest_pix_xx = xx1
                highest_pix_x = xx1
                lowest_pix_y = yy1
                highest_pix_y = yy1
            Else
                If xx1 < lowest_pix_xx Then
                    lowest_pix_xx = xx1
                End If
                If yy1 < lowest_pix_y Then
                    lowest_pix_y = yy1
                End If
                If xx1 > highest_pix_x Then
                    highest_pix_x = xx1
                End If
                If yy1 > highest_pix_y Then
                    highest_pix_y = yy1
                End If
            End If

            house_points(i).X = xx1
            house_points(i).Y = yy1

        Next i

        houses_pix_widdy(jeka) = highest_pix_x - lowest_pix_xx
        houses_pix_hgty(jeka) = highest_pix_y - lowest_pix_y

        If lowest_pix_xx > mpb.Width Then GoTo whole_housebad
        If highest_pix_x < 0 Then GoTo whole_housebad
        If lowest_pix_y > mpb.Height Then GoTo whole_housebad
        If highest_pix_y < 0 Then GoTo whole_housebad

        ' The just_white mode paints the visible footprint solid white and returns at once, with
        ' no outline, handles or label.
        If just_white = True Then
            m_gra.FillPolygon(Brushes.White, house_points)
            GoTo whole_housebad
        End If

        ' The just_white check repeated here is always false at this point, because that case has
        ' already returned.
        If doing_anim_mode = False Then
            If houses_current = jeka AndAlso just_white = False Then


                If houses_current = jeka Then
                    gp_brush.Color = Color.Orange
                    gp_pen.Color = Color.Red
                Else
                    gp_brush.Color = Color.FromArgb(Clayer_systcoll(13))
                    gp_pen.Color = Color.FromArgb(Clayer_systcoll(13))
                End If

                For i = 0 To houses_pozz_count(jeka) - 1

                    If houses_pix_widdy(jeka) > 12 Then
                        If houses_pix_hgty(jeka) > 12 Then

                            If houses_current <> jeka Then hatched = True
                            ' Outside house vertex-edit mode (menu_yappi not 4), the selected
                            ' house's vertices get small filled dots.
                            If houses_current = jeka And menu_yappi <> 4 Then hatched = True

                            If hatched = True Then
                                nw1 = 4
                                nx1 = house_points(i).X - nw1
                                ny1 = house_points(i).Y - nw1
                                m_gra.FillEllipse(gp_brush, nx1, ny1, nw1 * 2, nw1 * 2)
                                m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)
                            End If

                            ' In edit mode, rings mark every vertex, a dashed ring marks the
                            ' selected one, and a yellow dot marks the midpoint of the edge to the
                            ' next vertex, wrapping to index 0.
                            If houses_current = jeka And menu_yappi = 4 Then

                                nw1 = 6
                                nx1 = house_points(i).X - nw1
                                ny1 = house_points(i).Y - nw1
                                m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)

                                If houses_vertice_current = i Then
                                    nw1 = 10
                                    nx1 = house_points(i).X - nw1
                                    ny1 = house_points(i).Y - nw1
                                    gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                                    gp_pen.Width = 2
                                    m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)
                                    gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                                    gp_pen.Width = 1

                                    sx2 = i + 1
                                    If sx2 >= houses_pozz_count(jeka) Then sx2 = 0

                                    gp_brush.Color = Color.Yellow
                                    gp_pen.Color = Color.Red
                                    sx1 = house_points(sx2).X - house_points(i).X

                                    sy1 = house_points(sx2).Y - house_points(i).Y

                                    sx1 = sx1 / 2
                                    sy1 = sy1 / 2

                                    nw1 = 6
                                    nx1 = house_points(i).X + sx1 - nw1
                                    ny1 = house_points(i).Y + sy1 - nw1
                                    gp_pen.Width = 1
                                    m_gra.FillEllipse(gp_brush, nx1, ny1, nw1 * 2, nw1 * 2)
                                    m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1 * 2, nw1 * 2)


                                End If


                            End If

                        End If
                    End If

                Next i

            End If
        End If

        ' Outline width and move-mode colours follow the same rules as for areas.
        If houses_current = jeka And doing_anim_mode = False Then
            gp_pen.Width = 3
            If move_house_vertice_modw = 2 Then
                area_fill_col = Color.Green 'indicate move house
                area_line_col = Color.DarkGreen
                area_text_col = Color.DarkRed
            End If
        Else
            If target_bold_line = True Then
                gp_pen.Width = 2
            End If
        End If

        ' The default label is the footprint area to one decimal place, followed by "m2".
        tp = CStr(Math.Round(houses_areakk(jeka) / 1, 1)) & "m2"

        '------------------------------------------------------------------------
        'MODLEG CODE
        If houses_legall(jeka) < 0 Then

            ' Invalid houses show the error message and a red dashed outline only.
            tp = "Error: " & get_house_error_text(houses_legall(jeka))

            area_line_col = Color.Red
            area_text_col = Color.Red

            gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash

            gp_pen.Color = area_line_col

            m_gra.DrawPolygon(gp_pen, house_points)

            gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

        Else

            '-----------------------------------------------------------------------

            If show_structure_hatchh = True Then

                gp_colour = area_fill_col

                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B

                gp_colour = Color.FromArgb(area_fill_opa, rr, gg, bb)

                gp_brush.Color = gp_colour
                m_gra.FillPolygon(gp_brush, house_points)
            End If

            gp_pen.Color = area_line_col
            ' The outline is drawn only with the hatch or when show_structure_line is set, so with
            ' both off a valid house shows only its fill.
            If do_curr_hatch = True Then


                gp_colour = Color.Black

                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B

                If hatchBrush IsNot Nothing Then hatchBrush.Dispose()
                hatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.DottedDiamond, gp_colour, Color.Transparent)

                m_gra.FillPolygon(hatchBrush, house_points)
                If move_house_vertice_modw = 2 Then
                    gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                End If
                m_gra.DrawPolygon(gp_pen, house_points)
                If move_house_vertice_modw = 2 Then
                    gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                End If

            Else
                ' The plain outline here stays solid even in move mode 2. Only the hatched branch
                ' uses a dash.
                If show_structure_line = True Then
                    m_gra.DrawPolygon(gp_pen, house_points)

                End If
            End If

        End If 'MODLEG

skipp_area:

        If show_structure_text = True Then
            xx1 = (houses_centar(0, jeka) - view_xx) / zoom_rrate
            yy1 = (houses_centar(1, jeka) * -1 - view_yy) / zoom_rrate

            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            nx1 = xx1 - 5
            ny1 = yy1 - 5

            gp_brush.Color = area_text_col

            xx1 = (houses_centar(0, jeka) - view_xx) / zoom_rrate
            yy1 = (houses_centar(1, jeka) * -1 - view_yy) / zoom_rrate

            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            nx1 = xx1
            ny1 = yy1

            somcurr_font_size = 0.5

            ' Same scaling, 9-pixel fit test and 20-pixel cap as area labels.
            somcurr_font_size = somcurr_font_size * map_units_factor / zoom_rrate

            tp = Trim(houses_namea(jeka) & nl & tp)

            If somcurr_font_size < 9 Then
                somcurr_font_size = 9

                If pb_txta IsNot Nothing Then pb_txta.Dispose()
                pb_txta = New Font("Microsoft Sans Serif", somcurr_font_size, GraphicsUnit.Pixel)

                sizeoftext = TextRenderer.MeasureText(tp, pb_txta)

                If houses_pix_widdy(jeka) < sizeoftext.Width Then somcurr_font_size = 0
                If houses_pix_hgty(jeka) < sizeoftext.Height Then somcurr_font_size = 0

            End If

            If somcurr_font_size > 20 Then somcurr_font_size = 20

            If somcurr_font_size <> 0 Then

                If pb_txta IsNot Nothing Then pb_txta.Dispose()
                pb_txta = New Font("Microsoft Sans Serif", somcurr_font_size, GraphicsUnit.Pixel)
                sizeoftext = TextRenderer.MeasureText(tp, pb_txta)

                nx1 = nx1 - (sizeoftext.Width / 2)
                ny1 = ny1 - (sizeoftext.Height / 2)

                ' House labels never get a background box.
                m_gra.DrawString(tp, pb_txta, gp_brush, nx1, ny1)


            End If

        End If

whole_housebad:
    End Sub

    ''' <summary>
    ''' Draws the background bitmap, either straight, rotated about a pivot, or as a placeholder
    ''' rectangle. Nothing is drawn unless map_bitmap_status is set.
    ''' </summary>
    Private Sub do_bitmap_dspar()
        Dim check_ss As Single
        Dim check_smm As Single

        If map_bitmap_status = False Then GoTo whole_bitmap_bad


        ' Image width and height in world units after applying the per-axis scale.
        check_ss = map_bitmap.Width * map_bitmap_scale_x
        check_smm = map_bitmap.Height * map_bitmap_scale_y


        xx1 = map_bitmap_x
        yy1 = map_bitmap_y
        gp_bool_flag = True

        ' Rough visibility test around the image position. It allows the full size on each side,
        ' so it rejects the image only when it is clearly beyond the screen bounds.
        If xx1 + check_ss < left_scrn Then gp_bool_flag = False
        If xx1 - check_ss > rght_scrn Then gp_bool_flag = False
        If yy1 + check_smm < top_scrn Then gp_bool_flag = False
        If yy1 - check_smm > bot_scrn Then gp_bool_flag = False

        If gp_bool_flag = False Then GoTo whole_bitmap_bad


        ' map_bitmap_x and map_bitmap_y mark the image centre. Subtracting half the size (with Y
        ' negated) gives the top-left corner.
        xx1 = xx1 - (check_ss / 2)


        yy1 = (yy1 * -1) - (check_smm / 2)

        ' The corner and the size are both divided by zoom, so the image scales with the map.
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        sx1 = xx1 + screen_width_halff
        sy1 = yy1 + screen_height_halff


        check_ss = check_ss / zoom_rrate
        check_smm = check_smm / zoom_rrate


        ' When the image is hidden or the rotate menu is open, a light yellow box with a dashed
        ' goldenrod border marks its extent. The border sits 2 pixels outside, so 4 is added to
        ' each side length.
        If hide_image = True Or rotate_menu = True Then
            m_gra.FillRectangle(Brushes.LightYellow, sx1, sy1, check_ss, check_smm)

            gp_pen.Width = 2
            gp_pen.Color = Color.DarkGoldenrod
            gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash

            m_gra.DrawRectangle(gp_pen, sx1 - 2, sy1 - 2, check_ss + 4, check_smm + 4)


            gp_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

        End If

        If hide_image = False Then

            ' With no rotation, the image is stretched straight into the screen rectangle and
            ' rotation is skipped.
            If map_bitmap_rotate = 0 Then
                m_gra.DrawImage(map_bitmap, sx1, sy1, check_ss, check_smm)
                GoTo skipp_rot_bm
            End If


            ' The rotation pivot is converted to pixels like any other world point.
            Dim sx, sy As Double
            sx = (map_bitmap_rot_x - view_xx) / zoom_rrate
            sy = (map_bitmap_rot_y * -1 - view_yy) / zoom_rrate
            sx = sx + screen_width_halff
            sy = sy + screen_height_halff


            ' Each call rotates one corner about the pivot, and the code then reads the result
            ' back from xx1 and yy1. Point stores integer pixels.
            mod_rot_xy(map_bitmap_rotate, sx, sy, sx1, sy1)
            Dim start_point As New Point(xx1, yy1)

            ' The top-right corner, from adding the pixel width.
            mod_rot_xy(map_bitmap_rotate, sx, sy, sx1 + check_ss, sy1)
            Dim x_point As New Point(xx1, yy1)

            ' The bottom-left corner. DrawImage with three points maps the image's top-left,
            ' top-right and bottom-left corners to them, which yields the rotated parallelogram.
            mod_rot_xy(map_bitmap_rotate, sx, sy, sx1, sy1 + check_smm)
            Dim y_point As New Point(xx1, yy1)

            ' Make a destination array.
            Dim dest_points() As Point = {start_point, x_point, y_point}

            ' Draw the result.
            m_gra.DrawImage(map_bitmap, dest_points)


        End If

skipp_rot_bm:

whole_bitmap_bad:
    End Sub

    ''' <summary>
    ''' Maps house validity codes to messages. The size limits are 49 m at most and 2 m at least.
    ''' </summary>
    Private Function get_house_error_text(ByVal numa As Int16) As String

        If numa = -1 Then Return "Width exceeds 49m"
        If numa = -2 Then Return "Height exceeds 49m"
        If numa = -3 Then Return "Width less than 2m"
        If numa = -4 Then Return "Height less than 2m"
        If numa = -10 Then Return "Sides crossing"
        ' An unknown code returns an empty string, so the label reads just "Error: ".
        Return ""
    End Function

    ''' <summary>
    ''' Same codes as for houses, but areas allow up to 99 m in width and height.
    ''' </summary>
    Private Function get_area_error_text(ByVal numa As Int16) As String


        If numa = -1 Then Return "Width exceeds 99m"
        If numa = -2 Then Return "Height exceeds 99m"
        If numa = -3 Then Return "Width less than 2m"
        If numa = -4 Then Return "Height less than 2m"
        If numa = -10 Then Return "Sides crossing"
        Return ""
    End Function


End Class
End Namespace
