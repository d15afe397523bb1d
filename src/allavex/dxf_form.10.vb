' Draws one stored drawing entity onto the shared graphics surface q_gra, choosing how by its
' numeric kind code in lipkode and reading its data from the coordinate stack lipod_xy_stak,
' starting at the row given by lipodixx. Each call first sets up the shared pen from the entity's
' layer, or black in box-only mode, and may reject entities on hidden layers. It then drops the
' entity if it lies wholly beyond one edge of the visible window, converts world coordinates to
' pixels using the view centre, zoom rate and half screen size, and draws it. When box display is
' on, entities wholly inside the box are drawn in magenta and, if marking is on, flagged in
' lipstat. The view and box fields must be set before a call, and ents_drawn_counta is increased
' for each entity drawn or counted.
Imports System.Math
Imports Microsoft
Imports System.Drawing.Drawing2D

Namespace allavex
Partial Public Class dxf_form
    Inherits Form

    ''' <summary>
    ''' gp_mint is the entity index into the parallel lip* arrays. Scratch values such as gp_int_1
    ''' to gp_int_3, gp_com, xx1, nx1 and sx1 are class fields, so each call overwrites what the
    ''' previous call left in them.
    ''' </summary>
    Private Function do_q_entity(ByVal gp_mint As Integer) As Boolean
        ' Any runtime error, such as an index outside an array, jumps to escaper at the end. The
        ' function then returns False, the default Boolean, and whatever was already drawn stays
        ' on q_gra.
        On Error GoTo escaper
        ' In box-display-only mode every entity is black, and the layer visibility tests below are
        ' not applied. The pen width is set back to 1.
        If boun_boxx_dspit And Not boun_boxx_markit Then
            dspar_pen.Width = 1
            dspar_pen.Color = Color.Black
        Else
            ' Normal colouring starts from the layer's stored colour, an ARGB integer, at width 1.
            ' The width must be reset on every call because the donut branch changes it.
            dspar_pen.Width = 1
            dspar_pen.Color = Color.FromArgb(nlayers_prgcol(liplayy(gp_mint)))
            If lipodizz(gp_mint) >= 0 Then Form1.unpackar_resource(True, lipodizz(gp_mint))
            ' When a current layer is selected (non-negative), other layers turn gray and the
            ' current layer's entities turn red at width 2. Entities on the current layer are
            ' drawn even when that layer's visibility flag is off, because only the other branch
            ' checks nlayers_stata.
            If current_nlayers >= 0 Then
                dspar_pen.Color = Color.Gray
                If current_nlayers = liplayy(gp_mint) Then
                    dspar_pen.Color = Color.Red
                    dspar_pen.Width = 2
                Else
                    If Not nlayers_stata(liplayy(gp_mint)) Then Return False
                End If
            Else
                ' With no current layer selected, an entity whose layer flag is False is skipped.
                If Not nlayers_stata(liplayy(gp_mint)) Then Return False
            End If
        End If
        '------------------------------------- polyline doqentityyy
        If lipkode(gp_mint) = 29 Then
            ' In the polyline layout, the header row at lipodixx holds the point count in column 0
            ' and a closed flag (1) in column 1. The points follow in the next count rows, with x
            ' in column 0 and y in column 1.
            gp_int_3 = lipod_xy_stak(0, lipodixx(gp_mint))
            ' Fewer than two points cannot form a segment.
            If gp_int_3 < 2 Then Return False
            gp_int_2 = 0
            ' The polyline is dropped only if every point lies off the same side of the window. A
            ' polyline that runs from off-left to off-right is still drawn.
            For gp_int_1 = 0 To gp_int_3 - 1
                If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) < left_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = 0
            For gp_int_1 = 0 To gp_int_3 - 1
                If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) > rght_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = 0
            For gp_int_1 = 0 To gp_int_3 - 1
                ' The vertical window bounds are compared with the negated stored y, while the
                ' pixel mapping below uses y as stored.
                If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1 < top_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = 0
            For gp_int_1 = 0 To gp_int_3 - 1
                If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1 > bot_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = lipodixx(gp_mint)
            ' The point array holds count entries, plus one for a closed polyline. For example, 4
            ' points with the closed flag give gp_com(4): five entries, with the last repeating
            ' the first.
            gp_int_1 = lipod_xy_stak(0, gp_int_2) - 1
            gp_int_2 = gp_int_2 + 1
            If lipod_xy_stak(1, lipodixx(gp_mint)) = 1 Then gp_int_1 = gp_int_1 + 1
            ReDim gp_com(gp_int_1)
            For gp_int_1 = 0 To lipod_xy_stak(0, lipodixx(gp_mint)) - 1
                ' To map world to pixel, subtract the view centre, divide by zoom_rrate, then add
                ' half the screen. For example, x 150 with view_xx 100, zoom 2 and half width 400
                ' gives 425.
                xx1 = (lipod_xy_stak(0, gp_int_1 + gp_int_2) - view_xx) / zoom_rrate
                yy1 = (lipod_xy_stak(1, gp_int_1 + gp_int_2) - view_yy) / zoom_rrate
                gp_com(gp_int_1).X = xx1 + screen_width_halff
                gp_com(gp_int_1).Y = yy1 + screen_height_halff
            Next
            ' For a closed polyline, the first pixel point is copied into the extra slot so that
            ' DrawLines closes the outline.
            If lipod_xy_stak(1, lipodixx(gp_mint)) = 1 Then gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).X = gp_com(0).X : gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).Y = gp_com(0).Y
            ' In box mode, a point counts as outside when it is below x1/y1 or above x2/y2, so
            ' points exactly on the box edge count as inside. These tests use the stored y without
            ' negation.
            If boun_boxx_dspit Then
                gp_boolean = False
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) < boun_box_x1 Then gp_boolean = True : Exit For
                Next
                If Not gp_boolean Then
                    For gp_int_1 = 0 To gp_int_3 - 1
                        If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) > boun_box_x2 Then gp_boolean = True : Exit For
                    Next
                    If Not gp_boolean Then
                        For gp_int_1 = 0 To gp_int_3 - 1
                            If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) < boun_box_y1 Then gp_boolean = True : Exit For
                        Next
                        If Not gp_boolean Then
                            For gp_int_1 = 0 To gp_int_3 - 1
                                If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) > boun_box_y2 Then gp_boolean = True : Exit For
                            Next
                            If Not gp_boolean Then
                                ' A polyline wholly inside the box is flagged when marking is on
                                ' and drawn in magenta. This path returns False even though the
                                ' polyline was drawn and counted.
                                If boun_boxx_markit Then lipstat(gp_mint) = True
                                q_gra.DrawLines(Pens.Magenta, gp_com)
                                ents_drawn_counta = ents_drawn_counta + 1
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
            ' When box mode is off, or any point is outside the box, the polyline is drawn with
            ' the layer pen set up at the top.
            q_gra.DrawLines(dspar_pen, gp_com)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '------------------------------------- spline doqentityyy
        ElseIf lipkode(gp_mint) = 44 Then 'spline
            ' Spline data has the same layout as the polyline and goes through the same count,
            ' cull, sizing and box steps.
            gp_int_3 = lipod_xy_stak(0, lipodixx(gp_mint))
            If gp_int_3 < 2 Then Return False
            gp_int_2 = 0
            For gp_int_1 = 0 To gp_int_3 - 1
                If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) < left_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = 0
            For gp_int_1 = 0 To gp_int_3 - 1
                If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) > rght_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = 0
            For gp_int_1 = 0 To gp_int_3 - 1
                If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1 < top_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = 0
            For gp_int_1 = 0 To gp_int_3 - 1
                If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1 > bot_scrn Then gp_int_2 = gp_int_2 + 1
            Next
            If gp_int_2 = gp_int_3 Then Return False
            gp_int_2 = lipodixx(gp_mint)
            gp_int_1 = lipod_xy_stak(0, gp_int_2) - 1
            gp_int_2 = gp_int_2 + 1
            If lipod_xy_stak(1, lipodixx(gp_mint)) = 1 Then gp_int_1 = gp_int_1 + 1
            ReDim gp_com(gp_int_1)
            For gp_int_1 = 0 To lipod_xy_stak(0, lipodixx(gp_mint)) - 1
                xx1 = (lipod_xy_stak(0, gp_int_1 + gp_int_2) - view_xx) / zoom_rrate
                yy1 = (lipod_xy_stak(1, gp_int_1 + gp_int_2) - view_yy) / zoom_rrate
                gp_com(gp_int_1).X = xx1 + screen_width_halff
                gp_com(gp_int_1).Y = yy1 + screen_height_halff
            Next
            If lipod_xy_stak(1, lipodixx(gp_mint)) = 1 Then gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).X = gp_com(0).X : gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).Y = gp_com(0).Y
            If boun_boxx_dspit Then
                gp_boolean = False
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) < boun_box_x1 Then gp_boolean = True : Exit For
                Next
                If Not gp_boolean Then
                    For gp_int_1 = 0 To gp_int_3 - 1
                        If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) > boun_box_x2 Then gp_boolean = True : Exit For
                    Next
                    If Not gp_boolean Then
                        For gp_int_1 = 0 To gp_int_3 - 1
                            If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) < boun_box_y1 Then gp_boolean = True : Exit For
                        Next
                        If Not gp_boolean Then
                            For gp_int_1 = 0 To gp_int_3 - 1
                                If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) > boun_box_y2 Then gp_boolean = True : Exit For
                            Next
                            If Not gp_boolean Then
                                If boun_boxx_markit Then lipstat(gp_mint) = True
                                ' Inside the box, the spline is shown as straight segments with
                                ' DrawLines rather than as a curve, and this path also returns
                                ' False.
                                q_gra.DrawLines(Pens.Magenta, gp_com)
                                ents_drawn_counta = ents_drawn_counta + 1
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
            ' DrawCurve draws a cardinal spline that passes through every point, using the default
            ' tension of GDI+.
            q_gra.DrawCurve(dspar_pen, gp_com)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '------------------------------------------line doqentityyy
        ElseIf lipkode(gp_mint) = 20 Then
            'THIS IS A LINE
            xx1 = lipod_xy_stak(0, lipodixx(gp_mint)) : xx2 = lipod_xy_stak(0, lipodixx(gp_mint) + 1) 'look x
            yy1 = lipod_xy_stak(1, lipodixx(gp_mint)) : yy2 = lipod_xy_stak(1, lipodixx(gp_mint) + 1) 'look y
            ' A line is culled only when both of its endpoints lie beyond the same window edge.
            If xx1 < left_scrn And xx2 < left_scrn Then Return False
            If xx1 > rght_scrn And xx2 > rght_scrn Then Return False
            If yy1 * -1 < top_scrn And yy2 * -1 < top_scrn Then Return False
            If yy1 * -1 > bot_scrn And yy2 * -1 > bot_scrn Then Return False
            xx1 = (xx1 - view_xx) / zoom_rrate
            xx2 = (xx2 - view_xx) / zoom_rrate
            yy1 = (yy1 - view_yy) / zoom_rrate
            yy2 = (yy2 - view_yy) / zoom_rrate
            nx1 = xx1 + screen_width_halff
            ny1 = yy1 + screen_height_halff
            nw1 = xx2 + screen_width_halff
            nh1 = yy2 + screen_height_halff
            If boun_boxx_dspit Then
                ' Box mode needs both endpoints strictly inside. Unlike in the polyline test, a
                ' point on the box edge counts as outside here.
                If lipod_xy_stak(0, lipodixx(gp_mint)) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint)) < boun_box_x2 Then
                    If lipod_xy_stak(1, lipodixx(gp_mint)) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint)) < boun_box_y2 Then
                        If lipod_xy_stak(0, lipodixx(gp_mint) + 1) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint) + 1) < boun_box_x2 Then
                            If lipod_xy_stak(1, lipodixx(gp_mint) + 1) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint) + 1) < boun_box_y2 Then
                                If boun_boxx_markit Then lipstat(gp_mint) = True
                                q_gra.DrawLine(Pens.Magenta, nx1, ny1, nw1, nh1)
                                ents_drawn_counta = ents_drawn_counta + 1
                                Return True
                            End If
                        End If
                    End If
                End If
            End If
            ents_drawn_counta = ents_drawn_counta + 1
            q_gra.DrawLine(dspar_pen, nx1, ny1, nw1, nh1)
            Return True
            '------------------------------------------3dface doqentityyy
        ElseIf lipkode(gp_mint) = 33 Then
            ' A 3D face uses three rows: the first two hold points 1 and 2, and the third holds
            ' point 3 with x in column 0 (zz1) and y in column 1 (zz2).
            xx1 = lipod_xy_stak(0, lipodixx(gp_mint)) : yy1 = lipod_xy_stak(1, lipodixx(gp_mint))
            xx2 = lipod_xy_stak(0, lipodixx(gp_mint) + 1) : yy2 = lipod_xy_stak(1, lipodixx(gp_mint) + 1)
            zz1 = lipod_xy_stak(0, lipodixx(gp_mint) + 2) : zz2 = lipod_xy_stak(1, lipodixx(gp_mint) + 2)
            ' The face is culled only when all three corners lie beyond the same edge.
            If xx1 < left_scrn And xx2 < left_scrn And zz1 < left_scrn Then Return False
            If xx1 > rght_scrn And xx2 > rght_scrn And zz1 > rght_scrn Then Return False
            If yy1 * -1 < top_scrn And yy2 * -1 < top_scrn And zz2 * -1 < top_scrn Then Return False
            If yy1 * -1 > bot_scrn And yy2 * -1 > bot_scrn And zz2 * -1 > bot_scrn Then Return False
            ' The three pixel points form the filled triangle.
            ReDim gp_com(2)
            gp_com(0).X = (xx1 - view_xx) / zoom_rrate + screen_width_halff
            gp_com(0).Y = (yy1 - view_yy) / zoom_rrate + screen_height_halff
            gp_com(1).X = (xx2 - view_xx) / zoom_rrate + screen_width_halff
            gp_com(1).Y = (yy2 - view_yy) / zoom_rrate + screen_height_halff
            gp_com(2).X = (zz1 - view_xx) / zoom_rrate + screen_width_halff
            gp_com(2).Y = (zz2 - view_yy) / zoom_rrate + screen_height_halff
            If boun_boxx_dspit Then
                If xx1 > boun_box_x1 And xx1 < boun_box_x2 Then
                    If yy1 > boun_box_y1 And yy1 < boun_box_y2 Then
                        If xx2 > boun_box_x1 And xx2 < boun_box_x2 Then
                            If yy2 > boun_box_y1 And yy2 < boun_box_y2 Then
                                If zz1 > boun_box_x1 And zz1 < boun_box_x2 Then
                                    If zz2 > boun_box_y1 And zz2 < boun_box_y2 Then
                                        If boun_boxx_markit Then lipstat(gp_mint) = True
                                        q_gra.FillPolygon(Brushes.Magenta, gp_com)
                                        ents_drawn_counta = ents_drawn_counta + 1
                                        Return True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' The fill colour follows the pen colour chosen at the top, so the black, gray or red
            ' choices apply to the fill as well.
            gp_brush.Color = dspar_pen.Color
            q_gra.FillPolygon(gp_brush, gp_com)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '---------------------------------------------------- center lines drawing
        ElseIf lipkode(gp_mint) = 5 Then
            ' Code 5 is a single point. Because it is a point, it is culled as soon as it lies
            ' beyond any edge.
            xx1 = lipod_xy_stak(0, lipodixx(gp_mint)) : yy1 = lipod_xy_stak(1, lipodixx(gp_mint))
            If xx1 < left_scrn Then Return False
            If xx1 > rght_scrn Then Return False
            If yy1 * -1 < top_scrn Then Return False
            If yy1 * -1 > bot_scrn Then Return False
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = (yy1 - view_yy) / zoom_rrate
            nx1 = xx1 + screen_width_halff
            ny1 = yy1 + screen_height_halff
            ' The marker's half size is a tenth of map_units_factor in pixels, with a minimum of
            ' 1. For example, factor 1000 at zoom 50 gives 2 px.
            nw1 = (0.1 * map_units_factor) / zoom_rrate
            If nw1 < 1 Then nw1 = 1
            If boun_boxx_dspit Then
                If lipod_xy_stak(0, lipodixx(gp_mint)) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint)) < boun_box_x2 Then
                    If lipod_xy_stak(1, lipodixx(gp_mint)) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint)) < boun_box_y2 Then
                        If boun_boxx_markit Then lipstat(gp_mint) = True
                        ' Inside the box, the marker is drawn as a magenta plus sign. The normal
                        ' marker below is an X inside a circle of the same half size.
                        q_gra.DrawLine(Pens.Magenta, nx1 - nw1, ny1, nx1 + nw1, ny1)
                        q_gra.DrawLine(Pens.Magenta, nx1, ny1 - nw1, nx1, ny1 + nw1)
                        ents_drawn_counta = ents_drawn_counta + 1
                        Return True
                    End If
                End If
            End If
            q_gra.DrawLine(dspar_pen, nx1 - nw1, ny1 - nw1, nx1 + nw1, ny1 + nw1)
            q_gra.DrawLine(dspar_pen, nx1 - nw1, ny1 + nw1, nx1 + nw1, ny1 - nw1)
            q_gra.DrawEllipse(dspar_pen, nx1 - nw1, ny1 - nw1, nw1 * 2, nw1 * 2)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '------------------------------------------------- xxxxxxxxxxxxx doqentityyy
        ElseIf lipkode(gp_mint) = 30 Then
            ' Code 30 is also a single point, drawn as a plus sign in both modes.
            xx1 = lipod_xy_stak(0, lipodixx(gp_mint))
            yy1 = lipod_xy_stak(1, lipodixx(gp_mint))

            If xx1 < left_scrn Then Return False
            If xx1 > rght_scrn Then Return False
            If yy1 * -1 < top_scrn Then Return False
            If yy1 * -1 > bot_scrn Then Return False
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = (yy1 - view_yy) / zoom_rrate
            nx1 = xx1 + screen_width_halff
            ny1 = yy1 + screen_height_halff
            ' Its half size is a quarter of map_units_factor in pixels, with a minimum of 1.
            nw1 = (0.25 * map_units_factor) / zoom_rrate
            If nw1 < 1 Then nw1 = 1
            If boun_boxx_dspit Then
                If lipod_xy_stak(0, lipodixx(gp_mint)) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint)) < boun_box_x2 Then
                    If lipod_xy_stak(1, lipodixx(gp_mint)) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint)) < boun_box_y2 Then
                        If boun_boxx_markit Then lipstat(gp_mint) = True
                        q_gra.DrawLine(Pens.Magenta, nx1 - nw1, ny1, nx1 + nw1, ny1)
                        q_gra.DrawLine(Pens.Magenta, nx1, ny1 - nw1, nx1, ny1 + nw1)
                        ents_drawn_counta = ents_drawn_counta + 1
                        Return True
                    End If
                End If
            End If
            q_gra.DrawLine(dspar_pen, nx1 - nw1, ny1, nx1 + nw1, ny1)
            q_gra.DrawLine(dspar_pen, nx1, ny1 - nw1, nx1, ny1 + nw1)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '------------------------------------ arc doqentityyy
        ElseIf lipkode(gp_mint) = 77 Then
            ' In the arc layout, row 0 column 0 holds the radius, row 1 holds the two angles and
            ' row 2 holds the centre. Each angle is shifted by 90, wrapped if above 360, and
            ' passed with the radius to get_ofst_x_dub/get_ofst_y_dub. The results plus the centre
            ' give the two endpoints in world units.
            sx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 1) + 90 'end  ang
            sx2 = lipod_xy_stak(1, lipodixx(gp_mint) + 1) + 90 'start ang
            If sx1 > 360 Then sx1 = sx1 - 360
            If sx2 > 360 Then sx2 = sx2 - 360
            px1 = get_ofst_x_dub(sx1, lipod_xy_stak(0, lipodixx(gp_mint)))
            py1 = get_ofst_y_dub(sx1, lipod_xy_stak(0, lipodixx(gp_mint)))
            px1 = px1 + lipod_xy_stak(0, lipodixx(gp_mint) + 2)
            py1 = lipod_xy_stak(1, lipodixx(gp_mint) + 2) + py1
            px2 = get_ofst_x_dub(sx2, lipod_xy_stak(0, lipodixx(gp_mint)))
            py2 = get_ofst_y_dub(sx2, lipod_xy_stak(0, lipodixx(gp_mint)))
            px2 = px2 + lipod_xy_stak(0, lipodixx(gp_mint) + 2)
            py2 = lipod_xy_stak(1, lipodixx(gp_mint) + 2) + py2
            ' Culling looks only at the two endpoints. An arc whose endpoints both lie beyond one
            ' edge is skipped even if its middle would reach into view.
            If px1 < left_scrn And px2 < left_scrn Then Return False
            If px1 > rght_scrn And px2 > rght_scrn Then Return False
            If py1 * -1 < top_scrn And py2 * -1 < top_scrn Then Return False
            If py1 * -1 > bot_scrn And py2 * -1 > bot_scrn Then Return False
            ' The angles are recast for DrawArc: the start is 360 minus the column 1 angle, and
            ' the sweep is the column 0 result minus that start, wrapped into 0..360. For example,
            ' 30 and 90 give sx1 330 and sx2 270, so the arc starts at 270 and sweeps 60.
            sx1 = 360 - lipod_xy_stak(0, lipodixx(gp_mint) + 1)
            sx2 = 360 - lipod_xy_stak(1, lipodixx(gp_mint) + 1)
            sx1 = sx1 - sx2
            If sx1 < 0 Then sx1 = sx1 + 360
            ' A sweep below one degree, including equal angles, is drawn as the straight chord
            ' between the endpoints instead of as an arc.
            If sx1 < 1 Then
                xx1 = (px1 - view_xx) / zoom_rrate : xx2 = (px2 - view_xx) / zoom_rrate
                yy1 = (py1 - view_yy) / zoom_rrate : yy2 = (py2 - view_yy) / zoom_rrate
                nx1 = xx1 + screen_width_halff : ny1 = yy1 + screen_height_halff
                nw1 = xx2 + screen_width_halff : nh1 = yy2 + screen_height_halff
                If boun_boxx_dspit Then
                    If px1 > boun_box_x1 And px1 < boun_box_x2 Then
                        If py1 > boun_box_y1 And py1 < boun_box_y2 Then
                            If px2 > boun_box_x1 And px2 < boun_box_x2 Then
                                If py2 > boun_box_y1 And py2 < boun_box_y2 Then
                                    If boun_boxx_markit Then lipstat(gp_mint) = True
                                    q_gra.DrawLine(Pens.Magenta, nx1, ny1, nw1, nh1)
                                    ents_drawn_counta = ents_drawn_counta + 1
                                    Return True
                                End If
                            End If
                        End If
                    End If
                End If
                q_gra.DrawLine(dspar_pen, nx1, ny1, nw1, nh1)
                ents_drawn_counta = ents_drawn_counta + 1
                Return True
            End If
            ' DrawArc needs a bounding square. Its top-left corner is the centre minus the radius
            ' on both axes, and its side is the diameter in pixels.
            xx2 = lipod_xy_stak(0, lipodixx(gp_mint))
            xx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 2) - xx2
            yy1 = lipod_xy_stak(1, lipodixx(gp_mint) + 2) - xx2
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = (yy1 - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff
            xx2 = xx2 * 2
            xx2 = xx2 / zoom_rrate
            nw1 = xx2
            nx1 = xx1 : ny1 = yy1
            ' The box test for an arc also checks only its endpoints.
            If boun_boxx_dspit Then
                If px1 > boun_box_x1 And px1 < boun_box_x2 Then
                    If py1 > boun_box_y1 And py1 < boun_box_y2 Then
                        If px2 > boun_box_x1 And px2 < boun_box_x2 Then
                            If py2 > boun_box_y1 And py2 < boun_box_y2 Then
                                If boun_boxx_markit Then lipstat(gp_mint) = True
                                ' Arcs under 4 pixels across are not drawn. In box mode lipstat is
                                ' set before this check, so a tiny arc can be marked without being
                                ' drawn.
                                If nw1 < 4 Then Return False
                                q_gra.DrawArc(Pens.Magenta, nx1, ny1, nw1, nw1, sx2, sx1)
                                ents_drawn_counta = ents_drawn_counta + 1
                                Return True
                            End If
                        End If
                    End If
                End If
            End If
            If nw1 < 4 Then Return False
            q_gra.DrawArc(dspar_pen, nx1, ny1, nw1, nw1, sx2, sx1)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '------------------------------------- donit doqentityyy
        ElseIf lipkode(gp_mint) = 15 Then
            ' In the donut layout, row 1 holds the centre and row 0 holds two radii. Culling uses
            ' the column 0 radius as the extent around the centre.
            xx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 1)
            yy1 = lipod_xy_stak(1, lipodixx(gp_mint) + 1)
            xx2 = lipod_xy_stak(0, lipodixx(gp_mint))
            yy2 = lipod_xy_stak(1, lipodixx(gp_mint))
            If xx1 + xx2 < left_scrn Then Return False
            If xx1 - xx2 > rght_scrn Then Return False
            If yy1 * -1 + xx2 < top_scrn Then Return False
            If yy1 * -1 - xx2 > bot_scrn Then Return False
            ' The ring width is the difference of the radii, and the stroke is centred on their
            ' average. For example, radii 10 and 6 give width 4 and centre radius 8, so at zoom 2
            ' the donut is an 8 px circle drawn with a 2 px pen.
            zz1 = xx2 - yy2
            zz2 = yy2 + zz1 / 2
            xx1 = xx1 - zz2
            yy1 = yy1 - zz2
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = (yy1 - view_yy) / zoom_rrate
            nx1 = xx1 + screen_width_halff
            ny1 = yy1 + screen_height_halff
            xx2 = zz2 * 2
            nw1 = xx2 / zoom_rrate
            ' The donut is kept at least 2 pixels across so that a distant one stays visible.
            If nw1 < 2 Then nw1 = 2
            If boun_boxx_dspit Then
                If lipod_xy_stak(0, lipodixx(gp_mint) + 1) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint) + 1) < boun_box_x2 Then
                    If lipod_xy_stak(1, lipodixx(gp_mint) + 1) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint) + 1) < boun_box_y2 Then
                        If boun_boxx_markit Then lipstat(gp_mint) = True
                        ' The magenta pen is gp_pen, so the shared layer pen keeps its colour.
                        gp_pen.Color = Color.Magenta
                        gp_pen.Width = zz1 / zoom_rrate
                        q_gra.DrawEllipse(gp_pen, nx1, ny1, nw1, nw1)
                        ents_drawn_counta = ents_drawn_counta + 1
                        Return True
                    End If
                End If
            End If
            ' This width change stays in dspar_pen until the next call resets it at the top.
            dspar_pen.Width = zz1 / zoom_rrate
            q_gra.DrawEllipse(dspar_pen, nx1, ny1, nw1, nw1)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '------------------------------------- circle doqentityyy
        ElseIf lipkode(gp_mint) = 10 Then
            ' In the circle layout, row 0 column 0 holds the radius and row 1 holds the centre.
            ' The cull test widens the centre by the radius on each side.
            xx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 1)
            yy1 = lipod_xy_stak(1, lipodixx(gp_mint) + 1)
            xx2 = lipod_xy_stak(0, lipodixx(gp_mint))
            If xx1 + xx2 < left_scrn Then Return False
            If xx1 - xx2 > rght_scrn Then Return False
            If yy1 * -1 + xx2 < top_scrn Then Return False
            If yy1 * -1 - xx2 > bot_scrn Then Return False
            ' DrawEllipse needs a bounding square with its top-left at the centre minus the radius
            ' and its side equal to the pixel diameter, with a minimum of 2. For example, radius 5
            ' at zoom 0.5 gives 20 px.
            xx1 = xx1 - xx2
            yy1 = yy1 - xx2
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = (yy1 - view_yy) / zoom_rrate
            nx1 = xx1 + screen_width_halff
            ny1 = yy1 + screen_height_halff
            xx2 = xx2 * 2
            nw1 = xx2 / zoom_rrate : If nw1 < 2 Then nw1 = 2
            If boun_boxx_dspit Then
                If lipod_xy_stak(0, lipodixx(gp_mint) + 1) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint) + 1) < boun_box_x2 Then
                    If lipod_xy_stak(1, lipodixx(gp_mint) + 1) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint) + 1) < boun_box_y2 Then
                        If boun_boxx_markit Then lipstat(gp_mint) = True
                        q_gra.DrawEllipse(Pens.Magenta, nx1, ny1, nw1, nw1)
                        ents_drawn_counta = ents_drawn_counta + 1
                        Return True
                    End If
                End If
            End If
            q_gra.DrawEllipse(dspar_pen, nx1, ny1, nw1, nw1)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
            '---------------------------------- text doqentityyy
        ElseIf lipkode(gp_mint) = 63 Then
            ' In the text layout, row 0 holds the height (column 0) and rotation (column 1), row 1
            ' column 0 indexes the string in lipod_texti, and row 2 holds the anchor. Only the
            ' anchor is tested, so text whose anchor is off-screen is dropped even if the text
            ' would run into view.
            If lipod_xy_stak(0, lipodixx(gp_mint) + 2) < left_scrn Then Return False
            If lipod_xy_stak(0, lipodixx(gp_mint) + 2) > rght_scrn Then Return False
            If lipod_xy_stak(1, lipodixx(gp_mint) + 2) * -1 < top_scrn Then Return False
            If lipod_xy_stak(1, lipodixx(gp_mint) + 2) * -1 > bot_scrn Then Return False
            tp = Trim(lipod_texti(lipod_xy_stak(0, lipodixx(gp_mint) + 1)))
            sx1 = lipod_xy_stak(0, lipodixx(gp_mint)) / zoom_rrate
            ' Heights under 5 or over 1000 pixels are not drawn. In box mode, such text with its
            ' anchor inside is still marked and counted, and the call returns True.
            If sx1 < 5 Or sx1 > 1000 Then
                If boun_boxx_dspit Then
                    If lipod_xy_stak(0, lipodixx(gp_mint) + 2) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint) + 2) < boun_box_x2 Then
                        If lipod_xy_stak(1, lipodixx(gp_mint) + 2) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint) + 2) < boun_box_y2 Then
                            If boun_boxx_markit Then lipstat(gp_mint) = True
                            ents_drawn_counta = ents_drawn_counta + 1
                            Return True
                        End If
                    End If
                End If
                Return False
            Else
                ' The previous font is disposed of before a new one is created at this entity's
                ' pixel height.
                If pb_txta IsNot Nothing Then pb_txta.Dispose()
                pb_txta = New Font("Microsoft Sans Serif", sx1, GraphicsUnit.Pixel)
            End If
            xx1 = (lipod_xy_stak(0, lipodixx(gp_mint) + 2) - view_xx) / zoom_rrate
            yy1 = (lipod_xy_stak(1, lipodixx(gp_mint) + 2) - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff
            nx1 = xx1 : ny1 = yy1
            sx2 = lipod_xy_stak(1, lipodixx(gp_mint))
            ' With no rotation the transform is skipped. sx2 stays 0, so no undo is done later.
            If sx2 = 0 Then GoTo txt_od
            sx2 = 360 - sx2

            ' RotateTransform turns the whole surface about its origin, so the anchor is restated
            ' in the turned frame. Its bearing and distance from the origin are taken (with y
            ' negated for the bearing helpers), the rotation is subtracted from the bearing and
            ' wrapped into 0..360, and the result is converted back, so the text lands on the
            ' anchor after rotating.
            sy1 = get_bearingd(0, 0, nx1, ny1 * -1)
            zz2 = get_distance_double(0, 0, nx1, ny1 * -1)
            sy1 = sy1 + (sx2 * -1)
            If sy1 > 360 Then sy1 = sy1 - 360
            If sy1 < 0 Then sy1 = sy1 + 360
            nx1 = get_ofst_x_dub(sy1, zz2)
            ny1 = get_ofst_y_dub(sy1, zz2) * -1
            q_gra.RotateTransform(sx2)
txt_od:
            If boun_boxx_dspit Then
                If lipod_xy_stak(0, lipodixx(gp_mint) + 2) > boun_box_x1 And lipod_xy_stak(0, lipodixx(gp_mint) + 2) < boun_box_x2 Then
                    If lipod_xy_stak(1, lipodixx(gp_mint) + 2) > boun_box_y1 And lipod_xy_stak(1, lipodixx(gp_mint) + 2) < boun_box_y2 Then
                        If boun_boxx_markit Then lipstat(gp_mint) = True
                        ' DrawString places the text by its top-left corner, so y is raised by the
                        ' font height to put the anchor near the text's lower left.
                        q_gra.DrawString(tp, pb_txta, Brushes.Magenta, nx1, ny1 - sx1)
                        ents_drawn_counta = ents_drawn_counta + 1
                        ' The rotation must be undone before returning, because every later entity
                        ' is drawn on the same q_gra.
                        If sx2 <> 0 Then q_gra.RotateTransform(sx2 * -1)
                        Return True
                    End If
                End If
            End If
            gp_brush.Color = dspar_pen.Color
            q_gra.DrawString(tp, pb_txta, gp_brush, nx1, ny1 - sx1)
            If sx2 <> 0 Then q_gra.RotateTransform(sx2 * -1)
            ents_drawn_counta = ents_drawn_counta + 1
            Return True
        End If
        ' Kind codes not handled above draw nothing and return False.
        Return False
escaper:
    End Function

End Class
End Namespace
