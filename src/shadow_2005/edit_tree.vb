' Edits one tree's crown and height figures on a form and draws them as two side elevations and a
' plan view. On load and reset the tree is copied into working slot 0 of the shared arrays. Every
' field change runs dsp_gfx, which validates the fields in order, writes accepted values into slot
' 0 and redraws, and OK copies slot 0 back over current_tree. Lengths are kept in thousandths of a
' metre and shown in metres. Code that fills the fields turns edit_gfx off first, because each
' field write fires a handler that would otherwise read all fields back into slot 0.
Namespace shadow_2005
''' <summary>
''' The aycs indexes are tree slot, crown level (0 lower, 1 upper) and direction (0 N, 1 S, 2 E, 3
''' W), going by the field names and the letters drawn for each direction.
''' </summary>
Class edit_tree
    ''' <summary>
    ''' pt1 to pt4 hold the corners of whichever elevation polygon dsp_gfx is building; both
    ''' elevations reuse them, so after a draw they hold the E-W corners.
    ''' </summary>
    Dim pt1 As Point ' point on ebox of first curve
    Dim pt2 As Point ' point on ebox of second curve
    Dim pt3 As Point ' point on ebox of third curve
    Dim pt4 As Point ' point on ebox of forth curve
    Dim pt5 As Point

    ''' <summary>
    ''' Shows the four upper crown values in metres, so a stored 2500 appears as 2.5; callers run it
    ''' after do_moda so the fields match the derived values.
    ''' </summary>
    Public Sub load_ucrown()
        'loads ucrown data into form...
        ucc_n.Text = aycs(0, 1, 0) / 1000
        ucc_s.Text = aycs(0, 1, 1) / 1000
        ucc_e.Text = aycs(0, 1, 2) / 1000
        ucc_w.Text = aycs(0, 1, 3) / 1000
    End Sub

    ''' <summary>
    ''' Callers turn edit_gfx off first, since each Text write below fires a handler that would
    ''' otherwise validate half-filled fields and store them into slot 0.
    ''' </summary>
    Public Sub load_data()
        'copies current tree data into work array...
        copy_tree(0, current_tree)

        'loads tree into form...
        load_ucrown()
        lc_n.Text = aycs(0, 0, 0) / 1000
        lc_s.Text = aycs(0, 0, 1) / 1000
        lc_e.Text = aycs(0, 0, 2) / 1000
        lc_w.Text = aycs(0, 0, 3) / 1000
        td_n.Text = trees_name(0)
        td_h.Text = aythh(0) / 1000
        td_sh.Text = ayshh(0) / 1000
        ' Setting the shape control last keeps trees_shape_p(0) as loaded, because the control's
        ' change handler writes its own value back into that array.
        adj_uc.Value = trees_shape_p(0)
    End Sub

    Private Sub eb_ca_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eb_ca_but.Click
        ' Closes without copying, so edits held in slot 0 never reach current_tree and changes is
        ' left as it was.
        Close()
    End Sub

    Private Sub eb_ok_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eb_ok_but.Click
        ' Copies the working slot 0 back over the edited tree; the first argument is the
        ' destination, as in load_data. While an input error shows, the fields after it were not
        ' taken into slot 0, so nothing is copied.
        If err_lab.Visible Then Exit Sub
        copy_tree(current_tree, 0)
        ' changes is set only on this path, after the copy has been made.
        changes = True

        Close()
    End Sub

    ''' <summary>
    ''' Sets each upper crown value to trees_shape_p(0) percent of the lower value in the same
    ''' direction: a lower N of 4000 at 50 gives an upper N of 2000, and at 0 every upper value
    ''' becomes 0. It reads slot 0, so it uses the last lower values dsp_gfx accepted, not
    ''' unvalidated field text.
    ''' </summary>
    Private Sub do_moda()
        aycs(0, 1, 0) = aycs(0, 0, 0) / 100 * trees_shape_p(0)
        aycs(0, 1, 1) = aycs(0, 0, 1) / 100 * trees_shape_p(0)
        aycs(0, 1, 2) = aycs(0, 0, 2) / 100 * trees_shape_p(0)
        aycs(0, 1, 3) = aycs(0, 0, 3) / 100 * trees_shape_p(0)

    End Sub
    'display eletion box details
    Private Sub dsp_gfx()
        ' Validation runs top to bottom and stops reading fields at the first error, keeping its
        ' message in ecalow. Fields before the error are already written into slot 0, fields after
        ' it keep their old slot values, and the picture stays as it was last drawn.
        Dim oxx, oyy, oxxn, oxx2, oyys As Single 'origan variables.
        Dim scale As Single 'scale variable.
        Dim highxy, x_p As Single
        Dim gforiginx As Single
        Dim e_points() As Point

        Dim oscalex As Short

        ' edit_gfx is False while code fills the fields, so the TextChanged calls raised by those
        ' writes return here without reading anything.
        If edit_gfx = False Then Exit Sub

        gp_colour = Color.FromArgb(66, 12, 88, 12)
        gp_brush.Color = gp_colour

        sg_cbox.Checked = show_egrid

        Dim ecalow As String = ""
        err_lab.Visible = False

        'check and load data
        lc_n.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        ' Each value is multiplied by 1000 and must lie in 0 to 30000, that is 0 to 30 m; only an
        ' accepted value is stored, and a rejected field turns orange.
        If ecalow = "" Then
            x_p = pro_val(Me.lc_n.Text, 30) * 1000
            If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
            If x_p < 0 Then ecalow = "Value must be zero or greater"
            If ecalow <> "" Then
                lc_n.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
            Else
                aycs(0, 0, 0) = x_p
            End If
        End If

        lc_s.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        If ecalow = "" Then
            x_p = pro_val(Me.lc_s.Text, 30) * 1000
            If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
            If x_p < 0 Then ecalow = "Value must be zero or greater"
            If ecalow <> "" Then
                lc_s.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
            Else
                aycs(0, 0, 1) = x_p
            End If
        End If

        lc_e.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        If ecalow = "" Then
            x_p = pro_val(Me.lc_e.Text, 30) * 1000
            If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
            If x_p < 0 Then ecalow = "Value must be zero or greater"
            If ecalow <> "" Then
                lc_e.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
            Else
                aycs(0, 0, 2) = x_p
            End If
        End If

        lc_w.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        If ecalow = "" Then
            x_p = pro_val(Me.lc_w.Text, 30) * 1000
            If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
            If x_p < 0 Then ecalow = "Value must be zero or greater"
            If ecalow <> "" Then
                lc_w.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
            Else
                aycs(0, 0, 3) = x_p
            End If
        End If

        ucc_n.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        ucc_s.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        ucc_e.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        ucc_w.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)

        ' While locked, the upper fields are disabled and their values are derived from the lower
        ' values just accepted instead of being read. load_ucrown writes them back with edit_gfx
        ' still True, so their change handlers can run this method again before it continues.
        If trees_shape_s(0) = True Then
            ucc_n.Enabled = False
            ucc_s.Enabled = False
            ucc_e.Enabled = False
            ucc_w.Enabled = False

            do_moda()
            load_ucrown()
        Else
            ucc_n.Enabled = True
            ucc_s.Enabled = True
            ucc_e.Enabled = True
            ucc_w.Enabled = True

            If ecalow = "" Then
                x_p = pro_val(Me.ucc_n.Text, 30) * 1000
                If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
                If x_p < 0 Then ecalow = "Value must be zero or greater"
                ' Each upper value may not exceed the lower value in the same direction; the
                ' checks run in sequence, so when several fail, the last message set is the one
                ' shown.
                If x_p > aycs(0, 0, 0) Then ecalow = "Value must be less than, or equal to, the adjacent lower crown value"
                If ecalow <> "" Then
                    ucc_n.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
                Else
                    aycs(0, 1, 0) = x_p
                End If
            End If

            If ecalow = "" Then
                x_p = pro_val(Me.ucc_s.Text, 30) * 1000
                If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
                If x_p < 0 Then ecalow = "Value must be zero or greater"
                If x_p > aycs(0, 0, 1) Then ecalow = "Value must be less than, or equal to, the adjacent lower crown value"
                If ecalow <> "" Then
                    ucc_s.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
                Else
                    aycs(0, 1, 1) = x_p
                End If
            End If

            If ecalow = "" Then
                x_p = pro_val(Me.ucc_e.Text, 30) * 1000
                If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
                If x_p < 0 Then ecalow = "Value must be zero or greater"
                If x_p > aycs(0, 0, 2) Then ecalow = "Value must be less than, or equal to, the adjacent lower crown value"
                If ecalow <> "" Then
                    ucc_e.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
                Else
                    aycs(0, 1, 2) = x_p
                End If
            End If
            If ecalow = "" Then
                x_p = pro_val(Me.ucc_w.Text, 30) * 1000
                If x_p > 30000 Then ecalow = "Value above Maximum of 30m"
                If x_p < 0 Then ecalow = "Value must be zero or greater"
                If x_p > aycs(0, 0, 3) Then ecalow = "Value must be less than, or equal to, the adjacent lower crown value"
                If ecalow <> "" Then
                    ucc_w.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
                Else
                    aycs(0, 1, 3) = x_p
                End If
            End If
        End If

        td_h.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        If ecalow = "" Then
            ' Tree height must be 3 to 50 m, stored as 3000 to 50000.
            x_p = pro_val(Me.td_h.Text, 30) * 1000
            If x_p > 50000 Then ecalow = "Value above Maximum of 50m"
            If x_p < 3000 Then ecalow = "Value below Minimum of 3m"
            If ecalow <> "" Then
                td_h.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
            Else
                aythh(0) = x_p
            End If
        End If

        td_sh.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.White)
        If ecalow = "" Then
            x_p = pro_val(Me.td_sh.Text, 30) * 1000
            If x_p > 50000 Then ecalow = "Value above Maximum of 50m"
            ' aythh(0) here already holds the height accepted just above. A height of 10 m allows
            ' at most 9000 here, so an entry of 9.5 is rejected. A negative entry ends with the
            ' message assigned last.
            If x_p > aythh(0) - 1000 Then ecalow = "Value must be less than tree height"
            If x_p < 0 Then ecalow = "Value must be greater than 0"
            If ecalow <> "" Then
                td_sh.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
            Else
                ayshh(0) = x_p
            End If
        End If

        ' The name is only taken when every numeric field has passed.
        If ecalow = "" Then trees_name(0) = Me.td_n.Text

        ' On error the picture box is refreshed but e_bit is not redrawn, so the previous drawing
        ' stays in view beside the message.
        If ecalow <> "" Then
            err_lab.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange)
            err_lab.Text = "Input Error: " & ecalow
            err_lab.Visible = True
            err_lab.Refresh()
            pb_ebox.Refresh()
            Exit Sub
        End If

        'draw elarations...
        If e_bit IsNot Nothing Then e_bit.Dispose()
        If e_gra IsNot Nothing Then e_gra.Dispose()
        e_bit = New Bitmap(pb_ebox.Width, pb_ebox.Height)
        e_gra = Graphics.FromImage(e_bit)
        pb_ebox.Image = e_bit

        ' oxx is a sixth of the width, and oyy is the ground line at 90% of the height.
        oxx = Int(pb_ebox.Width / 6)
        oyy = pb_ebox.Height / 10 * 9

        highxy = aycs(0, 0, 0)
        If highxy < aycs(0, 0, 1) Then highxy = aycs(0, 0, 1)
        If highxy < aycs(0, 0, 2) Then highxy = aycs(0, 0, 2)
        If highxy < aycs(0, 0, 3) Then highxy = aycs(0, 0, 3)

        ' highxy is the widest lower crown rounded to whole metres plus 1 m, and the scale fits
        ' that in a sixth of the width. A width of 600 gives oxx 100; a widest value of 4300 gives
        ' 5000, and the scale is 600 / 30 = 20 pixels per metre.
        highxy = (Math.Round(highxy / 1000)) * 1000 + 1000

        scale = (oxx * 6) / ((highxy / 1000) * 6)
        ' If the tree at that scale would rise above the ground line, the scale shrinks so its
        ' height, rounded, plus 1 m fits: a 20 m tree with oyy 360 gives 360 / 21, about 17.1
        ' pixels per metre.
        cas1_short = aythh(0) / 1000 * scale

        'scale down to fit window...
        If cas1_short > oyy Then scale = oyy / ((Math.Round(aythh(0) / 1000)) + 1)

        ' oscalex is the width in whole metres. The three origins at 1/6, 1/2 and 5/6 of it are
        ' truncated to whole metres so they sit on grid lines; 30 m at 20 px/m puts them at x 100,
        ' 300 and 500.
        oscalex = (oxx * 6) / scale

        oxxn = Int(oscalex / 6) * scale
        oxx2 = Int(oscalex / 6 * 3) * scale

        gforiginx = Int(oscalex / 6 * 5) * scale

        ' oyys, the plan centre, is half the height snapped down to a whole metre.
        oyys = Int(pb_ebox.Height / 2 / scale) * scale

        If show_egrid = True Then
            ' Vertical grid lines fall every metre from the left edge and stop at the ground line;
            ' horizontal ones step upward from the ground line across the full width.
            For loop1_short = 1 To Int(oscalex) - 1
                cas1_single = loop1_short * scale
                x1 = cas1_single
                y1 = 0
                x2 = cas1_single
                y2 = oyy
                e_gra.DrawLine(Pens.LightGray, x1, y1, x2, y2)
            Next
            For loop1_short = 0 To Int(pb_ebox.Height / scale) - 1
                cas1_single = oyy - loop1_short * scale
                x1 = 0
                y1 = cas1_single
                x2 = pb_ebox.Width
                y2 = cas1_single
                e_gra.DrawLine(Pens.LightGray, x1, y1, x2, y2)
            Next
        End If

        'draw black bas-lines...
        x1 = oxx / 2
        y1 = oyy
        ' Two ground segments, each oxx wide, are centred on oxx and on 3 times oxx, for example
        ' 50 to 150 and 250 to 350 when oxx is 100.
        x2 = oxx * 2 - (oxx / 2)
        y2 = oyy
        e_gra.DrawLine(Pens.Black, x1, y1, x2, y2)
        x1 = oxx * 3 - (oxx / 2)
        x2 = oxx * 4 - (oxx / 2)
        e_gra.DrawLine(Pens.Black, x1, y1, x2, y2)

        ' The N-S elevation is a quadrilateral. Its top edge is at tree height and spans the upper
        ' S value left and the upper N value right of the trunk. Its bottom edge is at the ayshh
        ' height and spans the lower S and N values. Heights are subtracted from oyy because
        ' screen y grows downward.
        pt1.X = oxxn - (aycs(0, 1, 1) / 1000) * scale
        pt1.Y = oyy - (aythh(0) / 1000) * scale
        pt2.X = oxxn + (aycs(0, 1, 0) / 1000) * scale
        pt2.Y = pt1.Y
        pt3.X = oxxn + (aycs(0, 0, 0) / 1000) * scale
        pt3.Y = oyy - (ayshh(0) / 1000) * scale
        pt4.X = oxxn - (aycs(0, 0, 1) / 1000) * scale
        pt4.Y = pt3.Y

        e_points = New Point() {pt1, pt2, pt3, pt4}

        e_gra.DrawPolygon(Pens.Green, e_points)

        e_gra.FillPolygon(gp_brush, e_points)

        ' The letter size measured here is reused for all four elevation labels, which sit just
        ' below the bottom corners.
        stringSize = e_gra.MeasureString("N", pb_txt2)
        x2 = stringSize.Width
        y2 = stringSize.Height

        'put tree top label in...
        y1 = pt3.Y + 2
        x1 = pt3.X - x2
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("N", pb_txt2, Brushes.Black, x1, y1)
        'put south label in...
        y1 = pt4.Y + 2
        x1 = pt4.X
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("S", pb_txt2, Brushes.Black, x1, y1)

        'SECOND CROWN

        pt1.X = oxx2 - (aycs(0, 1, 3) / 1000) * scale
        ' The E-W elevation repeats the layout around oxx2, with E to the right and W to the left.
        pt1.Y = oyy - (aythh(0) / 1000) * scale
        pt2.X = oxx2 + (aycs(0, 1, 2) / 1000) * scale
        pt2.Y = pt1.Y
        pt3.X = oxx2 + (aycs(0, 0, 2) / 1000) * scale
        pt3.Y = oyy - (ayshh(0) / 1000) * scale
        pt4.X = oxx2 - (aycs(0, 0, 3) / 1000) * scale
        pt4.Y = pt3.Y

        e_points = New Point() {pt1, pt2, pt3, pt4}

        e_gra.DrawPolygon(Pens.Green, e_points)

        e_gra.FillPolygon(gp_brush, e_points)

        'put tree top label in...
        y1 = pt3.Y + 2
        x1 = pt3.X - x2
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("E", pb_txt2, Brushes.Black, x1, y1)
        'put south label in...
        y1 = pt4.Y + 2
        x1 = pt4.X
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("W", pb_txt2, Brushes.Black, x1, y1)

        'draw trunk...
        x1 = oxxn
        y1 = oyy
        x2 = oxxn
        y2 = oyy - (aythh(0) / 1000) * scale
        ' Each trunk runs from the ground line up to the tree height, drawn one pixel left of its
        ' origin.
        e_gra.DrawLine(Pens.Black, x1 - 1, y1, x2 - 1, y2)

        'draw trunk...
        x1 = oxx2
        y1 = oyy
        x2 = oxx2
        y2 = oyy - (aythh(0) / 1000) * scale
        e_gra.DrawLine(Pens.Black, x1 - 1, y1, x2 - 1, y2)

        x1 = gforiginx
        ' The plan cross has arms 1 m longer than each lower crown value, with north up and east
        ' to the right.
        y1 = oyys - (aycs(0, 0, 0) + 1000) / 1000 * scale
        x2 = gforiginx
        y2 = oyys + (aycs(0, 0, 1) + 1000) / 1000 * scale

        e_gra.DrawLine(Pens.Black, x1, y1, x2, y2)

        x1 = gforiginx - (aycs(0, 0, 3) + 1000) / 1000 * scale
        y1 = oyys
        x2 = gforiginx + (aycs(0, 0, 2) + 1000) / 1000 * scale
        y2 = oyys

        e_gra.DrawLine(Pens.Black, x1, y1, x2, y2)

        'draw green line if cono-flue...
        If aycs(0, 1, 0) + aycs(0, 1, 1) + aycs(0, 1, 2) + aycs(0, 1, 3) = 0 Then
            ' The centre marker is drawn only when the four upper values sum to zero.
            y1 = oyys
            x1 = gforiginx
            e_gra.DrawEllipse(bold_green, x1 - 2, y1 - 2, 4, 4)
        End If

        ' For crown levels 0 and 1, get_csp_nomod is called for an angle, and the code then reads
        ' pixel_x and pixel_y as a plan point in thousandths of a metre. Starting with angle 359
        ' gives the first segment, from 359 to 0, so the outline closes. Plan y is subtracted, so
        ' a positive pixel_y goes up.
        For loop2_short = 0 To 1
            'draw the crown outlines for floor in 1km circles
            get_csp_nomod(359, loop2_short, 0)
            cas_x_single = gforiginx + (pixel_x / 1000) * scale
            cas_y_single = oyys - (pixel_y / 1000) * scale
            For loop1_short = 0 To 359
                get_csp_nomod(loop1_short, loop2_short, 0)
                x1 = cas_x_single
                y1 = cas_y_single
                x2 = gforiginx + (pixel_x / 1000) * scale
                y2 = oyys - (pixel_y / 1000) * scale
                e_gra.DrawLine(bold_green, x1, y1, x2, y2)
                cas_x_single = x2
                cas_y_single = y2
            Next loop1_short
        Next loop2_short

        'Put the topo text in...
        stringSize = e_gra.MeasureString("N", pb_txt2)
        x2 = stringSize.Width
        y2 = stringSize.Height
        'north...
        y1 = oyys - (aycs(0, 0, 0) + 1000) / 1000 * scale - y2
        x1 = gforiginx - (x2 / 2)
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("N", pb_txt2, Brushes.Black, x1, y1)
        'south...
        y1 = oyys + (aycs(0, 0, 1) + 1000) / 1000 * scale
        x1 = gforiginx - (x2 / 2)
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("S", pb_txt2, Brushes.Black, x1, y1)
        'east...
        x1 = gforiginx + (aycs(0, 0, 2) + 1000) / 1000 * scale
        y1 = oyys - (y2 / 2)
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("E", pb_txt2, Brushes.Black, x1, y1)
        'west...
        x1 = gforiginx - ((aycs(0, 0, 3) + 1000) / 1000 * scale) - x2
        y1 = oyys - (y2 / 2)
        e_gra.FillRectangle(Brushes.White, x1, y1, x2, y2)
        e_gra.DrawString("W", pb_txt2, Brushes.Black, x1, y1)

        stringSize = e_gra.MeasureString("Elevation", pb_txt2)
        x2 = stringSize.Width
        y2 = stringSize.Height
        ' Captions go 3 pixels below the ground line, centred under each elevation origin; Plan
        ' reuses that y under the plan centre.
        y1 = oyy + 3
        x1 = oxxn - (x2 / 2)
        e_gra.DrawString("Elevation", pb_txt2, gp_brush, x1, y1)
        x1 = oxx2 - (x2 / 2)
        e_gra.DrawString("Elevation", pb_txt2, gp_brush, x1, y1)

        stringSize = e_gra.MeasureString("Plan", pb_txt2)
        x2 = stringSize.Width
        y2 = stringSize.Height
        x1 = gforiginx - (x2 / 2)
        e_gra.DrawString("Plan", pb_txt2, gp_brush, x1, y1)

        pb_ebox.Refresh()

    End Sub

    ''' <summary>
    ''' Highlights the preset that matches trees_shape_p(0); any other percentage leaves all four
    ''' plain. When locked, the lock button is orange and app_but is disabled, because each redraw
    ''' already applies the percentage.
    ''' </summary>
    Private Sub set_crown_buts()
        cshape_con.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        cshape_med.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        cshape_med2.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        cshape_full.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)

        If trees_shape_p(0) = 0 Then cshape_con.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Azure)
        If trees_shape_p(0) = 50 Then cshape_med.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Azure)
        If trees_shape_p(0) = 80 Then cshape_med2.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Azure)
        If trees_shape_p(0) = 100 Then cshape_full.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Azure)

        app_but.Enabled = True
        c_lock_but.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        If trees_shape_s(0) = True Then c_lock_but.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Orange) : app_but.Enabled = False

        ' When called from adj_uc_ValueChanged, this assigns the value the control already holds.
        adj_uc.Value = trees_shape_p(0)
    End Sub

    Private Sub edit_tree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fills the fields with redraws held off, then draws once.
        edit_gfx = False
        load_data()
        edit_gfx = True
        dsp_gfx()
    End Sub

    Private Sub eb_rs_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eb_rs_but.Click
        ' As in Load: a redraw while the fields fill would store the old field values back.
        edit_gfx = False
        load_data()
        edit_gfx = True
        set_crown_buts()
        dsp_gfx()
    End Sub

    Private Sub edit_tree_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Releases the bitmap and Graphics that dsp_gfx last created.
        If e_bit IsNot Nothing Then e_bit.Dispose()
        If e_gra IsNot Nothing Then e_gra.Dispose()

    End Sub

    Private Sub sg_cbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sg_cbox.CheckedChanged
        ' The grid choice goes into show_egrid, which dsp_gfx also copies back into the checkbox.
        show_egrid = sg_cbox.Checked
        dsp_gfx()
    End Sub

    Private Sub ucc_n_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucc_n.SelectedIndexChanged

    End Sub

    Private Sub ucc_n_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucc_n.SelectedValueChanged

    End Sub

    Private Sub lc_n_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lc_n.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Each field's TextChanged handler reruns the full validation and redraw, so typing updates
    ''' slot 0 and the picture on every change of text.
    ''' </summary>
    Private Sub lc_n_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lc_n.TextChanged
        dsp_gfx()
    End Sub

    Private Sub lc_e_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lc_e.SelectedIndexChanged

    End Sub

    Private Sub ucc_n_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucc_n.TextChanged
        dsp_gfx()
    End Sub

    Private Sub lc_s_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lc_s.SelectedIndexChanged

    End Sub

    Private Sub lc_s_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lc_s.TextChanged
        dsp_gfx()
    End Sub

    Private Sub lc_w_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lc_w.SelectedIndexChanged

    End Sub

    Private Sub lc_w_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lc_w.TextChanged
        dsp_gfx()
    End Sub

    Private Sub ucc_s_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucc_s.SelectedIndexChanged

    End Sub

    Private Sub ucc_s_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucc_s.TextChanged
        dsp_gfx()
    End Sub

    Private Sub ucc_e_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucc_e.SelectedIndexChanged

    End Sub

    Private Sub ucc_e_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucc_e.TextChanged
        dsp_gfx()
    End Sub

    Private Sub ucc_w_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucc_w.SelectedIndexChanged

    End Sub

    Private Sub ucc_w_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucc_w.TextChanged
        dsp_gfx()
    End Sub

    Private Sub lc_e_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lc_e.TextChanged
        dsp_gfx()
    End Sub

    Private Sub td_h_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles td_h.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Changing the height can make a td_sh value that was accepted before fail, since td_sh is
    ''' checked against the new height on the same pass.
    ''' </summary>
    Private Sub td_h_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles td_h.TextChanged
        dsp_gfx()
    End Sub

    Private Sub td_sh_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles td_sh.SelectedIndexChanged

    End Sub

    Private Sub td_sh_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles td_sh.TextChanged
        dsp_gfx()
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    ''' <summary>
    ''' The preset buttons only set the control; adj_uc_ValueChanged then stores the percentage,
    ''' updates the buttons and redraws.
    ''' </summary>
    Private Sub cshape_con_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cshape_con.Click
        'concave
        adj_uc.Value = 0
    End Sub

    Private Sub cshape_med_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cshape_med.Click
        'medium
        adj_uc.Value = 50
    End Sub

    Private Sub cshape_full_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cshape_full.Click
        'full
        adj_uc.Value = 100
    End Sub

    ''' <summary>
    ''' Handles cshape_med2 and sets the 80 percent preset.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cshape_med2.Click
        'med2
        adj_uc.Value = 80
    End Sub

    Private Sub cshape_full_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cshape_full.DragDrop

    End Sub

    Private Sub td_n_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles td_n.TextChanged
        ' A name change also revalidates everything, and the name is stored only if no numeric
        ' field fails.
        dsp_gfx()
    End Sub

    Private Sub adj_uc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles adj_uc.ValueChanged
        ' With the lock on, the redraw applies the new percentage to the upper crown at once; with
        ' it off, the percentage waits for app_but.
        trees_shape_p(0) = adj_uc.Value
        set_crown_buts()
        dsp_gfx()
    End Sub

    Private Sub c_lock_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_lock_but.Click
        ' Switching to locked makes the next redraw derive the upper values; unlocking leaves the
        ' derived values in the fields for editing.
        If trees_shape_s(0) = True Then
            trees_shape_s(0) = False
        Else
            trees_shape_s(0) = True
        End If
        set_crown_buts()
        dsp_gfx()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles app_but.Click
        ' Applies the percentage once. edit_gfx stays off while the four fields are written, so an
        ' intermediate redraw cannot read the fields not yet written back over the derived values.
        edit_gfx = False
        do_moda()
        load_ucrown()
        edit_gfx = True
        dsp_gfx()
    End Sub
End Class
End Namespace
