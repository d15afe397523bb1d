' Draws one stored drawing entity onto the form's Graphics object `m_gra`, converting its world
' coordinates to screen pixels as `(value - view) / zoom_rrate + half screen size`. The entity's
' type code in `lipkode` selects the branch, and its geometry is read from the two-row table
' `lipod_xy_stak` starting at the slot `lipodixx` gives for that entity. Every branch first
' rejects entities that lie wholly past one screen edge, then draws. In snap mode it also adds red
' vertex or magenta centre markers. Drawn entities bump `ents_drawn_counta`, and the Boolean
' result tells the caller whether anything was drawn.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32
Imports System.Security.Permissions

#End Region

Namespace allavex

    Partial Public Class Form1
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' `gp_mint` indexes the per-entity arrays (`liplayy`, `lipkode`, `lipodixx`). The result
        ''' is True once the entity is drawn (or, for code 5, processed). It is False when the layer
        ''' is off, the entity is off screen or too small, the code is not handled, or a runtime
        ''' error occurs.
        ''' </summary>
        Friend Function do_entity(ByVal gp_mint As Integer) As Boolean

            ' Any runtime error, such as an index past the end of `lipod_xy_stak` or a failed font
            ' creation, jumps to `errhaa` and returns False instead of propagating.
            On Error GoTo errhaa

            ' Entities on a layer whose `nlayers_stata` flag is False are skipped before any
            ' geometry is read.
            If nlayers_stata(liplayy(gp_mint)) = False Then do_entity = False : Exit Function '>>>
            ' Resetting the width on every call matters because the ring (code 15) branch sets
            ' `dspar_pen.Width` from its data. Without this reset, later entities would inherit
            ' that width.
            dspar_pen.Width = 1.0!
            ' For multi-vertex entities, the slot at `lipodixx` is a header: row 0 holds the
            ' vertex count and row 1 is 1.0 when the shape is closed. The vertices themselves
            ' follow in the next count slots.
            If lipkode(gp_mint) = 44 Then 'spline

                gp_int_3 = lipod_xy_stak(0, lipodixx(gp_mint))

                ' At least two vertices are required, since `DrawCurve` and `DrawLines` need two
                ' points and the snap code reads `gp_com(1)`.
                If gp_int_3 < 2 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                ' Culling is only a trivial reject: the entity is skipped when every vertex lies
                ' left of `left_scrn`. A shape whose vertices straddle several edges is still
                ' drawn, even if it never crosses the view.
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) < left_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) > rght_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                For gp_int_1 = 0 To gp_int_3 - 1
                    ' Vertical tests compare the negated stored y against `top_scrn`/`bot_scrn`,
                    ' while the screen transform below uses the stored y unnegated. The screen
                    ' bounds are therefore kept in the opposite vertical sense.
                    If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1.0! < top_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1.0! > bot_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>

                gp_int_2 = lipodixx(gp_mint)
                ' The upper bound is the vertex count minus one, plus one more when closed. For
                ' example, 4 vertices closed gives `ReDim gp_com(4)`, which is 5 points.
                gp_int_1 = lipod_xy_stak(0, gp_int_2) - 1.0!
                gp_int_2 += 1
                If lipod_xy_stak(1, lipodixx(gp_mint)) = 1.0! Then gp_int_1 += 1

                ReDim gp_com(gp_int_1)

                For gp_int_1 = 0 To lipod_xy_stak(0, lipodixx(gp_mint)) - 1.0!
                    ' Worked example: world x 150, `view_xx` 100, `zoom_rrate` 0.5 gives 100
                    ' pixels from centre, so `X = 100 + screen_width_halff`.
                    xx1 = (lipod_xy_stak(0, gp_int_1 + gp_int_2) - view_xx) / zoom_rrate
                    yy1 = (lipod_xy_stak(1, gp_int_1 + gp_int_2) - view_yy) / zoom_rrate
                    gp_com(gp_int_1).X = xx1 + screen_width_halff
                    gp_com(gp_int_1).Y = yy1 + screen_height_halff
                Next

                ' For a closed shape the extra last element repeats the first point, so the drawn
                ' outline returns to its start.
                If lipod_xy_stak(1, lipodixx(gp_mint)) = 1.0! Then
                    gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).X = gp_com(0).X
                    gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).Y = gp_com(0).Y
                End If

                set_entity_color(gp_mint)
                ' GDI+ `DrawCurve` draws a cardinal spline passing through every point in
                ' `gp_com`.
                m_gra.DrawCurve(dspar_pen, gp_com)
                ents_drawn_counta += 1

                ' Red vertex circles are drawn only where a vertex is more than 22 pixels from the
                ' previous one. This keeps markers from piling up on densely spaced vertices.
                If snap_moda = True Then
                    gp_pen.Color = Color.Red
                    gp_pen.Width = 1.0!
                    nx1 = gp_com(0).X : ny1 = gp_com(0).Y
                    ' The first vertex has no predecessor, so it is tested against the second one
                    ' instead.
                    If get_distance_single(nx1, ny1, gp_com(1).X, gp_com(1).Y) > 22.0! Then _
                        m_gra.DrawEllipse(gp_pen, nx1 - 3.0!, ny1 - 3.0!, 6.0!, 6.0!)
                    For gp_int_1 = 1 To gp_com.Count - 1
                        nw1 = nx1 : nh1 = ny1
                        nx1 = gp_com(gp_int_1).X : ny1 = gp_com(gp_int_1).Y
                        If get_distance_single(nx1, ny1, nw1, nh1) > 22.0! Then _
                            m_gra.DrawEllipse(gp_pen, nx1 - 3.0!, ny1 - 3.0!, 6.0!, 6.0!)
                    Next
                End If

                do_entity = True

            ElseIf lipkode(gp_mint) = 29 Then 'lines

                ' Same header layout and culling as the spline branch, but the vertices are joined
                ' by straight segments.
                gp_int_3 = lipod_xy_stak(0, lipodixx(gp_mint))

                If gp_int_3 < 2 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) < left_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(0, lipodixx(gp_mint) + gp_int_1 + 1) > rght_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1.0! < top_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>
                gp_int_2 = 0
                For gp_int_1 = 0 To gp_int_3 - 1
                    If lipod_xy_stak(1, lipodixx(gp_mint) + gp_int_1 + 1) * -1.0! > bot_scrn Then gp_int_2 += 1
                Next
                If gp_int_2 = gp_int_3 Then do_entity = False : Exit Function '>>>

                gp_int_2 = lipodixx(gp_mint)
                gp_int_1 = lipod_xy_stak(0, gp_int_2) - 1.0!
                gp_int_2 += 1
                If lipod_xy_stak(1, lipodixx(gp_mint)) = 1.0! Then gp_int_1 += 1

                ReDim gp_com(gp_int_1)

                For gp_int_1 = 0 To lipod_xy_stak(0, lipodixx(gp_mint)) - 1.0!
                    xx1 = (lipod_xy_stak(0, gp_int_1 + gp_int_2) - view_xx) / zoom_rrate
                    yy1 = (lipod_xy_stak(1, gp_int_1 + gp_int_2) - view_yy) / zoom_rrate
                    gp_com(gp_int_1).X = xx1 + screen_width_halff
                    gp_com(gp_int_1).Y = yy1 + screen_height_halff
                Next

                If lipod_xy_stak(1, lipodixx(gp_mint)) = 1.0! Then
                    gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).X = gp_com(0).X
                    gp_com(lipod_xy_stak(0, lipodixx(gp_mint))).Y = gp_com(0).Y
                End If

                set_entity_color(gp_mint)
                m_gra.DrawLines(dspar_pen, gp_com)
                ents_drawn_counta += 1

                If snap_moda = True Then
                    gp_pen.Color = Color.Red
                    gp_pen.Width = 1.0!
                    nx1 = gp_com(0).X : ny1 = gp_com(0).Y
                    ' The first vertex marker here is 8 pixels across, while the later ones are 6.
                    If get_distance_single(nx1, ny1, gp_com(1).X, gp_com(1).Y) > 22.0! Then
                        m_gra.DrawEllipse(gp_pen, nx1 - 4.0!, ny1 - 4.0!, 8.0!, 8.0!)
                    End If
                    For gp_int_1 = 1 To gp_com.Count - 1
                        nw1 = nx1 : nh1 = ny1
                        nx1 = gp_com(gp_int_1).X : ny1 = gp_com(gp_int_1).Y
                        If get_distance_single(nx1, ny1, nw1, nh1) > 22.0! Then
                            m_gra.DrawEllipse(gp_pen, nx1 - 3.0!, ny1 - 3.0!, 6.0!, 6.0!)
                        End If
                    Next
                End If

                do_entity = True

            ElseIf lipkode(gp_mint) = 20 Then 'line

                ' A single line stores its two endpoints in consecutive slots.
                xx1 = lipod_xy_stak(0, lipodixx(gp_mint))
                xx2 = lipod_xy_stak(0, lipodixx(gp_mint) + 1)
                yy1 = lipod_xy_stak(1, lipodixx(gp_mint))
                yy2 = lipod_xy_stak(1, lipodixx(gp_mint) + 1)

                ' The line is skipped only when both endpoints lie past the same edge.
                If xx1 < left_scrn And xx2 < left_scrn Then do_entity = False : Exit Function '>>>
                If xx1 > rght_scrn And xx2 > rght_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! < top_scrn And yy2 * -1.0! < top_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! > bot_scrn And yy2 * -1.0! > bot_scrn Then do_entity = False : Exit Function '>>>

                xx1 = (xx1 - view_xx) / zoom_rrate
                xx2 = (xx2 - view_xx) / zoom_rrate
                yy1 = (yy1 - view_yy) / zoom_rrate
                yy2 = (yy2 - view_yy) / zoom_rrate

                nx1 = xx1 + screen_width_halff
                ny1 = yy1 + screen_height_halff
                nw1 = xx2 + screen_width_halff
                nh1 = yy2 + screen_height_halff

                set_entity_color(gp_mint)
                ents_drawn_counta += 1
                m_gra.DrawLine(dspar_pen, nx1, ny1, nw1, nh1)

                If snap_moda = True Then
                    If get_distance_single(nx1, ny1, nw1, nh1) <= 22.0! Then
                        do_entity = True : Exit Function '>>>
                    End If
                    gp_pen.Color = Color.Red
                    gp_pen.Width = 1.0!
                    m_gra.DrawEllipse(gp_pen, nx1 - 3.0!, ny1 - 3.0!, 6.0!, 6.0!)
                    m_gra.DrawEllipse(gp_pen, nw1 - 3.0!, nh1 - 3.0!, 6.0!, 6.0!)
                End If

                do_entity = True

            ElseIf lipkode(gp_mint) = 33 Then 'solid

                ' A solid is a filled triangle whose three corners sit in consecutive slots.
                ' `zz1`/`zz2` hold the third corner's x and y.
                xx1 = lipod_xy_stak(0, lipodixx(gp_mint))
                yy1 = lipod_xy_stak(1, lipodixx(gp_mint))
                xx2 = lipod_xy_stak(0, lipodixx(gp_mint) + 1)
                yy2 = lipod_xy_stak(1, lipodixx(gp_mint) + 1)
                zz1 = lipod_xy_stak(0, lipodixx(gp_mint) + 2)
                zz2 = lipod_xy_stak(1, lipodixx(gp_mint) + 2)

                If xx1 < left_scrn And xx2 < left_scrn And zz1 < left_scrn Then do_entity = False : Exit Function '>>>
                If xx1 > rght_scrn And xx2 > rght_scrn And zz1 > rght_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! < top_scrn And yy2 * -1.0! < top_scrn And zz2 * -1.0! < top_scrn _
                                Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! > bot_scrn And yy2 * -1.0! > bot_scrn And zz2 * -1.0! > bot_scrn _
                            Then do_entity = False : Exit Function '>>>

                ReDim gp_com(2)

                gp_com(0).X = (xx1 - view_xx) / zoom_rrate + screen_width_halff
                gp_com(0).Y = (yy1 - view_yy) / zoom_rrate + screen_height_halff
                gp_com(1).X = (xx2 - view_xx) / zoom_rrate + screen_width_halff
                gp_com(1).Y = (yy2 - view_yy) / zoom_rrate + screen_height_halff
                gp_com(2).X = (zz1 - view_xx) / zoom_rrate + screen_width_halff
                gp_com(2).Y = (zz2 - view_yy) / zoom_rrate + screen_height_halff

                set_entity_color(gp_mint)
                ' The brush copies the pen's colour as it stands after `set_entity_color`, so the
                ' fill uses the same colour a stroke would.
                gp_brush.Color = dspar_pen.Color
                m_gra.FillPolygon(gp_brush, gp_com)
                ents_drawn_counta += 1
                do_entity = True

            ElseIf lipkode(gp_mint) = 5 Then 'points

                ' Code 5 entities are culled as a single point.
                xx1 = lipod_xy_stak(0, lipodixx(gp_mint))
                yy1 = lipod_xy_stak(1, lipodixx(gp_mint))
                If xx1 < left_scrn Then do_entity = False : Exit Function '>>>
                If xx1 > rght_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! < top_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! > bot_scrn Then do_entity = False : Exit Function '>>>

                xx1 = (xx1 - view_xx) / zoom_rrate
                yy1 = (yy1 - view_yy) / zoom_rrate

                nx1 = xx1 + screen_width_halff
                ny1 = yy1 + screen_height_halff

                ' `nw1` is computed here but nothing in this branch reads it.
                nw1 = 0.1 * map_units_factor / zoom_rrate
                If nw1 < 1.0! Then nw1 = 1.0!

                ' Apart from the magenta 12-pixel ring shown in snap mode, this branch draws
                ' nothing and does not touch `ents_drawn_counta`. It still returns True.
                If snap_moda = True Then
                    gp_pen.Color = Color.Magenta
                    gp_pen.Width = 2.0!
                    m_gra.DrawEllipse(gp_pen, nx1 - 6.0!, ny1 - 6.0!, 12.0!, 12.0!)
                End If

                do_entity = True

            ElseIf lipkode(gp_mint) = 30 Then 'points

                ' Code 30 is a point drawn as a small cross centred on its screen position.
                xx1 = lipod_xy_stak(0, lipodixx(gp_mint))
                yy1 = lipod_xy_stak(1, lipodixx(gp_mint))
                If xx1 < left_scrn Then do_entity = False : Exit Function '>>>
                If xx1 > rght_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! < top_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! > bot_scrn Then do_entity = False : Exit Function '>>>

                xx1 = (xx1 - view_xx) / zoom_rrate
                yy1 = (yy1 - view_yy) / zoom_rrate

                nx1 = xx1 + screen_width_halff
                ny1 = yy1 + screen_height_halff
                ' The cross half-size scales with zoom and is at least 1 pixel. For example, with
                ' `map_units_factor` 4 and `zoom_rrate` 0.5, `nw1` is 2, giving arms 4 pixels
                ' long.
                nw1 = 0.25! * map_units_factor / zoom_rrate
                If nw1 < 1.0! Then nw1 = 1.0!

                set_entity_color(gp_mint)

                ' Two pen strokes form a plus sign: one horizontal and one vertical through the
                ' centre.
                m_gra.DrawLine(dspar_pen, nx1 - nw1, ny1, nx1 + nw1, ny1)
                m_gra.DrawLine(dspar_pen, nx1, ny1 - nw1, nx1, ny1 + nw1)
                ents_drawn_counta += 1

                If snap_moda = True Then
                    gp_pen.Color = Color.Magenta
                    gp_pen.Width = 2.0!
                    m_gra.DrawEllipse(gp_pen, nx1 - 6.0!, ny1 - 6.0!, 12.0!, 12.0!)
                End If

                do_entity = True

            ElseIf lipkode(gp_mint) = 77 Then 'arrow

                ' Arc layout: slot 0 row 0 is the radius, slot 1 holds the start (row 0) and end
                ' (row 1) angles in degrees, and slot 2 is the centre. Both angles are shifted by
                ' 90 degrees and wrapped to stay at or below 360 before being used for the
                ' endpoints.
                sx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 1) + 90.0!
                sx2 = lipod_xy_stak(1, lipodixx(gp_mint) + 1) + 90.0!
                If sx1 > 360.0! Then sx1 -= 360.0!
                If sx2 > 360.0! Then sx2 -= 360.0!

                ' Each endpoint is the centre plus the `get_ofst_x_dub`/`get_ofst_y_dub` offset
                ' for the shifted angle and the radius.
                px1 = get_ofst_x_dub(sx1, lipod_xy_stak(0, lipodixx(gp_mint)))
                py1 = get_ofst_y_dub(sx1, lipod_xy_stak(0, lipodixx(gp_mint)))
                px1 += lipod_xy_stak(0, lipodixx(gp_mint) + 2)
                py1 = lipod_xy_stak(1, lipodixx(gp_mint) + 2) + py1

                px2 = get_ofst_x_dub(sx2, lipod_xy_stak(0, lipodixx(gp_mint)))
                py2 = get_ofst_y_dub(sx2, lipod_xy_stak(0, lipodixx(gp_mint)))
                px2 += lipod_xy_stak(0, lipodixx(gp_mint) + 2)
                py2 = lipod_xy_stak(1, lipodixx(gp_mint) + 2) + py2

                ' Culling looks only at the two endpoints, so an arc is skipped when both ends lie
                ' past the same edge.
                If px1 < left_scrn And px2 < left_scrn Then do_entity = False : Exit Function '>>>
                If px1 > rght_scrn And px2 > rght_scrn Then do_entity = False : Exit Function '>>>
                If py1 * -1.0! < top_scrn And py2 * -1.0! < top_scrn Then do_entity = False : Exit Function '>>>
                If py1 * -1.0! > bot_scrn And py2 * -1.0! > bot_scrn Then do_entity = False : Exit Function '>>>

                ' The sweep works out to end angle minus start angle, wrapped into 0 to 360. For
                ' example, start 30 and end 120 give 330 − 240 = 90. Start 300 and end 30 give 60
                ' − 330 = −270, which wraps to 90.
                sx1 = 360.0! - lipod_xy_stak(0, lipodixx(gp_mint) + 1)
                sx2 = 360.0! - lipod_xy_stak(1, lipodixx(gp_mint) + 1)
                sx1 -= sx2
                If sx1 < 0.0! Then sx1 += 360.0!

                ' Sweeps under one degree are drawn as a straight chord between the two endpoints.
                If sx1 < 1.0! Then

                    xx1 = (px1 - view_xx) / zoom_rrate
                    xx2 = (px2 - view_xx) / zoom_rrate
                    yy1 = (py1 - view_yy) / zoom_rrate
                    yy2 = (py2 - view_yy) / zoom_rrate

                    nx1 = xx1 + screen_width_halff
                    ny1 = yy1 + screen_height_halff
                    nw1 = xx2 + screen_width_halff
                    nh1 = yy2 + screen_height_halff
                    set_entity_color(gp_mint)
                    m_gra.DrawLine(dspar_pen, nx1, ny1, nw1, nh1)

                    ents_drawn_counta += 1
                    do_entity = True

                    Exit Function '>>>

                End If

                ' The arc's bounding square has its top-left corner at the centre minus the radius
                ' on both axes (`xx2` holds the radius for y as well). Its side is twice the
                ' radius divided by `zoom_rrate`.
                xx2 = lipod_xy_stak(0, lipodixx(gp_mint))
                xx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 2) - xx2
                yy1 = lipod_xy_stak(1, lipodixx(gp_mint) + 2) - xx2

                xx1 = (xx1 - view_xx) / zoom_rrate
                yy1 = (yy1 - view_yy) / zoom_rrate
                xx1 += screen_width_halff
                yy1 += screen_height_halff
                xx2 *= 2.0!
                xx2 /= zoom_rrate

                nw1 = xx2
                nx1 = xx1
                ny1 = yy1

                ' Arcs whose bounding square is under 4 pixels are skipped and return False.
                If nw1 < 4.0! Then do_entity = False : Exit Function '>>>

                set_entity_color(gp_mint)
                ' GDI+ measures `DrawArc` angles clockwise from the x axis. The arc starts at 360
                ' minus the end angle and sweeps `sx1` degrees.
                m_gra.DrawArc(dspar_pen, nx1, ny1, nw1, nw1, sx2, sx1)
                ents_drawn_counta += 1
                do_entity = True

            ElseIf lipkode(gp_mint) = 15 Then 'ellipse

                ' Code 15 stores its centre in slot 1. Slot 0 holds two radii: an outer one in row
                ' 0 and an inner one in row 1.
                xx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 1)
                yy1 = lipod_xy_stak(1, lipodixx(gp_mint) + 1)
                xx2 = lipod_xy_stak(0, lipodixx(gp_mint))
                yy2 = lipod_xy_stak(1, lipodixx(gp_mint))

                ' Culling uses the outer radius as the shape's extent around the centre.
                If xx1 + xx2 < left_scrn Then do_entity = False : Exit Function '>>>
                If xx1 - xx2 > rght_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! + xx2 < top_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! - xx2 > bot_scrn Then do_entity = False : Exit Function '>>>

                ' The shape is drawn as a ring: a circle at the mean radius with a pen as wide as
                ' the gap between the radii. For example, outer 10 and inner 6 give `zz1` = 4 and
                ' `zz2` = 8, so a 16-unit circle with a 4-unit pen covers radii 6 to 10.
                zz1 = xx2 - yy2
                zz2 = yy2 + zz1 / 2.0!
                xx1 -= zz2
                yy1 -= zz2
                xx1 = (xx1 - view_xx) / zoom_rrate
                yy1 = (yy1 - view_yy) / zoom_rrate
                nx1 = xx1 + screen_width_halff
                ny1 = yy1 + screen_height_halff
                xx2 = zz2 * 2.0!
                nw1 = xx2 / zoom_rrate
                If nw1 < 2.0! Then nw1 = 2.0!

                ' This pen width is why the width is reset at the top of every call.
                dspar_pen.Width = zz1 / zoom_rrate

                set_entity_color(gp_mint)
                m_gra.DrawEllipse(dspar_pen, nx1, ny1, nw1, nw1)
                ents_drawn_counta += 1

                If snap_moda = True Then
                    ' The snap ring is moved from the bounding box's corner to the circle's
                    ' centre.
                    nx1 += nw1 / 2.0! : ny1 += nw1 / 2.0!
                    gp_pen.Color = Color.Magenta
                    gp_pen.Width = 2.0!
                    m_gra.DrawEllipse(gp_pen, nx1 - 6.0!, ny1 - 6.0!, 12.0!, 12.0!)
                End If

                do_entity = True

            ElseIf lipkode(gp_mint) = 10 Then 'circle

                ' A circle stores its radius in slot 0 and its centre in slot 1.
                xx1 = lipod_xy_stak(0, lipodixx(gp_mint) + 1)
                yy1 = lipod_xy_stak(1, lipodixx(gp_mint) + 1)
                xx2 = lipod_xy_stak(0, lipodixx(gp_mint))

                If xx1 + xx2 < left_scrn Then do_entity = False : Exit Function '>>>
                If xx1 - xx2 > rght_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! + xx2 < top_scrn Then do_entity = False : Exit Function '>>>
                If yy1 * -1.0! - xx2 > bot_scrn Then do_entity = False : Exit Function '>>>

                ' Subtracting the radius from the centre gives the bounding square's top-left
                ' corner.
                xx1 -= xx2 : yy1 -= xx2
                xx1 = (xx1 - view_xx) / zoom_rrate
                yy1 = (yy1 - view_yy) / zoom_rrate

                nx1 = xx1 + screen_width_halff
                ny1 = yy1 + screen_height_halff
                xx2 *= 2.0!
                nw1 = xx2 / zoom_rrate
                ' Very small circles are still drawn with a diameter of at least 2 pixels, unlike
                ' arcs, which are dropped.
                If nw1 < 2.0! Then nw1 = 2.0!

                set_entity_color(gp_mint)
                m_gra.DrawEllipse(dspar_pen, nx1, ny1, nw1, nw1)
                ents_drawn_counta += 1

                If snap_moda = True Then
                    nx1 += nw1 / 2.0! : ny1 += nw1 / 2.0!
                    gp_pen.Color = Color.Magenta
                    gp_pen.Width = 2.0!
                    m_gra.DrawEllipse(gp_pen, nx1 - 6.0!, ny1 - 6.0!, 12.0!, 12.0!)
                End If

                do_entity = True

            ElseIf lipkode(gp_mint) = 63 Then 'text

                ' Text is skipped entirely while `ignore_dxf_textt` is set.
                If ignore_dxf_textt = True Then do_entity = False : Exit Function '>>>
                ' Text is culled only by its insertion point in slot 2.
                If lipod_xy_stak(0, lipodixx(gp_mint) + 2) < left_scrn Then do_entity = False : Exit Function '>>>
                If lipod_xy_stak(0, lipodixx(gp_mint) + 2) > rght_scrn Then do_entity = False : Exit Function '>>>
                If lipod_xy_stak(1, lipodixx(gp_mint) + 2) * -1.0! < top_scrn Then do_entity = False : Exit Function '>>>
                If lipod_xy_stak(1, lipodixx(gp_mint) + 2) * -1.0! > bot_scrn Then do_entity = False : Exit Function '>>>

                ' Slot 1 row 0 holds an index into the string table `lipod_texti`, not the text
                ' itself.
                tp = Trim(lipod_texti(lipod_xy_stak(0, lipodixx(gp_mint) + 1)))

                ' The stored height divided by `zoom_rrate` gives the font size in pixels.
                sx1 = lipod_xy_stak(0, lipodixx(gp_mint)) / zoom_rrate

                ' Text rendering under 5 pixels or over 1000 pixels is skipped.
                If sx1 < 5.0! Or sx1 > 1000.0! Then do_entity = False : Exit Function '>>>

                ' The previous font is disposed before a new one is created, so only one font
                ' object is held at a time.
                If pb_txta IsNot Nothing Then pb_txta.Dispose()
                pb_txta = New Font("Microsoft Sans Serif", sx1, GraphicsUnit.Pixel)

                xx1 = (lipod_xy_stak(0, lipodixx(gp_mint) + 2) - view_xx) / zoom_rrate
                yy1 = (lipod_xy_stak(1, lipodixx(gp_mint) + 2) - view_yy) / zoom_rrate

                xx1 += screen_width_halff
                yy1 += screen_height_halff

                nx1 = xx1
                ny1 = yy1
                ' Slot 0 row 1 holds the rotation angle. An angle of zero skips all transform
                ' work.
                sx2 = lipod_xy_stak(1, lipodixx(gp_mint))

                If sx2 = 0.0! Then
                    GoTo skipa
                End If

                ' `RotateTransform` turns the whole Graphics about its origin. To compensate, the
                ' insertion point is first rotated about the origin the opposite way, by bearing
                ' and distance, so the rotated drawing lands back at its screen position.
                sx2 = 360.0! - sx2
                sy1 = get_bearingd(0.0#, 0.0#, nx1, ny1 * -1.0#)
                zz2 = get_distance_double(0.0#, 0.0#, nx1, ny1 * -1.0#)
                sy1 += sx2 * -1.0!
                If sy1 > 360.0! Then sy1 -= 360.0!
                If sy1 < 0.0! Then sy1 += 360.0!
                nx1 = get_ofst_x_dub(sy1, zz2)
                ny1 = get_ofst_y_dub(sy1, zz2) * -1.0#
                m_gra.RotateTransform(sx2)
skipa:
                set_entity_color(gp_mint)
                gp_brush.Color = dspar_pen.Color
                ' The y position is raised by the font size because `DrawString` places text by
                ' its top-left corner.
                m_gra.DrawString(tp, pb_txta, gp_brush, nx1, ny1 - sx1)

                ' The rotation is reversed afterwards so that entities drawn later are not
                ' rotated.
                If sx2 = 0.0! Then
                    'dont undo rotation
                Else
                    m_gra.RotateTransform(sx2 * -1.0!)
                End If

                ents_drawn_counta += 1

                do_entity = True

            Else

                ' Any type code not handled above returns False without drawing.
                do_entity = False : Exit Function '>>>

            End If

            ' Exiting here keeps normal completion from falling into the error handler, which
            ' would reset the result to False.
            Exit Function '>>>

' Reached only through `On Error`: the call reports that nothing was drawn.
errhaa:
            do_entity = False

        End Function

    End Class

End Namespace
