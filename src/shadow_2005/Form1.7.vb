' Drawing and export routines for the form: they paint tree canopy outlines, shadow polygons, area
' overlays and message boxes onto the shared graphics surface m_gra, write a line-command script
' describing an area around a tree, and rebuild the area and tree menus. The methods pass data
' through form-level scratch fields (x1, y1, x2, y2, actual_x, actual_y, com, loop1_short,
' cas1_short), so a call can overwrite values another method left behind, and send_op_screen
' relies on the caller setting them first. Shadow edges live in alizon/alizon_x and dano/dano_x,
' indexed by column offset plus 400 for columns -400..400, each column 250 units wide, with slot 0
' the first edge and slot 1 the second.
Imports System.math
Imports System.Drawing.Drawing2D
Imports System.IO
Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a text script to the path figgy: a circle at the relative origin, then a closed line
    ''' through the five corners of the current area, each written as an offset in millimetres from
    ''' the previous point.
    ''' </summary>
    Private Sub acad_object(ByVal figgy As String)
        Dim cas_byte As Byte
        Dim outt As StreamWriter
        Dim sclfact As Short = 1

        ' When acad_unit is set, every written value is divided by 1000, so the radius 500 comes
        ' out as 0.5.
        If acad_unit = True Then
            sclfact = 1000
        End If
        ' FileMode.Create replaces any existing file at figgy.
        outt = New StreamWriter(File.Open(figgy, FileMode.Create))
        cas_byte = 0
        outt.WriteLine("circle")
        outt.WriteLine("@0,0")
        outt.WriteLine(500 / sclfact)
        outt.WriteLine("line")
        ' Corner 0 relative to the current tree: X is negated and Y is kept, so with the tree at
        ' pixel (100,100), corner (110,90) and 2 mm per pixel, the first step is "@20,20".
        cas_x_single = (trees_xpos(current_tree) - areas_poz(current_area - 1, 0, 0)) * picked_mm_per_pix
        cas_y_single = (trees_ypos(current_tree) - areas_poz(current_area - 1, 0, 1)) * picked_mm_per_pix
        x2 = cas_x_single * -1
        y2 = cas_y_single
        outt.WriteLine("@" & x2 / sclfact & "," & y2 / sclfact)
        x1 = x2
        y1 = y2
        ' Corners 1 to 4 are written as differences from the previous corner, because each "@"
        ' step is relative; x1/y1 hold the previous absolute corner after each pass.
        For loop1_short = 1 To 4
            cas_x_single = (trees_xpos(current_tree) - areas_poz(current_area - 1, loop1_short, 0)) * picked_mm_per_pix
            cas_y_single = (trees_ypos(current_tree) - areas_poz(current_area - 1, loop1_short, 1)) * picked_mm_per_pix
            cas_x_single = cas_x_single * -1
            x1 = cas_x_single - x1
            y1 = cas_y_single - y1
            outt.WriteLine("@" & x1 / sclfact & "," & y1 / sclfact)
            x1 = cas_x_single
            y1 = cas_y_single
        Next loop1_short
        ' "c" closes the line back to its first point.
        outt.WriteLine("c")
        outt.Close()
    End Sub

    ''' <summary>
    ''' Draws the 360-step canopy outline around screen point (cenx, ceny), reading pixel_x/pixel_y
    ''' after each get_csp_mod or get_csp_nomod call, where modit picks which of the two fills them.
    ''' </summary>
    Private Sub dsp_csprd(ByVal scol As Byte, ByVal which As Byte, ByVal tonk As Byte, ByVal cenx As Single, ByVal ceny As Single, ByVal modit As Boolean)
        gp_brush.Color = colour_canopy
        gp_pen.Color = colour_canopy
        gp_bold.Color = colour_canopy
        ' Step 359 is fetched first so that the segment drawn at step 0 joins the outline's last
        ' point to its first.
        If modit = True Then
            get_csp_mod(359, which, tonk)
        Else
            get_csp_nomod(359, which, tonk)
        End If
        ' Y is subtracted because pixel_y grows upward while screen Y grows downward; both offsets
        ' are divided by the zoom.
        cas_x_single = cenx + (pixel_x / gfx_zoom)
        cas_y_single = ceny - (pixel_y / gfx_zoom)
        For loop1_short = 0 To 359
            If modit = True Then
                get_csp_mod(loop1_short, which, tonk)
            Else
                get_csp_nomod(loop1_short, which, tonk)
            End If
            x1 = cas_x_single
            y1 = cas_y_single
            x2 = cenx + (pixel_x / gfx_zoom)
            y2 = ceny - (pixel_y / gfx_zoom)
            ' scol 0 uses the canopy colour (bold pen when bold_canopy), 1 red, 2 blue; any other
            ' value draws nothing.
            If scol = 0 Then
                If bold_canopy = True Then
                    m_gra.DrawLine(gp_bold, x1, y1, x2, y2)
                Else
                    m_gra.DrawLine(gp_pen, x1, y1, x2, y2)
                End If
            End If
            If scol = 1 Then m_gra.DrawLine(Pens.Red, x1, y1, x2, y2)
            If scol = 2 Then m_gra.DrawLine(Pens.Blue, x1, y1, x2, y2)
            cas_x_single = x2
            cas_y_single = y2
        Next loop1_short
    End Sub

    ''' <summary>
    ''' Lowers cmin by imin, holding it at 120 or above, then redraws the screen.
    ''' </summary>
    Private Sub red_min(ByVal imin As Byte)
        cmin = cmin - imin
        If cmin < 120 Then cmin = 120
        dsp_scrn()
    End Sub
    ''' <summary>
    ''' Raises cmin by imin, holding it at 1320 or below, then redraws the screen.
    ''' </summary>
    Private Sub inc_min(ByVal imin As Byte)
        cmin = cmin + imin
        If cmin > 1320 Then cmin = 1320
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Keeps the first item of are_menu and adds one clone of ap_menu per extra area, so the menu
    ''' ends with tot_areas items when that is at least 1.
    ''' </summary>
    Private Sub update_area_menu()
        Dim z_men As MenuItem
        If are_menu.MenuItems.Count > 1 Then
            ' The For bound is evaluated once, so removing at index 1 Count-1 times strips every
            ' item but the first.
            For cas1_short = 0 To are_menu.MenuItems.Count - 2
                are_menu.MenuItems.RemoveAt(1)
            Next cas1_short
        End If
        If tot_areas > 1 Then
            For cas1_short = 0 To tot_areas - 2
                z_men = ap_menu.CloneMenu()
                are_menu.MenuItems.Add(z_men)
            Next cas1_short
        End If
    End Sub

    ''' <summary>
    ''' Same rebuild as the area menu, using st_menu clones so par_menu ends with total_trees items.
    ''' </summary>
    Private Sub update_tree_menu()
        Dim z_men As MenuItem
        If par_menu.MenuItems.Count > 1 Then
            For cas1_short = 0 To par_menu.MenuItems.Count - 2
                par_menu.MenuItems.RemoveAt(1)
            Next cas1_short
        End If
        If total_trees > 1 Then
            For cas1_short = 0 To total_trees - 2
                z_men = st_menu.CloneMenu()
                par_menu.MenuItems.Add(z_men)
            Next cas1_short
        End If
    End Sub

    ''' <summary>
    ''' Shows tuxt 15 pixels right and below the last pick point; an empty string shows nothing.
    ''' </summary>
    Private Sub do_mmess(ByVal mtype As Boolean, ByVal tuxt As String)
        If tuxt = "" Then Exit Sub
        If mtype = True Then
            sop_lab.Text = tuxt
            sop_lab.Left = pb_main.Left + pb_main_xpick + 15
            sop_lab.Top = pb_main.Top + pb_main_ypick + 15
            sop_lab.Visible = True
        Else
            ' The box is sized from the measured text plus 4 pixels of height, with the text inset
            ' by 1 and 3 pixels.
            stringSize = m_gra.MeasureString(tuxt, pb_txt)
            x1 = pb_main_xpick + 15
            y1 = pb_main_ypick + 15
            x2 = stringSize.Width
            y2 = stringSize.Height + 4
            m_gra.FillRectangle(Brushes.Orange, x1, y1, x2, y2)
            m_gra.DrawRectangle(Pens.Black, x1, y1, x2, y2)
            m_gra.DrawString(tuxt, pb_txt, Brushes.Black, x1 + 1, y1 + 3)
        End If
    End Sub

    ''' <summary>
    ''' Clearing aliz_state makes the next do_shadey call with wtx set recompute the shadow through
    ''' fruggy.
    ''' </summary>
    Private Sub clear_ali()
        aliz_state = False
    End Sub

    ''' <summary>
    ''' Computes and optionally draws a shadow polygon for tree teep; dizp False only computes, wtx
    ''' selects the tree's own slot and colours, cob switches to the highlight colours.
    ''' </summary>
    Private Sub do_shadey(ByVal dizp As Boolean, ByVal wtx As Boolean, ByVal teep As Byte, ByVal gn As Short, ByVal gd As Byte, ByVal gm As Byte, ByVal cob As Boolean)
        Dim cas_single1 As Single
        Dim cas_single2 As Single
        Dim vil_paslk As Integer
        Dim knee As Byte
        ' With wtx False the shadow is read from slot 0 of alizon instead of slot teep.
        knee = teep
        If wtx = False Then knee = 0
        ' A cached result is reused only when wtx is set and aliz_state is True; the wait label is
        ' shown only around that slower path.
        If aliz_state = False Or wtx = False Then
            If wtx = True Then
                pro_lab.Text = "PROCESSING - Please Wait"
                pro_lab.Visible = True
                pro_lab.Refresh()
            End If
            fruggy(wtx, teep, gn, gd, gm)
        End If
        If dizp = False Then Exit Sub
        vil_paslk = 0
        ' Screen position of the tree; shadow offsets are added to it after division by gfx_zoom.
        actual_x = (trees_xpos(teep) - window_x) * bit_zoom
        actual_y = (trees_ypos(teep) - window_y) * bit_zoom
        ' 1603 points covers both edges of all 801 columns (1602) with room to spare; unused
        ' entries are trimmed below.
        com = New System.Drawing.Point(1602) {}
        vil_paslk = 0
        ' First edge left to right, then second edge right to left, so the points trace one closed
        ' outline; a zero first edge marks an empty column and skips it in both passes.
        For loop1_short = -400 To 400
            If alizon(knee, loop1_short + 400, 0) <> 0 Then
                x1 = alizon_x(knee, loop1_short + 400, 0)
                y1 = alizon(knee, loop1_short + 400, 0)
                x1 = actual_x + (x1 / gfx_zoom)
                y1 = actual_y + (y1 / gfx_zoom)
                com(vil_paslk).X = Int(x1)
                com(vil_paslk).Y = Int(y1)
                vil_paslk = vil_paslk + 1
            End If
        Next loop1_short
        cas1_short = 400
        For loop1_short = -400 To 400
            If alizon(knee, cas1_short + 400, 0) <> 0 Then
                x1 = alizon_x(knee, cas1_short + 400, 1)
                y1 = alizon(knee, cas1_short + 400, 1)
                x1 = actual_x + (x1 / gfx_zoom)
                y1 = actual_y + (y1 / gfx_zoom)
                com(vil_paslk).X = Int(x1)
                com(vil_paslk).Y = Int(y1)
                vil_paslk = vil_paslk + 1
            End If
            cas1_short = cas1_short - 1
        Next loop1_short
        If vil_paslk > 0 Then
            ' Trimming drops the unused points so FillPolygon and DrawPolygon see only real
            ' vertices.
            ReDim Preserve com(0 To vil_paslk - 1)
            If thatch = True Then
                If wtx = False Then
                    rr = colour_tts.R
                    gg = colour_tts.G
                    bb = colour_tts.B
                    gp_colour = Drawing.Color.FromArgb(xshad_opacity, rr, gg, bb)
                Else
                    rr = colour_trs.R
                    gg = colour_trs.G
                    bb = colour_trs.B
                    gp_colour = Drawing.Color.FromArgb(tshad_opacity, rr, gg, bb)
                End If
                gp_brush.Color = gp_colour
                ' cob overrides the fill colour chosen above with colour_tbs and bshad_opacity.
                If cob = True Then
                    rr = colour_tbs.R
                    gg = colour_tbs.G
                    bb = colour_tbs.B
                    gp_colour = Drawing.Color.FromArgb(bshad_opacity, rr, gg, bb)
                    gp_brush.Color = gp_colour
                End If
                m_gra.FillPolygon(gp_brush, com)
            End If
            If outline = True Then
                If bold_shad = False Then
                    gp_pen.Color = colour_ttso
                    If cob = True Then gp_pen.Color = Color.Yellow
                    m_gra.DrawPolygon(gp_pen, com)
                Else
                    gp_bold.Color = colour_ttso
                    If cob = True Then gp_bold.Color = Color.Yellow
                    m_gra.DrawPolygon(gp_bold, com)
                End If
            End If
        End If
        pro_lab.Visible = False
    End Sub

    ''' <summary>
    ''' Marks which shadow edge points of tree 1 fall inside area 0: scans the area's five corners
    ''' with scan_point_shadow, then circles in green each edge point that do_point_area reports
    ''' inside.
    ''' </summary>
    Private Sub do_detect()
        Dim cas_int As Integer
        Dim cas_single1, cas_single2 As Single
        Dim gotcha As Boolean
        For loop1_short = 0 To 4
            actual_x = areas_poz(0, loop1_short, 0)
            actual_y = areas_poz(0, loop1_short, 1)
            gotcha = scan_point_shadow(1, actual_x, actual_y)
            If gotcha = True Then
            End If
        Next loop1_short
        gotcha = False
        For loop1_short = -400 To 400
            If alizon(0, loop1_short + 400, 0) <> 0 Then
                x1 = alizon_x(0, loop1_short + 400, 0)
                y1 = alizon(0, loop1_short + 400, 0)
                actual_x = trees_xpos(1)
                actual_y = trees_ypos(1)
                ' Edge offsets are divided by picked_mm_per_pix to turn them back into map pixels
                ' for the area test, then redrawn in screen units for the marker.
                x1 = actual_x + (x1 / picked_mm_per_pix)
                y1 = actual_y + (y1 / picked_mm_per_pix)
                gotcha = do_point_area(x1, y1, 0)
                If gotcha = True Then
                    actual_x = (trees_xpos(1) - window_x) * bit_zoom
                    actual_y = (trees_ypos(1) - window_y) * bit_zoom
                    x1 = alizon_x(0, loop1_short + 400, 0)
                    y1 = alizon(0, loop1_short + 400, 0)
                    x1 = actual_x + (x1 / gfx_zoom)
                    y1 = actual_y + (y1 / gfx_zoom)
                    m_gra.DrawEllipse(Pens.Green, x1 - 6, y1 - 6, 12, 12)
                End If

            End If
        Next loop1_short
        ' The second edge is walked from column 400 down to -400, keyed on the first edge's
        ' nonzero value as in do_shadey.
        cas_int = 400
        For loop1_short = -400 To 400
            If alizon(0, cas_int + 400, 0) <> 0 Then
                x1 = alizon_x(0, cas_int + 400, 1)
                y1 = alizon(0, cas_int + 400, 1)
                actual_x = trees_xpos(1)
                actual_y = trees_ypos(1)
                x1 = actual_x + (x1 / picked_mm_per_pix)
                y1 = actual_y + (y1 / picked_mm_per_pix)
                gotcha = do_point_area(x1, y1, 0)
                If gotcha = True Then
                    actual_x = (trees_xpos(1) - window_x) * bit_zoom
                    actual_y = (trees_ypos(1) - window_y) * bit_zoom
                    x1 = alizon_x(0, cas_int + 400, 1)
                    y1 = alizon(0, cas_int + 400, 1)
                    x1 = actual_x + (x1 / gfx_zoom)
                    y1 = actual_y + (y1 / gfx_zoom)
                    m_gra.DrawEllipse(Pens.Green, x1 - 6, y1 - 6, 12, 12)
                End If
            End If
            cas_int = cas_int - 1
        Next loop1_short
        pro_lab.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the outline stored in dano slot boo, placed at tree knee, skipping any point identical
    ''' to the previously added one so repeated vertices are not emitted.
    ''' </summary>
    Private Sub do_aria(ByVal boo As Byte, ByVal knee As Byte)
        Dim vil_org As Integer = 0
        actual_x = (trees_xpos(knee) - window_x) * bit_zoom
        actual_y = (trees_ypos(knee) - window_y) * bit_zoom
        com = New System.Drawing.Point(1602) {}
        x2 = 0
        y2 = 0
        vil_org = 0
        For loop1_short = -400 To 400
            ' Each edge has its own dano_cont flag, so a column may contribute to one edge but not
            ' the other.
            If dano_cont(boo, loop1_short + 400, 0) = False Then Continue For
            x1 = dano_x(boo, loop1_short + 400, 0)
            y1 = dano(boo, loop1_short + 400, 0)
            x1 = actual_x + (x1 / gfx_zoom)
            y1 = actual_y + (y1 / gfx_zoom)
            If x2 = x1 And y2 = y1 Then Continue For
            com(vil_org).X = Int(x1)
            com(vil_org).Y = Int(y1)
            vil_org += 1
            x2 = x1 : y2 = y1
        Next loop1_short
        cas1_short = 400
        For loop1_short = -400 To 400
            If dano_cont(boo, cas1_short + 400, 1) = True Then
                x1 = dano_x(boo, cas1_short + 400, 1)
                y1 = dano(boo, cas1_short + 400, 1)
                x1 = actual_x + (x1 / gfx_zoom)
                y1 = actual_y + (y1 / gfx_zoom)
                If Not (x2 = x1 And y2 = y1) Then
                    com(vil_org).X = Int(x1)
                    com(vil_org).Y = Int(y1)
                    vil_org += 1
                    x2 = x1 : y2 = y1
                End If
            End If
            cas1_short = cas1_short - 1
        Next loop1_short
        If vil_org > 0 Then
            ' Colour by slot with alpha 122: 0 green, 1 red, 2 blue, any other value olive.
            gp_colour = Drawing.Color.FromArgb(122, 128, 128, 0)
            If boo = 0 Then gp_colour = Drawing.Color.FromArgb(122, 0, 128, 0)
            If boo = 1 Then gp_colour = Drawing.Color.FromArgb(122, 128, 0, 0)
            If boo = 2 Then gp_colour = Drawing.Color.FromArgb(122, 0, 0, 128)
            gp_brush.Color = gp_colour
            ReDim Preserve com(0 To vil_org - 1)
            m_gra.FillPolygon(gp_brush, com)
        End If
    End Sub

    ''' <summary>
    ''' Draws dano slot boo as one translucent 250-unit-wide bar per column, anchored at the
    ''' top-left corner of the bounding box of the current area's five corners.
    ''' </summary>
    Private Sub do_multi_aria(ByVal boo As Byte, ByVal knee As Byte)
        Dim cas_short As Short
        Dim cas_single1 As Single = areas_poz(current_area - 1, 0, 0)
        Dim cas_single2 As Single = areas_poz(current_area - 1, 0, 1)
        For loop1_short = 1 To 4
            If areas_poz(current_area - 1, loop1_short, 0) < cas_single1 Then cas_single1 = areas_poz(current_area - 1, loop1_short, 0)
            If areas_poz(current_area - 1, loop1_short, 1) < cas_single2 Then cas_single2 = areas_poz(current_area - 1, loop1_short, 1)
        Next loop1_short
        actual_x = (cas_single1 - window_x) * bit_zoom
        actual_y = (cas_single2 - window_y) * bit_zoom
        cas_short = 0
        ' A column is drawn when either edge flag is set; each bar spans from the first edge to
        ' the second.
        For loop1_short = -400 To 400
            If Not (dano_cont(boo, loop1_short + 400, 0) = False And dano_cont(boo, loop1_short + 400, 1) = False) Then
                x1 = loop1_short * 250
                y1 = dano(boo, loop1_short + 400, 0)
                x1 = actual_x + (x1 / gfx_zoom)
                y1 = actual_y + (y1 / gfx_zoom)
                x2 = 250 / gfx_zoom
                y2 = (dano(boo, loop1_short + 400, 1) - dano(boo, loop1_short + 400, 0)) / gfx_zoom
                gp_colour = Drawing.Color.FromArgb(122, 44, 128, 99)
                If boo <> 0 Then gp_colour = Drawing.Color.FromArgb(122, 128, 0, 0)
                ' cas_short advances on every column, drawn or not, so it equals (column index +
                ' 400) mod 5; only its value 0 keeps the slot-based colour, values 1 to 4 override
                ' it.
                If cas_short = 1 Then gp_colour = Drawing.Color.FromArgb(122, 128, 0, 0)
                If cas_short = 2 Then gp_colour = Drawing.Color.FromArgb(122, 0, 128, 128)
                If cas_short = 3 Then gp_colour = Drawing.Color.FromArgb(122, 60, 60, 128)
                If cas_short = 4 Then gp_colour = Drawing.Color.FromArgb(122, 55, 55, 88)
                gp_brush.Color = gp_colour
                m_gra.FillRectangle(gp_brush, x1, y1, x2, y2)
            End If
            cas_short = cas_short + 1
            If cas_short = 5 Then cas_short = 0
        Next loop1_short
    End Sub

    ''' <summary>
    ''' Converts the offset in x1/y1 to screen coordinates from actual_x/actual_y and draws a blue
    ''' segment from the previous point x2/y2, then makes it the previous point; the caller must set
    ''' all of these before the first call.
    ''' </summary>
    Private Sub send_op_screen()
        x1 = actual_x + (x1 / gfx_zoom)
        y1 = actual_y + (y1 / gfx_zoom)
        m_gra.DrawLine(Pens.Blue, x2, y2, x1, y1)
        x2 = x1
        y2 = y1
    End Sub

    ''' <summary>
    ''' Tests whether map point (map_x, map_y) lies inside the slot 0 shadow of tree take, drawing a
    ''' red ring at it, a blue ring if its column has an edge, and a black ring if it is inside;
    ''' overwrites actual_x/actual_y and x1/y1.
    ''' </summary>
    Private Function scan_point_shadow(ByVal take As Byte, ByVal map_x As Single, ByVal map_y As Single) As Boolean
        actual_x = (trees_xpos(take) - window_x) * bit_zoom
        actual_y = (trees_ypos(take) - window_y) * bit_zoom
        Dim deltax, deltay As Single
        Dim cas_single As Single
        deltax = (map_x - trees_xpos(take)) * picked_mm_per_pix
        deltay = (map_y - trees_ypos(take)) * picked_mm_per_pix
        x1 = actual_x + (deltax / gfx_zoom)
        y1 = actual_y + (deltay / gfx_zoom)
        m_gra.DrawEllipse(Pens.Red, x1 - 6, y1 - 6, 12, 12)
        ' Int rounds down, so a 1300 mm offset gives column 5 (index 405) while -1300 gives column
        ' -6 (index 394).
        cas_single = Int(deltax / 250)
        If cas_single <= 400 And cas_single >= -400 Then
            If alizon(0, cas_single + 400, 0) <> 0 Then
                m_gra.DrawEllipse(Pens.Blue, x1 - 8, y1 - 8, 16, 16)
                ' Inside means strictly between the first and second edge of that column; a point
                ' exactly on an edge returns False.
                If deltay > alizon(0, cas_single + 400, 0) And deltay < alizon(0, cas_single + 400, 1) Then
                    m_gra.DrawEllipse(Pens.Black, x1 - 18, y1 - 18, 36, 36)
                    scan_point_shadow = True
                    Exit Function
                End If
            End If
        End If
        scan_point_shadow = False
    End Function
End Class
End Namespace
