Namespace allavex
Public Class edittree

    ''' <summary>
    ''' Below 0: cancelled with nothing changed. 0: OK with nothing changed, so only the list line
    ''' is redrawn. Above 0: the record was changed, and the tree is rebuilt from it whether the
    ''' change was kept with OK or put back on cancel.
    ''' </summary>
    Friend edittree_return As Integer = -1
    Dim org_line As String
    Dim touched As Boolean = False
    Dim ok_pressed As Boolean = False

    Private Sub edittree_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        org_line = data(current_index)
        edittree_return = -1
        lay_rows()
        AddHandler Form1.axon_strip.ItemClicked, AddressOf strip_picked
    End Sub

    ''' <summary>
    ''' A list field is set from the main window's axon_strip after epb_event has returned; this
    ''' runs after the strip's own handler and shows the new value.
    ''' </summary>
    Private Sub strip_picked(sender As Object, e As ToolStripItemClickedEventArgs)
        lay_rows()
    End Sub

    ''' <summary>
    ''' One row per field: its edit title, its value and the aux buttons its options set. The
    ''' rectangles are the ones epb_event tests the clicks against.
    ''' </summary>
    Private Sub lay_rows()
        If data(current_index) <> org_line Then touched = True
        update_fields_userdata(current_index, 1, False)
        Dim ry As Integer = 0, rh As Integer
        Dim bw As Integer = 30
        Dim w As Integer = pana.ClientSize.Width - 2
        For i = 0 To fields_count - 1
            get_list_edit_screen_usertext(i, True)
            rh = 8 + 18 * Math.Min(3, glesut_ret_line_count)
            fields_tit_rect(i) = New Rectangle(0, ry, 160, rh)
            fields_cont_rect(i) = New Rectangle(160, ry, w - 160 - 2 * bw, rh)
            fields_but_rect1(i) = New Rectangle(w - 2 * bw, ry, bw, rh)
            fields_but_rect2(i) = New Rectangle(w - bw, ry, bw, rh)
            If fields_aux_option_1(i) = 0 Then fields_but_rect1(i) = Rectangle.Empty
            If fields_aux_option_2(i) = 0 Then fields_but_rect2(i) = Rectangle.Empty
            ry += rh
        Next
        epb.Size = New Size(w, Math.Max(ry, 1))
        epb.Invalidate()
    End Sub

    Private Sub epb_Paint(sender As Object, e As PaintEventArgs) Handles epb.Paint
        Dim g As Graphics = e.Graphics
        Dim fnt As New Font("Microsoft Sans Serif", 10)
        Dim tfill As New SolidBrush(hdr_cell_bg_col)
        Dim cfill As New SolidBrush(fld_cell_bg_col)
        Dim txtb As New SolidBrush(fld_cell_txt_col)
        Dim auxt() As String = {"", "+", "C", "#"}
        For i = 0 To fields_count - 1
            cfill.Color = fld_cell_bg_col
            If fields_data_error(i) >= 0 Then cfill.Color = Color.Red
            If i = current_field Then cfill.Color = fld_scell_bg_col
            g.FillRectangle(tfill, fields_tit_rect(i))
            g.DrawString(fields_edittitle(i), fnt, Brushes.White, fields_tit_rect(i))
            g.FillRectangle(cfill, fields_cont_rect(i))
            g.DrawString(get_list_edit_screen_usertext(i, True), fnt, txtb, fields_cont_rect(i))
            g.DrawRectangle(Pens.Gray, fields_cont_rect(i))
            If Not fields_but_rect1(i).IsEmpty Then g.DrawString(auxt(fields_aux_option_1(i) Mod 4), fnt, txtb, fields_but_rect1(i), format_centre) : g.DrawRectangle(Pens.Black, fields_but_rect1(i))
            If Not fields_but_rect2(i).IsEmpty Then g.DrawString(auxt(fields_aux_option_2(i) Mod 4), fnt, txtb, fields_but_rect2(i), format_centre) : g.DrawRectangle(Pens.Black, fields_but_rect2(i))
            If fields_panel_line(i) Then g.DrawLine(Pens.Black, 0, fields_cont_rect(i).Bottom - 1, epb.Width, fields_cont_rect(i).Bottom - 1)
        Next
        fnt.Dispose() : tfill.Dispose() : cfill.Dispose() : txtb.Dispose()
    End Sub

    Private Sub epb_MouseClick(sender As Object, e As MouseEventArgs) Handles epb.MouseClick
        Form1.epb_event(e.X, e.Y, False)
        lay_rows()
    End Sub

    Private Sub okbut_Click(sender As Object, e As EventArgs) Handles okbut.Click
        ok_pressed = True
        Me.Close()
    End Sub

    Private Sub canbut_Click(sender As Object, e As EventArgs) Handles canbut.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Without OK, a changed record is put back as it was when the window opened.
    ''' </summary>
    Private Sub edittree_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler Form1.axon_strip.ItemClicked, AddressOf strip_picked
        If Not ok_pressed Then data(current_index) = org_line
        If touched Then
            edittree_return = 1
        ElseIf ok_pressed Then
            edittree_return = 0
        End If
    End Sub
End Class
End Namespace
