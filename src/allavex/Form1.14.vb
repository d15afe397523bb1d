' Drawing helpers for the form's map view. Each one turns world coordinates into screen pixels by
' subtracting the view origin (view_xx, view_yy), dividing by zoom_rrate and adding half the
' screen size, then paints onto m_gra. loadup_new_canopy_offsetzxx fills the shared xya_plot_array
' with angle and x/y rows, and the polygon drawers then read rows 1 and 2 of that array back. All
' of these routines share form-level state: the scratch coordinates xx1..nh1, the gp_pen and
' gp_brush they recolour and resize, and the pb_txta font that every text call rebuilds. A caller
' therefore has to set the pen or brush again after any call that changes it.
Namespace allavex
Partial Public Class Form1
    Inherits Form

    Friend Sub loadup_new_canopy_offsetzxx(ByVal upplow_index As Integer, ByVal doing_upper As Boolean, ByVal sidez As Integer, ByVal start_anga As Integer)
        Dim loopy As Integer = 0
        ' seta 360, eastt 90, southt 180, westt 270
        Dim angca As Integer = 0
        xya_plot_array_count = 0
        ' The count is zeroed first so the loop below refills the array from slot 0. Each slot
        ' becomes one polygon vertex.
        chk_array("xya_redim", sidez, -1, True)
        ' Assigning the Double quotient to an Integer rounds it. For sidez 7, 51.43 becomes 51,
        ' and for sidez 16, 22.5 becomes 22 under banker's rounding. A sidez of 0 gives infinity,
        ' and converting that to Integer throws.
        Dim anginc As Integer = 360 / sidez
        Dim north_val, south_val, east_val, west_val As Single
        ' The four directional extents come from either the lower or the upper tree table for
        ' upplow_index. Each is scaled by map_units_factor before use.
        If doing_upper = False Then
            north_val = tree_data_north_lower(upplow_index) * map_units_factor
            south_val = tree_data_south_lower(upplow_index) * map_units_factor
            east_val = tree_data_east_lower(upplow_index) * map_units_factor
            west_val = tree_data_west_lower(upplow_index) * map_units_factor
        Else
            north_val = tree_data_north_upperr(upplow_index) * map_units_factor
            south_val = tree_data_south_upper(upplow_index) * map_units_factor
            east_val = tree_data_east_upper(upplow_index) * map_units_factor
            west_val = tree_data_west_upper(upplow_index) * map_units_factor
        End If
        angca = start_anga
        For loopy = 0 To sidez - 1
            ' Row 0 keeps the angle, and rows 1 and 2 keep the pixel_x and pixel_y values current
            ' after this call.
            get_xy_dub(angca, north_val, south_val, east_val, west_val)
            xya_plot_array(0, loopy) = angca
            xya_plot_array(1, loopy) = pixel_x
            xya_plot_array(2, loopy) = pixel_y
            xya_plot_array_count += 1
            angca = angca + anginc
            ' The angle wraps only when it goes past 360, so 360 itself stays 360. For example, a
            ' start of 350 plus a step of 22 gives 372, which becomes 12.
            If angca > 360 Then angca = angca - 360
        Next
    End Sub


    Friend Sub open_map_form()
        Dim new_form1 As New dxf_form
        ' The dialog blocks until it closes, and then its resources are released.
        new_form1.ShowDialog()
        new_form1.Dispose()
    End Sub
    Private Sub dsp_build_items(ByVal doref As Boolean) 'call to display all points and LINES when form loading
        ' Picked points are drawn only in these map modes. Connecting lines are drawn only in the
        ' subset tested below, which leaves out 1033, 1934 and 1983.
        If map_mode = 18001 Or _
           map_mode = 17001 Or _
           map_mode = 13001 Or _
           map_mode = 14001 Or _
           map_mode = 1033 Or _
           map_mode = 1043 Or _
           map_mode = 1934 Or _
           map_mode = 1944 Or _
           map_mode = 1983 Or _
           map_mode = 1984 Then

            ' A nonzero Integer counts as True here, so this block is skipped when there are no
            ' picks.
            If (xyz_pick_count) Then
                Dim loopy1 As Integer
                For loopy1 = 0 To xyz_pick_count - 1
                    ' The stored y is negated before drawing. draw_line does not flip y itself,
                    ' unlike the polygon drawers further down.
                    draw_picked_marker_cood_pixelrad(xyz_pick_arrayy(0, loopy1), xyz_pick_arrayy(1, loopy1) * -1, 0, "")
                    ' A line needs a previous point, so each pick from index 1 onward joins to the
                    ' one before it.
                    If loopy1 > 0 Then
                        If map_mode = 18001 Or _
                           map_mode = 17001 Or _
                           map_mode = 13001 Or _
                           map_mode = 14001 Or _
                           map_mode = 1043 Or _
                           map_mode = 1944 Or _
                           map_mode = 1984 Then
                            ' The pen is reset to red width 3 for every segment and left in that
                            ' state afterwards.
                            gp_pen.Width = 3
                            gp_pen.Color = Drawing.Color.Red
                            draw_line(-1, False, xyz_pick_arrayy(0, loopy1 - 1), _
                                      xyz_pick_arrayy(1, loopy1 - 1) * -1, _
                                      xyz_pick_arrayy(0, loopy1), xyz_pick_arrayy(1, loopy1) * -1, _
                                      0, 0)
                        End If
                    End If
                Next
                ' Repainting the picture box is optional, so a caller can batch several draws and
                ' refresh once.
                If doref Then mpb.Refresh()
            End If
        End If
    End Sub
    Private Sub get_xy_pos(ByVal angle As Double, ByVal length As Double) ' get xy offsets
        ' Angles are in degrees measured from +y. Sine feeds x and cosine feeds y, so 90° with
        ' length 10 gives px1 = 10 and py1 ≈ 0.
        px1 = Math.Sin(angle * (Math.PI / 180)) * length 'new point to/from xa1, za1
        py1 = Math.Cos(angle * (Math.PI / 180)) * length 'new point to/from xa1, za1
    End Sub
    Friend Sub draw_line_nostore(ByVal peno As Pen, ByVal txx1 As Double, ByVal tyy1 As Double, ByVal txx2 As Double, ByVal tyy2 As Double)
        ' World to screen: with view_xx 100, zoom_rrate 0.5 and a half width of 400, a world x of
        ' 150 maps to (50 / 0.5) + 400 = 500.
        xx1 = (txx1 - view_xx) / zoom_rrate
        xx2 = (txx2 - view_xx) / zoom_rrate
        yy1 = (tyy1 - view_yy) / zoom_rrate
        yy2 = (tyy2 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        xx2 = xx2 + screen_width_halff
        yy2 = yy2 + screen_height_halff
        nx1 = CSng(xx1)
        ny1 = CSng(yy1)
        nw1 = CSng(xx2)
        nh1 = CSng(yy2)
        ' Draws with the caller's pen and touches no counter or shared pen.
        m_gra.DrawLine(peno, nx1, ny1, nw1, nh1)
    End Sub
    Friend Sub draw_dxf_line(ByVal txx1 As Double, ByVal tyy1 As Double, ByVal txx2 As Double, ByVal tyy2 As Double, ByVal tzz1 As Double, ByVal tzz2 As Double)
        Dim a4 As Boolean
        xx1 = (txx1 - view_xx) / zoom_rrate
        xx2 = (txx2 - view_xx) / zoom_rrate
        yy1 = (tyy1 - view_yy) / zoom_rrate
        yy2 = (tyy2 - view_yy) / zoom_rrate
        ' Same transform as draw_line, with the half-screen offset added inside the Single
        ' conversion.
        nx1 = CSng(xx1 + screen_width_halff)
        ny1 = CSng(yy1 + screen_height_halff)
        nw1 = CSng(xx2 + screen_width_halff)
        nh1 = CSng(yy2 + screen_height_halff)
        a4 = snap_moda
        ' Uses dspar_pen and counts every line, with no off-screen test.
        m_gra.DrawLine(dspar_pen, nx1, ny1, nw1, nh1)
        ents_drawn_counta += 1
    End Sub
    Friend Function draw_line(ByVal dent As Integer, ByVal stor As Boolean, ByVal txx1 As Double, ByVal tyy1 As Double, ByVal txx2 As Double, ByVal tyy2 As Double, ByVal tzz1 As Double, ByVal tzz2 As Double) As Boolean
        xx1 = (txx1 - view_xx) / zoom_rrate
        xx2 = (txx2 - view_xx) / zoom_rrate
        yy1 = (tyy1 - view_yy) / zoom_rrate
        yy2 = (tyy2 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        xx2 = xx2 + screen_width_halff
        yy2 = yy2 + screen_height_halff
        nx1 = CSng(xx1)
        ny1 = CSng(yy1)
        nw1 = CSng(xx2)
        nh1 = CSng(yy2)
        ' When justdraw is set, both the culling and the counter are skipped and the line is
        ' always drawn.
        If justdraw = False Then
            ' Culling applies only for dent >= 0. A line is dropped only when both endpoints lie
            ' beyond the same edge of the picture box, so a line crossing the view is still drawn.
            If dent >= 0 Then
                If nx1 < 0 And nw1 < 0 Then Return False
                If ny1 < 0 And nh1 < 0 Then Return False
                If nx1 > mpb.Width And nw1 > mpb.Width Then Return False
                If ny1 > mpb.Height And nh1 > mpb.Height Then Return False
            End If
            ents_drawn_counta = ents_drawn_counta + 1
        End If
        m_gra.DrawLine(gp_pen, nx1, ny1, nw1, nh1)
        ' Both the culled path and the drawn path return False.
        Return False
    End Function
    Friend Sub draw_sym_text(ByVal naz As String, ByVal xx1 As Double, ByVal yy1 As Double, ByVal tsize As Single)
        ' never draws if too small - always draws centered
        naz = Trim(naz)
        If naz <> "" Then
            ' drawing centred
            tsize = tsize * map_units_factor / zoom_rrate
            If tsize >= 5 Then
                ' The previous shared font is disposed before it is replaced, because a new
                ' pixel-sized font is built on every call.
                If pb_txta IsNot Nothing Then pb_txta.Dispose()
                pb_txta = New Font("Microsoft Sans Serif", tsize, GraphicsUnit.Pixel)
                xx1 = (xx1 - view_xx) / zoom_rrate
                yy1 = (yy1 - view_yy) / zoom_rrate
                xx1 = xx1 + screen_width_halff
                yy1 = yy1 + screen_height_halff
                nx1 = CSng(xx1)
                ny1 = CSng(yy1)
                ' symbol_drawFormat_cent positions the string relative to the point instead of
                ' from its top-left corner.
                m_gra.DrawString(naz, pb_txta, gp_brush, nx1, ny1, symbol_drawFormat_cent)
            End If
        End If
    End Sub

    Friend Sub draw_tag_text(ByVal do_bord As Boolean, ByVal do_bg As Boolean, _
                             ByVal naz As String, ByVal xx1 As Double, ByVal yy1 As Double, _
                             ByVal tsize As Single, ByVal tofs As Single, ByVal centit As Boolean)
        ' drawing centred
        tsize = tsize * map_units_factor / zoom_rrate
        ' The offset is scaled the same way as the size and added to both x and y. The text
        ' therefore sits diagonally down and right of the point.
        tofs = tofs * map_units_factor / zoom_rrate
        If tsize < 5 Then Exit Sub
        ' Pixel sizes outside 5 to 1000 draw nothing. This also keeps very large fonts from being
        ' created at deep zoom.
        If tsize > 1000 Then Exit Sub
        If pb_txta IsNot Nothing Then pb_txta.Dispose()
        pb_txta = New Font("Microsoft Sans Serif", tsize, GraphicsUnit.Pixel)
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        nx1 = CSng(xx1 + tofs)
        ny1 = CSng(yy1 + tofs)
        naz = Trim(naz)
        If naz <> "" Then
            ' The text is measured only when a background or border is wanted. Centring happens
            ' only inside this branch, so centit has no effect on plain text.
            If do_bg Or do_bord Then
                sizeoftext = TextRenderer.MeasureText(naz, pb_txta)
                If centit = True Then
                    nx1 = CSng(nx1 - (sizeoftext.Width / 2))
                    ny1 = CSng(ny1 - (sizeoftext.Height / 2))
                End If
                ' The box is the measured text size placed at the (possibly centred) origin, so
                ' the fill and border line up with the string drawn below.
                text_op_rect = New Rectangle(CInt(nx1), CInt(ny1), sizeoftext.Width, sizeoftext.Height)
                If do_bg = True Then
                    m_gra.FillRectangle(Brushes.White, text_op_rect)
                End If
                If do_bord = True Then
                    m_gra.DrawRectangle(Pens.Black, text_op_rect)
                End If
            End If
            m_gra.DrawString(naz, pb_txta, gp_brush, nx1, ny1)
        End If
    End Sub
    Friend Sub draw_error_text(ByVal drawerr As Short, ByVal xx1 As Double, ByVal yy1 As Double)
        ' The font size is one map unit expressed in pixels. ny1 holds this size until it is
        ' reused as the y position.
        ny1 = CSng((1 * map_units_factor) / zoom_rrate)
        If ny1 < 5 Then Exit Sub
        If pb_txta IsNot Nothing Then pb_txta.Dispose()
        pb_txta = New Font("Microsoft Sans Serif", ny1, GraphicsUnit.Pixel)
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        nx1 = CSng(xx1)
        ' The label is raised by its own height so it sits above the point.
        ny1 = CSng(yy1 - ny1)
        ' gp_brush is left orange, or red when drawerr is 29, for whatever draws next.
        gp_brush.Color = Color.Orange
        If drawerr = 29 Then gp_brush.Color = Color.Red
        m_gra.DrawString("Error", pb_txta, gp_brush, nx1, ny1)
    End Sub
    Friend Sub draw_text(ByVal sumd As String, ByVal fontt As Font, ByVal xx1 As Double, ByVal yy1 As Double)
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        nx1 = CSng(xx1)
        ny1 = CSng(yy1)
        ' Unlike the sized text helpers, this draws with the caller's font at any zoom and uses
        ' the current gp_brush colour.
        m_gra.DrawString(sumd, fontt, gp_brush, nx1, ny1)
    End Sub
    Friend Sub draw_xya_arrayy(ByVal dindex As Integer, ByVal dcount As Integer, ByVal ssx As Double, ByVal ssy As Double)
        ' A polygon needs at least two points, and fewer than two also avoids allocating an empty
        ' array.
        If dcount < 2 Then Exit Sub
        Dim loopx As Integer
        Dim polarray(dcount - 1) As PointF
        For loopx = 0 To dcount - 1
            ' Vertices are read from rows 1 and 2, starting at dindex, and shifted by the ssx and
            ' ssy offsets.
            xx1 = xya_plot_array(1, dindex + loopx) + ssx
            yy1 = xya_plot_array(2, dindex + loopx) + ssy
            xx1 = (xx1 - view_xx) / zoom_rrate
            ' World y is negated so that increasing north runs up the screen.
            yy1 = ((yy1 * -1) - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff
            ' Coordinates are clamped to ±5000 px so that far-off vertices at high zoom stay
            ' within a range GDI+ draws without trouble.
            If xx1 > 5000 Then xx1 = 5000
            If xx1 < -5000 Then xx1 = -5000
            If yy1 > 5000 Then yy1 = 5000
            If yy1 < -5000 Then yy1 = -5000
            polarray(loopx).X = xx1
            polarray(loopx).Y = yy1
        Next
        gp_pen.Width = 3
        gp_pen.Color = Drawing.Color.Cyan
        ' The outline is cyan at width 3, and gp_pen keeps these settings afterwards.
        m_gra.DrawPolygon(gp_pen, polarray)
    End Sub
    Friend Function load_arrayy(ByVal dindex As Integer, ByVal dcount As Integer, ByVal ssx As Double, ByVal ssy As Double) As Boolean
        Return True
    End Function
    Private Sub reset_blips()
        Dim holdly As Short = 0
        ' Clears the four flags at indexes 0 through 3.
        While holdly <= 3
            blip_status(holdly) = False
            holdly += 1
        End While
    End Sub
    Friend Sub draw_canopy_array(ByVal gpi As Integer, ByVal dindex As Integer, _
                                ByVal dcount As Integer, ByVal ssx As Double, _
                                ByVal ssy As Double, ByVal draw_hatch As Boolean, _
                                ByVal is_selected As Boolean)
        If dcount < 2 Then Exit Sub
        Dim loopx As Integer
        Dim polarray(dcount - 1) As PointF
        ' Same read, offset, flip and clamp as draw_xya_arrayy.
        For loopx = 0 To dcount - 1
            xx1 = xya_plot_array(1, dindex + loopx) + ssx
            yy1 = xya_plot_array(2, dindex + loopx) + ssy
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = ((yy1 * -1) - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff
            If xx1 > 5000 Then xx1 = 5000
            If xx1 < -5000 Then xx1 = -5000
            If yy1 > 5000 Then yy1 = 5000
            If yy1 < -5000 Then yy1 = -5000
            polarray(loopx).X = xx1
            polarray(loopx).Y = yy1
        Next
        ' covered - if hatch = covered, takes hatch - if line  takes line
        If draw_hatch = True Then
            ' The fill colour comes from layer 9. When category fill colours are on, a nonzero
            ' category colour for gpi replaces it.
            gp_colour = Color.FromArgb(Clayer_systcoll(9))
            If use_cat_canopy_fill_cols = True And tree_data_catt_col(gpi) <> 0 Then
                gp_colour = Color.FromArgb(tree_data_catt_col(gpi))
            End If
            rr = gp_colour.R
            gg = gp_colour.G
            bb = gp_colour.B
            ' Only the RGB of the chosen colour is kept, and the alpha is replaced by the layer 9
            ' opacity.
            gp_colour = Color.FromArgb(Clayer_opa(9), rr, gg, bb)
            gp_brush.Color = gp_colour
            m_gra.FillPolygon(gp_brush, polarray)
        End If
        gp_pen.Width = 1
        ' The outline uses layer 10, or the nonzero category colour when category line colours are
        ' on. Its width is 1, or 2 in bold mode.
        gp_pen.Color = Color.FromArgb(Clayer_systcoll(10))
        If use_cat_canopy_line_cols = True And tree_data_catt_col(gpi) <> 0 Then
            gp_pen.Color = Color.FromArgb(tree_data_catt_col(gpi))
        End If
        If canopy_bold_line = True Then
            gp_pen.Width = 2
        End If
        m_gra.DrawPolygon(gp_pen, polarray)
    End Sub

    Friend Sub draw_house_shadow_arrayy(ByVal dcount As Integer, ByVal draw_hatch As Boolean, ByVal is_selected As Boolean)
        Dim loopx As Integer
        Dim polarray() As Drawing.PointF
        ' The check comes before the ReDim so that a count below 2 never sizes the array.
        If dcount < 2 Then Exit Sub
        ReDim polarray(dcount - 1)
        Dim dxmin As Single
        Dim dymin As Single
        Dim dxmax As Single
        Dim dymax As Single
        For loopx = 0 To dcount - 1
            ' Rows 1 and 2 are always read from slot 0 with no index or offset, so the shadow must
            ' be the only shape in the array.
            xx1 = xya_plot_array(1, loopx)
            yy1 = xya_plot_array(2, loopx)
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = ((yy1 * -1) - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff
            If xx1 > 5000 Then xx1 = 5000
            If xx1 < -5000 Then xx1 = -5000
            If yy1 > 5000 Then yy1 = 5000
            If yy1 < -5000 Then yy1 = -5000
            ' The first vertex seeds the bounding box, and later vertices widen it. All values are
            ' already clamped to ±5000.
            If loopx = 0 Then
                dxmin = CSng(xx1)
                dxmax = CSng(xx1)
                dymin = CSng(yy1)
                dymax = CSng(yy1)
            Else
                If xx1 < dxmin Then dxmin = CSng(xx1)
                If xx1 > dxmax Then dxmax = CSng(xx1)
                If yy1 < dymin Then dymin = CSng(yy1)
                If yy1 > dymax Then dymax = CSng(yy1)
            End If
            polarray(loopx).X = xx1
            polarray(loopx).Y = yy1
        Next
        ' Nothing is drawn when the whole bounding box lies past one edge of the picture box. A
        ' partly visible shadow is still drawn.
        If dxmin > mpb.Width Then Exit Sub
        If dxmax < 0 Then Exit Sub
        If dymin > mpb.Height Then Exit Sub
        If dymax < 0 Then Exit Sub

        ' covered - if hatch = covered, takes hatch - if line  takes line
        If draw_hatch = True Then
            gp_colour = Color.FromArgb(Clayer_systcoll(14))
            rr = gp_colour.R
            gg = gp_colour.G
            bb = gp_colour.B
            ' The fill uses the RGB of layer 14 with the alpha replaced by the layer 14 opacity.
            gp_colour = Color.FromArgb(Clayer_opa(14), rr, gg, bb)
            gp_brush.Color = gp_colour
            m_gra.FillPolygon(gp_brush, polarray)
        End If
        ' The pen is set to layer 15 even when the outline is turned off, so gp_pen changes either
        ' way.
        gp_pen.Width = 1
        gp_pen.Color = Color.FromArgb(Clayer_systcoll(15))
        If show_structure_shadow_line = True Then
            m_gra.DrawPolygon(gp_pen, polarray)
        End If
    End Sub
    Friend Sub draw_house_shadow_rect(ByVal tia As Integer)
        gp_pen.Width = 3
        gp_pen.Color = Drawing.Color.Blue
        Dim ssssf As Double = map_units_factor_inverse
        ' A spot is marked at the rectangle centre before the outline is drawn.
        draw_spot_circle(False, True, houses_rebuild_centar(0, tia), houses_rebuild_centar(1, tia))
        Dim polarray(3) As PointF

        ' The corners go around the perimeter in order: (−w/2, −h/2), (+w/2, −h/2), (+w/2, +h/2),
        ' (−w/2, +h/2). For a centre of (10, 20), width 4 and height 2, that gives (8, 19), (12,
        ' 19), (12, 21), (8, 21), so the polygon does not cross itself.
        xx1 = houses_rebuild_centar(0, tia) - (houses_rebuild_widdy(tia) / 2)
        yy1 = houses_rebuild_centar(1, tia) - (houses_rebuild_hgtyy(tia) / 2)
        xx1 = (xx1 - view_xx) / zoom_rrate
        ' y is multiplied by 1 instead of −1, so this rectangle is not flipped the way the
        ' array-based shadows are. No clamping is applied either.
        yy1 = ((yy1 * 1) - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        polarray(0).X = xx1
        polarray(0).Y = yy1

        xx1 = houses_rebuild_centar(0, tia) + (houses_rebuild_widdy(tia) / 2)
        yy1 = houses_rebuild_centar(1, tia) - (houses_rebuild_hgtyy(tia) / 2)
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = ((yy1 * 1) - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        polarray(1).X = xx1
        polarray(1).Y = yy1

        xx1 = houses_rebuild_centar(0, tia) + (houses_rebuild_widdy(tia) / 2)
        yy1 = houses_rebuild_centar(1, tia) + (houses_rebuild_hgtyy(tia) / 2)
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = ((yy1 * 1) - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        polarray(2).X = xx1
        polarray(2).Y = yy1

        xx1 = houses_rebuild_centar(0, tia) - (houses_rebuild_widdy(tia) / 2)
        yy1 = houses_rebuild_centar(1, tia) + (houses_rebuild_hgtyy(tia) / 2)
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = ((yy1 * 1) - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        polarray(3).X = xx1
        polarray(3).Y = yy1

        m_gra.DrawPolygon(gp_pen, polarray)


    End Sub
    Friend Sub draw_true_shadow_array(ByVal gpi As Integer, ByVal dindex As Integer, _
                                    ByVal dcount As Integer, ByVal ssx As Double, _
                                    ByVal ssy As Double, ByVal draw_hatch As Boolean, _
                                    ByVal is_selected As Boolean, ByVal doing_pt_edge As Boolean)
        If dcount < 2 Then Exit Sub
        Dim loopx As Integer
        Dim polarray(dcount - 1) As PointF
        ' Same read, offset, flip and clamp as the other array drawers.
        For loopx = 0 To dcount - 1
            xx1 = xya_plot_array(1, dindex + loopx) + ssx
            yy1 = xya_plot_array(2, dindex + loopx) + ssy
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = ((yy1 * -1) - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff
            If xx1 > 5000 Then xx1 = 5000
            If xx1 < -5000 Then xx1 = -5000
            If yy1 > 5000 Then yy1 = 5000
            If yy1 < -5000 Then yy1 = -5000
            polarray(loopx).X = xx1
            polarray(loopx).Y = yy1
        Next
        ' covered - if hatch = covered, takes hatch - if line  takes line
        If draw_hatch = True Then
            ' An unselected shadow gets a translucent solid fill from layer 0, or from the nonzero
            ' category colour when category fill colours are on. The alpha comes from the layer 0
            ' opacity.
            If is_selected = False Then
                gp_colour = Color.FromArgb(Clayer_systcoll(0))
                If use_cat_truefill_cols = True And tree_data_catt_col(gpi) <> 0 Then
                    gp_colour = Color.FromArgb(tree_data_catt_col(gpi))
                End If
                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B
                gp_colour = Color.FromArgb(Clayer_opa(0), rr, gg, bb)
                gp_brush.Color = gp_colour
                m_gra.FillPolygon(gp_brush, polarray)
            Else
                gp_colour = Color.FromArgb(Clayer_systcoll(1))
                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B
                ' A selected shadow gets a dotted-diamond hatch in the layer 1 colour over a
                ' transparent background. The previous shared hatchBrush is disposed before it is
                ' rebuilt.
                If hatchBrush IsNot Nothing Then hatchBrush.Dispose()
                hatchBrush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.DottedDiamond, gp_colour, Color.Transparent)
                m_gra.FillPolygon(hatchBrush, polarray)
                gp_pen.Color = Color.FromArgb(Clayer_systcoll(1))
                gp_pen.Width = 2
            End If
        End If
        ' The outline settings are applied in order of priority: layer 1 colour, then the category
        ' colour, then bold width. A point-edge draw overrides all of them with a dashed red line
        ' at width 2.
        gp_pen.Width = 1
        gp_pen.Color = Color.FromArgb(Clayer_systcoll(1))
        If use_cat_trueLine_cols = True And tree_data_catt_col(gpi) <> 0 Then
            gp_pen.Color = Color.FromArgb(tree_data_catt_col(gpi))
        End If
        If true_bold_linea = True Then
            gp_pen.Width = 2
        End If
        If doing_pt_edge = True Then
            gp_pen.DashStyle = Drawing2D.DashStyle.Dash
            gp_pen.Width = 2
            gp_pen.Color = Drawing.Color.Red
        End If
        m_gra.DrawPolygon(gp_pen, polarray)
        ' The dash style is set back to solid so that later users of the shared pen do not draw
        ' dashed lines.
        gp_pen.DashStyle = Drawing2D.DashStyle.Solid

    End Sub
End Class
End Namespace
