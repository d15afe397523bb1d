' Draws map entities, traces, markers and symbols onto the shared m_gra surface, turning world
' coordinates into pixels by subtracting view_xx/view_yy, dividing by zoom_rrate and adding half
' the screen size. The methods pass values through form-level scratch fields (xx1, yy1, nx1, ny1,
' nw1, px1…) and share gp_pen, gp_brush and dspar_pen, so each call overwrites what the last one
' left, and a pen width or colour set by one method carries into the next. Only some methods
' negate Y before the transform, so callers must pass Y in the convention each method expects.
' Alongside the drawing code sit helpers for visible-area limits, fit-to-extent zoom, the
' animation dialog, editing one packed data line, finding shadow lines that meet at a vertex, and
' toggling the rotate menu.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Math

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Builds a closed polygon from dcount points starting at dindex in xya_plot_array (row 1 is X,
    ''' row 2 is Y), shifted by ssx/ssy, then fills and outlines it according to targt and
    ''' draw_hatch. With fewer than two points nothing is drawn.
    ''' </summary>
    Friend Sub draw_trace_arrayy(ByVal dindex As Integer, ByVal dcount As Integer, ByVal targt As Short, ByVal ssx As Double, ByVal ssy As Double, ByVal draw_hatch As Boolean)

        If dcount < 2 Then Exit Sub

        Dim cntp As Integer
        Dim ends1(dcount - 1) As PointF

        For cntp = 0 To dcount - 1
            xx1 = xya_plot_array(1, dindex + cntp) + ssx
            yy1 = xya_plot_array(2, dindex + cntp) + ssy

            xx1 = (xx1 - view_xx) / zoom_rrate
            ' Y is negated before the view transform, so these points use the flipped-Y convention
            ' rather than raw screen-down Y.
            yy1 = ((yy1 * -1) - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff

            ' Pixel values are pinned to ±5000: a point at 80000 px becomes 5000. This bends only
            ' the far off-screen part of the outline and keeps the numbers bounded.
            If xx1 > 5000 Then xx1 = 5000
            If xx1 < -5000 Then xx1 = -5000
            If yy1 > 5000 Then yy1 = 5000
            If yy1 < -5000 Then yy1 = -5000

            ends1(cntp).X = xx1
            ends1(cntp).Y = yy1
        Next cntp

        ' Width is reset because earlier calls may have left gp_pen wider.
        gp_pen.Width = 1

        If draw_hatch Then
            ' For targt 1 the fill keeps the RGB of layer colour 7 and takes its alpha from
            ' Clayer_opa(7), giving a see-through fill.
            If targt = 1 Then
                gp_colour = Color.FromArgb(Clayer_systcoll(7))

                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B
                gp_colour = Color.FromArgb(Clayer_opa(7), rr, gg, bb)
                gp_brush.Color = gp_colour
                m_gra.FillPolygon(gp_brush, ends1)
            End If

            If targt = 10 Then
                gp_colour = Color.FromArgb(Clayer_systcoll(8))
                rr = gp_colour.R
                gg = gp_colour.G
                bb = gp_colour.B

                ' The previous hatch brush is disposed before it is replaced, so only one is held
                ' at a time.
                If hatchBrush IsNot Nothing Then hatchBrush.Dispose()
                hatchBrush = New System.Drawing.Drawing2D.HatchBrush _
                                (Drawing2D.HatchStyle.DottedDiamond, gp_colour, _
                                 Color.Transparent)
                m_gra.FillPolygon(hatchBrush, ends1)

                ' After a hatched fill, the outline is drawn 2 px wide in layer colour 8.
                gp_pen.Color = Color.FromArgb(Clayer_systcoll(8))
                gp_pen.Width = 2
            End If
        End If

        ' Only targt 1 always forces the outline colour. Other targt values, and targt 10 without
        ' hatching, outline in whatever colour gp_pen already holds.
        If targt = 1 Then
            gp_pen.Color = Color.FromArgb(Clayer_systcoll(8))
            If trace_bold_line Then gp_pen.Width = 2
        End If

        m_gra.DrawPolygon(gp_pen, ends1)

    End Sub

    ''' <summary>
    ''' Draws a world-space arc. The angles are mirrored with 360 − a to suit DrawArc's clockwise
    ''' sweep. For example, start 30 and end 120 give start1 330 and end1 240, so the sweep is 90
    ''' degrees starting at 240. The function returns False only when the arc is under 4 px across;
    ''' in that case nothing is drawn and nothing is counted.
    ''' </summary>
    Friend Function draw_dxf_arc(ByVal txx1 As Double, ByVal tyy1 As Double, ByVal tzz1 As Double, _
                                 ByVal radiuz As Double, _
                                  ByVal start_ang As Single, ByVal end_ang As Single) As Boolean

        Dim draw_angle As Single
        Dim start1 As Single
        Dim end1 As Single

        start1 = 360 - start_ang
        end1 = 360 - end_ang

        draw_angle = start1 - end1

        ' A negative sweep wraps: start 300 and end 30 give 60 − 330 = −270, which becomes 90.
        If draw_angle < 0 Then draw_angle = draw_angle + 360

        ' Sweeps under one degree are drawn as a straight line between the two end points, found
        ' with get_ofst_*_dub at angle + 90 and joined by draw_dxf_line.
        If draw_angle < 1 Then
            px1 = get_ofst_x_dub(start_ang + 90, radiuz)
            py1 = get_ofst_y_dub(start_ang + 90, radiuz)

            px1 = px1 + txx1
            py1 = tyy1 + py1

            px2 = get_ofst_x_dub(end_ang + 90, radiuz)
            py2 = get_ofst_y_dub(end_ang + 90, radiuz)

            px2 = px2 + txx1
            py2 = tyy1 + py2

            draw_dxf_line(px2, py2, px1, py1, tzz1, tzz1)

            draw_dxf_arc = True
            Exit Function
        End If

        ' This is the top-left corner of the bounding square. Y is not negated here.
        xx1 = txx1 - radiuz
        yy1 = tyy1 - radiuz

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff

        xx2 = radiuz * 2

        xx2 = xx2 / zoom_rrate

        nw1 = xx2
        If nw1 < 4 Then
            draw_dxf_arc = False
            Exit Function
        End If

        nx1 = xx1
        ny1 = yy1

        m_gra.DrawArc(dspar_pen, nx1, ny1, nw1, nw1, end1, draw_angle)

        ' ents_drawn_counta counts only arcs drawn by DrawArc, not the line fallback.
        ents_drawn_counta = ents_drawn_counta + 1
        draw_dxf_arc = True

    End Function

    ''' <summary>
    ''' Draws the pick marker at a world point, with no Y negation, and returns early when the
    ''' centre falls outside mpb. The marker is a 16 px and a 24 px red ring with an orange cross.
    ''' typ 0 with text adds that label; typ 1 or 2 adds a 24 px square and a fixed label.
    ''' </summary>
    Friend Sub draw_picked_marker_cood_pixelrad(ByVal txx1 As Double, ByVal tyy1 As Double, ByVal typ As Short, ByVal taxt As String)
        '2 = image

        xx1 = txx1 - view_xx
        yy1 = tyy1 - view_yy

        xx1 = xx1 / zoom_rrate
        yy1 = yy1 / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff


        If xx1 < 0 Then Exit Sub
        If xx1 > mpb.Width Then Exit Sub
        If yy1 < 0 Then Exit Sub
        If yy1 > mpb.Height Then Exit Sub


        nx1 = xx1 - 8
        ny1 = yy1 - 8
        nw1 = 16

        gp_pen.Color = Color.Red
        gp_pen.Width = 1
        m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1, nw1)

        ' The outer ring is offset by −4 and grown by 8, so it is 24 px across and centred on the
        ' same point.
        m_gra.DrawEllipse(gp_pen, nx1 - 4, ny1 - 4, nw1 + 8, nw1 + 8)

        gp_pen.Color = Color.Orange

        ' nx1 + 8 equals the centre, so each cross arm runs from centre − 10 to centre + 10.
        m_gra.DrawLine(gp_pen, nx1 - 2, ny1 + 8, nx1 + 18, ny1 + 8)
        m_gra.DrawLine(gp_pen, nx1 + 8, ny1 - 2, nx1 + 8, ny1 + 18)

        If typ = 0 And taxt <> "" Then
            nx1 = xx1 - 12
            ny1 = yy1 - 12
            nw1 = 24
            gp_brush.Color = Color.Orange
            m_gra.DrawString(taxt, pb_txt_n8, gp_brush, nx1 + 7, ny1 + 19)
        End If

        If typ = 1 Or typ = 2 Then

            nx1 = xx1 - 12
            ny1 = yy1 - 12
            nw1 = 24

            gp_pen.Color = Color.Gray
            ' typ 2 leaves gp_pen at width 2 and green for whichever method draws next.
            If typ = 2 Then gp_pen.Width = 2 : gp_pen.Color = Color.Green


            m_gra.DrawRectangle(gp_pen, nx1, ny1, nw1, nw1)

            gp_brush.Color = Color.Orange
            m_gra.DrawString("Image B/P", pb_txt_n8, gp_brush, nx1 + 7, ny1 + 19)
        End If

    End Sub

    ''' <summary>
    ''' Draws a square of half-side iuz pixels centred on ix1/iy1, using the current gp_pen colour
    ''' and gp_brush. On Error Resume Next lets drawing errors pass silently.
    ''' </summary>
    Friend Sub draw_gp_symbol_pix(ByVal typa As Short, ByVal fillit As Boolean, _
                                            ByVal ix1 As Single, ByVal iy1 As Single, ByVal iuz As Single)

        On Error Resume Next

        Dim pSups(3) As PointF
        pSups(0).X = ix1 - iuz : pSups(0).Y = iy1 - iuz
        pSups(1).X = ix1 + iuz : pSups(1).Y = iy1 - iuz
        pSups(2).X = ix1 + iuz : pSups(2).Y = iy1 + iuz
        pSups(3).X = ix1 - iuz : pSups(3).Y = iy1 + iuz


        gp_pen.Width = 1

        If fillit Then m_gra.FillPolygon(gp_brush, pSups)

        m_gra.DrawPolygon(gp_pen, pSups)

    End Sub

    ''' <summary>
    ''' The notes button turns dark orange whenever user notes exist; otherwise it copies io_but's
    ''' colour.
    ''' </summary>
    Friend Sub set_note_butcol()
        If notes_user_notes = "" Then
            note_but.ForeColor = io_but.ForeColor

        Else
            note_but.ForeColor = Color.DarkOrange

        End If

    End Sub

    ''' <summary>
    ''' The centre goes through the view transform, but radiuz × 2 is used as a half-side in pixels
    ''' without dividing by zoom_rrate, so the square keeps a fixed pixel size. For example, radiuz
    ''' 3 gives a square 12 px wide at any zoom. The half-side is never below 1.
    ''' </summary>
    Friend Sub draw_gp_symbol_dxf(ByVal typa As Short, ByVal fillit As Boolean, _
                                            ByVal txx1 As Double, ByVal tyy1 As Double, ByVal radiuz As Double)

        On Error Resume Next

        xx1 = txx1
        yy1 = tyy1

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff

        xx2 = radiuz * 2

        nw1 = xx2
        If nw1 < 1 Then nw1 = 1

        nx1 = xx1
        ny1 = yy1

        Dim pSups(3) As PointF
        pSups(0).X = nx1 - nw1 : pSups(0).Y = ny1 - nw1
        pSups(1).X = nx1 + nw1 : pSups(1).Y = ny1 - nw1
        pSups(2).X = nx1 + nw1 : pSups(2).Y = ny1 + nw1
        pSups(3).X = nx1 - nw1 : pSups(3).Y = ny1 + nw1


        gp_pen.Width = 1

        If fillit Then m_gra.FillPolygon(gp_brush, pSups)

        m_gra.DrawPolygon(gp_pen, pSups)

    End Sub

    Friend Sub draw_circle_nostore(ByVal fillit As Boolean, _
                                            ByVal txx1 As Double, ByVal tyy1 As Double, ByVal radiuz As Double)

        'draws a pixel based cicle with an all ready calculated 'radiuz' - will not store in dxf

        On Error Resume Next

        ' The radius is in world units and is divided by zoom_rrate, with a floor of 1 px on the
        ' diameter. A fill is drawn before the outline when fillit is set.
        xx1 = txx1 - radiuz
        yy1 = tyy1 - radiuz

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff

        xx2 = radiuz * 2

        xx2 = xx2 / zoom_rrate

        nw1 = xx2
        If nw1 < 1 Then nw1 = 1

        nx1 = xx1
        ny1 = yy1


        If fillit Then m_gra.FillEllipse(gp_brush, nx1, ny1, nw1, nw1)

        m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1, nw1)

    End Sub

    ''' <summary>
    ''' Stores the visible world extents for the current view. The top and bottom values are then
    ''' negated into the flipped-Y convention. For example, view_yy 100, half height 300 and zoom 2
    ''' give top 700 → −700 and bottom −500 → 500, so top_scrn ends up below bot_scrn numerically.
    ''' </summary>
    Friend Sub set_true_scrn_limits()
        left_scrn = view_xx - (screen_width_halff * zoom_rrate)
        rght_scrn = view_xx + (screen_width_halff * zoom_rrate)

        top_scrn = view_yy + (screen_height_halff * zoom_rrate)
        bot_scrn = view_yy - (screen_height_halff * zoom_rrate)

        top_scrn = top_scrn * -1
        bot_scrn = bot_scrn * -1

    End Sub

    ''' <summary>
    ''' The bounds are inclusive. They are only current if set_true_scrn_limits has run after the
    ''' last view change.
    ''' </summary>
    Friend Function is_it_on_screen(ByVal ex1 As Double, ByVal ey1 As Double) As Boolean

        If ex1 < left_scrn Then is_it_on_screen = False : Exit Function
        If ex1 > rght_scrn Then is_it_on_screen = False : Exit Function
        If ey1 < top_scrn Then is_it_on_screen = False : Exit Function
        If ey1 > bot_scrn Then is_it_on_screen = False : Exit Function

        is_it_on_screen = True

    End Function

    ''' <summary>
    ''' A negative inner_radiuz draws a plain outline at outer_radiuz with the current pen width.
    ''' Otherwise a thick pen paints a ring. For example, outer 10 and inner 2 give a pen 8 world
    ''' units wide on a radius-6 circle, covering radii 2 to 10.
    ''' </summary>
    Friend Sub draw_donut_or_circlee(ByVal xxp As Double, ByVal yyp As Double, _
                                    ByVal outer_radiuz As Double, ByVal inner_radiuz As Double, ByVal muka As Color)
        'reminder inner here is really donut thickness

        gp_pen.Color = muka

        If inner_radiuz < 0 Then
            xx1 = xxp - outer_radiuz
            yy1 = (yyp * -1) - outer_radiuz
            xx1 = (xx1 - view_xx) / zoom_rrate
            yy1 = (yy1 - view_yy) / zoom_rrate
            xx1 = xx1 + screen_width_halff
            yy1 = yy1 + screen_height_halff
            xx2 = outer_radiuz * 2
            xx2 = xx2 / zoom_rrate
            nw1 = xx2
            If nw1 < 1 Then nw1 = 1
            nx1 = xx1
            ny1 = yy1
            m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1, nw1)
            Exit Sub
        End If

        ' The pen width is set from the band size and stays on gp_pen after this method returns.
        inner_radiuz = outer_radiuz - inner_radiuz
        outer_radiuz = outer_radiuz - (inner_radiuz / 2)
        inner_radiuz = inner_radiuz / zoom_rrate
        gp_pen.Width = inner_radiuz

        xx1 = xxp - outer_radiuz
        yy1 = (yyp * -1) - outer_radiuz
        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate
        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        xx2 = outer_radiuz * 2
        xx2 = xx2 / zoom_rrate
        nw1 = xx2
        If nw1 < 1 Then nw1 = 1
        nx1 = xx1
        ny1 = yy1
        m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1, nw1)

    End Sub

    ''' <summary>
    ''' Draws a point as a cross whose arms are 0.5 world units, but never shorter than 1 px.
    ''' entcode 5 returns before drawing or counting.
    ''' </summary>
    Friend Sub draw_dxf_point_insert(ByVal entcode As Short, ByVal txx1 As Double, ByVal tyy1 As Double, ByVal tzz1 As Double)

        xx1 = txx1 - view_xx
        yy1 = tyy1 - view_yy

        xx1 = xx1 / zoom_rrate
        yy1 = yy1 / zoom_rrate

        nx1 = xx1 + screen_width_halff
        ny1 = yy1 + screen_height_halff

        nw1 = 0.5 / zoom_rrate
        If nw1 < 1 Then nw1 = 1

        If entcode = 5 Then Exit Sub

        m_gra.DrawLine(dspar_pen, nx1 - nw1, ny1, nx1 + nw1, ny1)
        m_gra.DrawLine(dspar_pen, nx1, ny1 - nw1, nx1, ny1 + nw1)

        ents_drawn_counta = ents_drawn_counta + 1

    End Sub

    ''' <summary>
    ''' A circle with no Y negation. Its diameter is never below 2 px, and every call is counted.
    ''' </summary>
    Friend Sub draw_dxf_circle(ByVal txx1 As Double, ByVal tyy1 As Double, ByVal tzz1 As Double, ByVal radiuz As Double)

        xx1 = txx1 - radiuz
        yy1 = tyy1 - radiuz

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        nx1 = xx1 + screen_width_halff
        ny1 = yy1 + screen_height_halff

        xx2 = radiuz * 2

        nw1 = xx2 / zoom_rrate
        If nw1 < 2 Then nw1 = 2

        m_gra.DrawEllipse(dspar_pen, nx1, ny1, nw1, nw1)

        ents_drawn_counta = ents_drawn_counta + 1

    End Sub

    ''' <summary>
    ''' Returns the pixel diameter drawn, or 0 when the circle is culled. Culling and counting apply
    ''' only when justdraw is False, and culling also needs dente ≥ 0. A circle is culled when its
    ''' bounding square lies wholly left of, above, right of or below mpb.
    ''' </summary>
    Friend Function draw_circleer(ByVal filly As Boolean, ByVal dente As Integer, ByVal stora As Short, _
                                   ByVal txx1 As Double, ByVal tyy1 As Double, ByVal tzz1 As Double, _
                                  ByVal radiuz As Double) As Single

        xx1 = txx1 - radiuz
        yy1 = tyy1 - radiuz

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff

        xx2 = radiuz * 2

        xx2 = xx2 / zoom_rrate

        nx1 = xx1
        ny1 = yy1
        nw1 = xx2

        If justdraw = False Then
            If dente >= 0 Then
                If nx1 + nw1 < 0 Then draw_circleer = 0 : Exit Function
                If ny1 + nw1 < 0 Then draw_circleer = 0 : Exit Function
                If nx1 > mpb.Width Then draw_circleer = 0 : Exit Function
                If ny1 > mpb.Height Then draw_circleer = 0 : Exit Function
            End If
            ents_drawn_counta = ents_drawn_counta + 1
        End If


        ' The 1 px floor is applied after culling, so a drawn circle always returns at least 1.
        If nw1 < 1 Then nw1 = 1

        If Not filly Then
            m_gra.DrawEllipse(gp_pen, nx1, ny1, nw1, nw1)
        Else
            m_gra.FillEllipse(gp_brush, nx1, ny1, nw1, nw1)
        End If

        draw_circleer = nw1

    End Function

    ''' <summary>
    ''' The ByVal parameters named xx1/yy1 shadow the form fields of the same names, so this method
    ''' leaves those fields unchanged. It draws a 10 px violet ring with a 20 px cross.
    ''' </summary>
    Friend Sub draw_tree_symbola(ByVal xx1 As Double, ByVal yy1 As Double)

        gp_pen.Width = 1

        xx1 = xx1 - view_xx
        yy1 = yy1 - view_yy

        xx1 = xx1 / zoom_rrate
        yy1 = yy1 / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff


        gp_pen.Color = Color.DarkViolet

        nx1 = xx1
        ny1 = yy1

        m_gra.DrawEllipse(gp_pen, nx1 - 5, ny1 - 5, 10, 10)

        m_gra.DrawLine(gp_pen, nx1 - 10, ny1, nx1 + 10, ny1)
        m_gra.DrawLine(gp_pen, nx1, ny1 - 10, nx1, ny1 + 10)

    End Sub

    ''' <summary>
    ''' Saves the clock values and three display flags, forces the flags on while the animator
    ''' dialog is open, then restores them. It then marks the area, house, canopy and draw-stack
    ''' data for rebuilding and redraws. It exits at once if check_demo_constraints fails.
    ''' </summary>
    Private Sub make_avi()

        If check_demo_constraints() = False Then Exit Sub

        hold_cmin_ANIM = cmin
        hold_cday_ANIM = cday
        hold_cmonth_ANIM = cmonth

        Dim tholdy As Boolean
        Dim thold_SUNtitle As Boolean
        Dim thold_scalebar As Boolean

        tholdy = show_title
        thold_SUNtitle = show_SUNtitle
        thold_scalebar = show_scalebar

        show_title = True
        show_scalebar = True
        show_SUNtitle = True

        Dim dform As New animator

        dform.ShowDialog()
        dform.Dispose()

        cmin = hold_cmin_ANIM
        cday = hold_cday_ANIM
        cmonth = hold_cmonth_ANIM

        show_scalebar = thold_scalebar
        show_title = tholdy
        show_SUNtitle = thold_SUNtitle

        ' The dialog may have moved the clock, so cached results for the restored time must be
        ' rebuilt.
        reset_area_to_not_built()

        reset_house_to_not_built()
        set_to_reload_canopy_and_tree_data()

        set_to_reload_drawstak_display(True, True, True)

        disp_screens(True, True)


    End Sub

    Private Sub centre_zoom_map_but_no_displayyy()
        dsp_allz(work_map_x1, work_map_y1, work_map_x2, work_map_y2)
    End Sub

    ''' <summary>
    ''' Sets the pending view (pzoom_ratee, pview_x, pview_y) rather than view_xx. The zoom is world
    ''' units per pixel on whichever axis needs more, so the whole rectangle fits. For example,
    ''' 1000×500 in an 800×600 box gives 1.25 against 0.83, so 1.25 is used.
    ''' </summary>
    Private Sub dsp_allz(ByVal lx1 As Double, ByVal ly1 As Double, ByVal lx2 As Double, ByVal ly2 As Double)


        px1 = (lx2 - lx1)
        py1 = (ly2 - ly1)

        px1 = (px1 / mpb.Width)
        py1 = (py1 / mpb.Height)

        If px1 > py1 Then
            pzoom_ratee = px1
        Else
            pzoom_ratee = py1
        End If

        pview_y = ly1 + ((ly2 - ly1) / 2)
        pview_x = lx1 + ((lx2 - lx1) / 2)

    End Sub

    ''' <summary>
    ''' Unpacks data(fu), edits it and packs it back. cont 4 and 6 set unpack_svr_mtypa to 2, and
    ''' cont 5 sets it to 3. cont 1–3 write valas into the map_x/map_y/map_z field, replacing an
    ''' existing entry or appending one. Any other cont repacks the line unchanged.
    ''' </summary>
    Private Sub unpack_modify_repackk(ByVal cont As Short, ByVal valas As String, ByVal fu As Integer)

        Dim f As Integer
        Dim fo As Boolean

        unpack_data_linea(data(fu))

        If cont = 4 Then
            unpack_svr_mtypa = 2
            data(fu) = repack_data_line()
            Exit Sub
        End If

        If cont = 5 Then
            unpack_svr_mtypa = 3
            data(fu) = repack_data_line()
            Exit Sub
        End If

        If cont = 6 Then
            unpack_svr_mtypa = 2
            data(fu) = repack_data_line()
            Exit Sub
        End If

        Dim offset As Integer = -1
        If cont = 1 Then offset = get_field_index_from_name("map_x")
        If cont = 2 Then offset = get_field_index_from_name("map_y")
        If cont = 3 Then offset = get_field_index_from_name("map_z")
        ' When the field name is not found, offset stays −1 and the line is repacked without
        ' changes.
        If offset >= 0 Then
            If unpack_data_count = 0 Then
                chk_array("unpack", 5, 1, False)
                unpack_data_name(0) = fields_name(offset)
                unpack_data_data(0) = valas
                unpack_data_count = 1
            Else

                fo = False
                For f = 0 To unpack_data_count - 1
                    If unpack_data_name(f) = fields_name(offset) Then
                        unpack_data_data(f) = valas
                        fo = True
                        Exit For
                    End If
                Next f

                If fo = False Then
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = fields_name(offset)
                    unpack_data_data(unpack_data_count) = valas
                    unpack_data_count = unpack_data_count + 1
                End If
            End If
        End If

        data(fu) = repack_data_line()

    End Sub

    ''' <summary>
    ''' Fills the shad_linkz arrays, cleared on each call, with every shadow line that has an end at
    ''' (ix, iy). A line is skipped when its other end is (ignore_x, ignore_y). shad_linkz_offset
    ''' records which end matched, and shad_linkz_opp_offset records the far end. The function
    ''' returns the count.
    ''' </summary>
    Private Function get_lines_linked_to_xy_vertice(ByVal ix As Long, ByVal iy As Long, ByVal ignore_x As Long, ByVal ignore_y As Long) As Short

        'ignore others not at x1/y1
        'ignore self

        Dim f As Integer
        shad_linkz_count = 0

        For f = 0 To shad_linez_count - 1

            If shad_linez_x(0, f) = ix And shad_linez_y(0, f) = iy Then
                If Not (shad_linez_x(1, f) = ignore_x And shad_linez_y(1, f) = ignore_y) Then
                    chk_array("shad_linkz", 1, 1, False)
                    shad_linkz_offset(shad_linkz_count) = 0
                    shad_linkz_opp_offset(shad_linkz_count) = 1
                    shad_linkz(shad_linkz_count) = f
                    shad_linkz_count = shad_linkz_count + 1
                End If
            End If

            ' A line whose two ends both sit at the vertex can match both tests and be listed
            ' twice.
            If shad_linez_x(1, f) = ix And shad_linez_y(1, f) = iy Then
                If Not (shad_linez_x(0, f) = ignore_x And shad_linez_y(0, f) = ignore_y) Then
                    chk_array("shad_linkz", 1, 1, False)
                    shad_linkz_offset(shad_linkz_count) = 1
                    shad_linkz_opp_offset(shad_linkz_count) = 0
                    shad_linkz(shad_linkz_count) = f
                    shad_linkz_count = shad_linkz_count + 1
                End If
            End If

        Next f

        get_lines_linked_to_xy_vertice = shad_linkz_count

    End Function

    ''' <summary>
    ''' Does anything only while a map bitmap is loaded. If the rotate menu is already up, the
    ''' interface is just reset. Otherwise the menu is reset, then opened with rot_nu showing the
    ''' current rotation, and the screen is redrawn.
    ''' </summary>
    Private Sub toggle_image_menuu()

        If map_bitmap_status Then

            If rotate_menu Then
                reset_map_interface()
                disp_screens(False, True)
            Else
                reset_map_interface()
                rotate_menu = True
                rot_nu.Value = map_bitmap_rotate
                disp_screens(False, True)
            End If

        End If


    End Sub


End Class
End Namespace
