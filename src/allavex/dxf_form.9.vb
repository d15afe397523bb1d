' Keeps the layer checklist, the entity-count status label and the map picture box up to date.
' disp_mapa_screen records the requested view and zoom, then calls dsppa repeatedly until no newer
' request is pending. dsppa rebuilds the backing bitmap through set_clr_scrnn, lets dokwork
' compute the work area, paints its visible part white and draws every entity, yielding to the UI
' so that a new request or stop_ffs can cut the pass short. map_running blocks nested redraws, and
' once a pass starts, every exit path calls lock_unlock_for_dxfmap(True, False).
Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form


    Private Sub load_layaz()
        Dim h As Short
        Dim numm As Integer
        Dim ische() As Integer

        clear_nappa()
        ig_dlaya = True
        editlay_pana.Enabled = False
        laya_cb.Items.Clear()
        If total_nlayers = 0 Then
            GoTo bypp
        End If
        ' ReDim gives total_nlayers + 1 slots. Each layer starts at zero.
        ReDim ische(total_nlayers)
        If lipoo_total <> 0 Then
            For numm = 0 To lipoo_total - 1
                ' Entities whose layer index is out of range are not counted. For example, layers
                ' {0,2,2,7} with three layers give counts 1, 0 and 2.
                If liplayy(numm) >= 0 And liplayy(numm) < total_nlayers Then
                    ische(liplayy(numm)) += 1
                End If
            Next
        End If
        numm = 0
        For h = 0 To total_nlayers - 1
            laya_cb.Items.Add(nlayers(h) & "  <" & ische(h) & ">", nlayers_stata(h))
            numm += ische(h)
        Next
bypp:
        ig_dlaya = False
        ' This runs even when there are no layers, because the GoTo skips only the filling.
        laya_cb.SelectedIndex = current_nlayers
    End Sub
    Private Sub sendscrmess(txta As String)
        Dim must_ref As Boolean

        must_ref = False
        ' An empty text shows the entity count with a colour band. For example, 75000 entities
        ' give orange "Entities: 75000  (medium)", and 0 entities give the plain "Entities: 0  ".
        If txta = "" Then
            If lipoo_total = 0 Then
                messlab.ForeColor = Color.Black
                messlab.BackColor = Color.WhiteSmoke
                txta = ""
            ElseIf lipoo_total < 50000 Then
                messlab.ForeColor = Color.White
                messlab.BackColor = Color.Green
                txta = "(optimum)"
            ElseIf lipoo_total < 100000 Then
                messlab.ForeColor = Color.Black
                messlab.BackColor = Color.Orange
                txta = "(medium)"
            Else
                messlab.ForeColor = Color.White
                messlab.BackColor = Color.Red
                txta = "(high)"
            End If
            txta = "Entities: " & lipoo_total & "  " & txta
            must_ref = True
        Else
            messlab.ForeColor = Color.Black
            messlab.BackColor = Color.WhiteSmoke
            must_ref = True
        End If
        messlab.Text = txta
        If must_ref Then
            messlab.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Returns False and leaves the bitmap alone during a running draw, while minimized, or when
    ''' the box is 30 px or less on either side. force_clear skips all of these checks.
    ''' </summary>
    Private Function set_clr_scrnn(force_clear As Boolean) As Boolean

        If Not force_clear Then
            If map_running Then GoTo bypp
            If Me.WindowState = FormWindowState.Minimized Then GoTo bypp
            If spb.Width <= 30 Then GoTo bypp
            If spb.Height <= 30 Then GoTo bypp
        End If
        m_bit_height = spb.Height
        m_bit_width = spb.Width
        ' The old bitmap and graphics are disposed before they are replaced at the new size.
        If Not q_bit Is Nothing Then
            q_bit.Dispose()
        End If
        If Not q_gra Is Nothing Then
            q_gra.Dispose()
        End If
        q_bit = New Bitmap(m_bit_width, m_bit_height)
        q_gra = Graphics.FromImage(q_bit)
        ' This is the screen centre used by the coordinate mapping. Math.Round rounds half to
        ' even, so a width of 801 gives 400.
        screen_width_halff = Math.Round(m_bit_width / 2)
        screen_height_halff = Math.Round(m_bit_height / 2)
        spb.Image = q_bit
        q_gra.Clear(Color.Azure)
        If force_clear Then
            spb.Refresh()
        End If
        Return True
bypp:
        Return False

    End Function
    Private Sub disp_mapa_screen()
        stop_ffs = False

        If ig_mapar Then GoTo bypp

        If Me.WindowState = FormWindowState.Minimized Then GoTo bypp

        zoom_pana.Left = spb.Left + 3
        zoom_pana.Top = spb.Top + spb.Height - zoom_pana.Height - 3
        zoom_pana.Visible = szc_cb.Checked

        ' The request is stored first. If a pass is already running, it sees run_statar <> 0,
        ' aborts, and the loop below redraws with these values.
        run_statar = 1
        run_vx = pview_x
        run_vy = pview_y
        run_vz = pzoom_ratee

        If map_running Then GoTo bypp

aga:
        If run_statar = 0 Then GoTo rrexit
        view_xx = run_vx
        view_yy = run_vy
        zoom_rrate = run_vz
        ' A zero zoom would make the divisions in dsppa fail, so it is replaced by 1.
        If zoom_rrate = 0 Then zoom_rrate = 1

        run_statar = 0
        dsppa()
        If stop_ffs Then GoTo rrexit
        GoTo aga
rrexit:
        run_statar = 0
        stop_ffs = False

bypp:

    End Sub
    Private Sub dsppa()
        Dim oli As Integer

        On Error GoTo gerr

        If Not set_clr_scrnn(False) Then GoTo lastex

        lock_unlock_for_dxfmap(False, False)
        map_running = True
        work_map_status = False
        dokwork()
        Form1.set_true_scrn_limits()

        If Not work_map_status Then
            spb.Refresh()
            map_running = False
            lock_unlock_for_dxfmap(True, False)
            Exit Sub
        End If

        ' World coordinates map to the screen as (world - view) / zoom + half size. For example,
        ' x1 = 200, view 100, zoom 2 and half width 400 give 450.
        xx1 = (work_map_x1 - view_xx) / zoom_rrate
        yy1 = (work_map_y1 - view_yy) / zoom_rrate
        sx1 = xx1 + screen_width_halff
        sy1 = yy1 + screen_height_halff

        xx2 = (work_map_x2 - view_xx) / zoom_rrate
        yy2 = (work_map_y2 - view_yy) / zoom_rrate
        sx2 = xx2 + screen_width_halff
        sy2 = yy2 + screen_height_halff

        ' From here on, sx2 and sy2 hold the width and height, not the second corner.
        sx2 = sx2 - sx1
        sy2 = sy2 - sy1

        gp_bool_flag = True

        ' The fill is skipped when the work area lies wholly outside the bitmap.
        If sx1 > m_bit_width Then gp_bool_flag = False
        If sy1 > m_bit_height Then gp_bool_flag = False
        If sx1 + sx2 < 0 Then gp_bool_flag = False
        If sy1 + sy2 < 0 Then gp_bool_flag = False

        If gp_bool_flag Then

            ' The rectangle is clipped to the bitmap edges, shrinking its size by the overhang.
            If sx1 < 0 Then
                sx2 = sx2 + sx1
                sx1 = 0
            End If

            If sy1 < 0 Then
                sy2 = sy2 + sy1
                sy1 = 0
            End If

            If sx1 + sx2 > m_bit_width Then
                sx2 = m_bit_width - sx1
            End If

            If sy1 + sy2 > m_bit_height Then
                sy2 = m_bit_height - sy1
            End If

            q_gra.FillRectangle(Brushes.White, sx1, sy1, sx2, sy2)

        End If
        tot_ents_drawn_count = 0
        ents_drawn_counta = 0

        If (Not map_dxf_statas) Or (lipoo_total = 0) Then GoTo xexit

        For oli = 0 To lipoo_total - 1
            do_q_entity(oli)

            Application.DoEvents()
            ' A newer view request or a stop ends this pass early and unlocks.
            If run_statar <> 0 Or stop_ffs Then
                map_running = False
                lock_unlock_for_dxfmap(True, False)
                Exit Sub
            End If

            ' The screen is refreshed only after every 500 drawn entities, to limit repaint cost.
            If ents_drawn_counta < 500 Then
                GoTo Nextcicik
            End If

            tot_ents_drawn_count += ents_drawn_counta
            ents_drawn_counta = 0
            spb.Refresh()
Nextcicik:
        Next
        tot_ents_drawn_count += ents_drawn_counta

xexit:
        If boun_box Then
            set_bounbox_colour()
            draw_stretchboxzz(0, 0, boun_box_x1, boun_box_y1, boun_box_x2, boun_box_y2)
        End If

        spb.Refresh()

lastex:
        map_running = False
        lock_unlock_for_dxfmap(True, False)
        Exit Sub

' Any runtime error still refreshes the box, clears map_running and unlocks.
gerr:
        spb.Refresh()
        MsgBox("Unknown Map Display Error")
        map_running = False
        lock_unlock_for_dxfmap(True, False)

    End Sub

End Class
End Namespace
