' A preferences dialog that copies shared settings (title-block heading, a frequency, two flags,
' seven colours and an update toggle) into its controls on load, lets the user edit them, and
' writes them back only when Button1 is pressed. Colours live in the panels' BackColor values
' while the dialog is open, so every colour button edits a panel, not the shared value. Button2
' closes without writing, which discards edits. The defaults button and the history button act at
' once and are not undone by closing with Button2.
Namespace shadow_2005
Public Class prefs
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        tblock_head = head_txt.Text
        ' CByte rounds the control's Decimal value and fails on anything above 255, so the
        ' control's range must stay within a byte.
        acad_frequency = CByte(apf.Value)
        ' A single flag holds the unit choice: true when au1000 is checked; rejet sets au1 to its
        ' inverse.
        acad_unit = au1000.Checked
        acad_mts = mtc_cb.Checked

        colour_tts = tts_p.BackColor
        colour_trs = trs_p.BackColor
        colour_ttso = ttso_p.BackColor
        colour_grid = grid_p.BackColor
        colour_canopy = canopy_p.BackColor
        colour_clock = clock_p.BackColor
        colour_area = area_p.BackColor

        update_tog = tog_up.Checked

        ' Set whenever OK is pressed, even if no value differs from before.
        changes = True

        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub prefs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rejet()
    End Sub

    Private Sub set_colo()
        tts_p.BackColor = colour_tts
        trs_p.BackColor = colour_trs
        ttso_p.BackColor = colour_ttso
        grid_p.BackColor = colour_grid
        canopy_p.BackColor = colour_canopy
        clock_p.BackColor = colour_clock
        area_p.BackColor = colour_area
    End Sub
    ''' <summary>
    ''' Shared by load and the defaults button: it pushes every shared value into the controls and
    ''' then the colour panels.
    ''' </summary>
    Private Sub rejet()
        head_txt.Text = tblock_head
        tog_up.Checked = update_tog
        ' Assigning a value outside the control's Minimum–Maximum range raises an error, so the
        ' stored frequency must fit that range.
        apf.Value = acad_frequency
        au1.Checked = Not (acad_unit)
        au1000.Checked = acad_unit
        mtc_cb.Checked = acad_mts
        set_colo()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox("Do you wish to continue and overwrite the existing settings and colours?", _
            MsgBoxStyle.YesNo, "Set Default Preference Settings") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' These calls run before rejet, so the controls pick up whatever shared values they leave
        ' behind.
        set_def_cols()
        def_tblock()

        rejet()
        ' Forced after rejet, which would otherwise show the stored frequency; the shared
        ' frequency itself only changes to 5 if OK is then pressed.
        apf.Value = 5
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Seeds the shared colour dialog with the panel's current colour, so cancelling leaves the
        ' panel as it was.
        cd.Color = tts_p.BackColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tts_p.BackColor = cd.Color
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        cd.Color = trs_p.BackColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            trs_p.BackColor = cd.Color
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        cd.Color = ttso_p.BackColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ttso_p.BackColor = cd.Color
        End If
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        cd.Color = grid_p.BackColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            grid_p.BackColor = cd.Color
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        cd.Color = canopy_p.BackColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            canopy_p.BackColor = cd.Color
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        cd.Color = clock_p.BackColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            clock_p.BackColor = cd.Color
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        cd.Color = area_p.BackColor
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            area_p.BackColor = cd.Color
        End If
    End Sub

    Private Sub area_p_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles area_p.Paint

    End Sub

    Private Sub tog_up_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tog_up.CheckedChanged

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If MsgBox("Do you wish to continue and delete the file history?", _
            MsgBoxStyle.YesNo, "Delete History") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Runs on Form1's default instance immediately; pressing Button2 afterwards does not
        ' restore the history.
        My.Forms.Form1.clr_history()
    End Sub

End Class
End Namespace
