' A settings form for graph options: three range thresholds, two titles, and colours for text,
' lines, percentage bands and area bands. On load it copies the values from shadow into its
' controls, and it writes them back only when ss_but is clicked. Each colour lives in a clickable
' label's BackColor, which is edited through cd and stored in shadow as the text of its ToArgb
' integer. The reset button and every colour pick change only the controls, so closing through
' Button3 leaves shadow exactly as it was.
Namespace allavex
Public Class scan_setts

    ''' <summary>
    ''' Every colour handler follows this pattern: seed cd.Color with the label's current colour,
    ''' and copy the result back only when ShowDialog returns OK. Any other result leaves the label
    ''' unchanged, and nothing reaches shadow until ss_but is clicked.
    ''' </summary>
    Private Sub tsl_col_lab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keyt_col_lab.Click
        cd.Color = keyt_col_lab.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            keyt_col_lab.BackColor = cd.Color
        End If
    End Sub

    ''' <summary>
    ''' This is the only place that writes the form's state into shadow, so the colour picks, range
    ''' edits and resets made on the form persist only through this handler.
    ''' </summary>
    Private Sub ss_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ss_but.Click
        shadow.ana_range_11 = range_1_nb.Value
        shadow.ana_range_2 = range_2_nb.Value
        shadow.ana_range_3 = range_3_nb.Value
        shadow.ana_grid_title1 = ana_tit_tb.Text
        shadow.ana_grid_title2 = ana_tit2_tb.Text
        ' Colours are stored as the decimal text of the signed 32-bit ARGB value. load_up_kolors
        ' and the reset handler turn them back into colours with Color.FromArgb.
        shadow.ana_grid_text_colour = gridt_col_lab.BackColor.ToArgb.ToString
        shadow.ana_key_text_colour = keyt_col_lab.BackColor.ToArgb.ToString
        shadow.ana_grid_lines_colour = gridl_col_lab.BackColor.ToArgb.ToString
        shadow.ana_key_lines_colour = keyl_col_lab.BackColor.ToArgb.ToString

        shadow.ana_percy0_colour = ana_0_cbl.BackColor.ToArgb.ToString
        shadow.ana_percy25_colour = ana_25_cbl.BackColor.ToArgb.ToString
        shadow.ana_percy50_colour = ana_50_cbl.BackColor.ToArgb.ToString
        shadow.ana_percy75_colour = ana_75_cbl.BackColor.ToArgb.ToString
        shadow.ana_percy100_colour = ana_100_cbl.BackColor.ToArgb.ToString
        ' The area labels map in this order: ana_high_cbl to area0, ana_r2_cbl to area1,
        ' ana_r1_cbl to area2 and ana_low_cbl to area3. load_up_kolors reads them back with the
        ' same mapping, so a save followed by a load round-trips.
        shadow.ana_area0_colour = ana_high_cbl.BackColor.ToArgb.ToString
        shadow.ana_area1_colour = ana_r2_cbl.BackColor.ToArgb.ToString
        shadow.ana_area2_colour = ana_r1_cbl.BackColor.ToArgb.ToString
        shadow.ana_area3_colourr = ana_low_cbl.BackColor.ToArgb.ToString

        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without touching shadow, which discards every edit made since the form loaded.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub scan_setts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' all loading set ups needs to go here.
        load_up_kolors()

        ' Setting these values can raise ValueChanged, and that refreshes the labels.
        range_1_nb.Value = shadow.ana_range_11
        range_2_nb.Value = shadow.ana_range_2
        range_3_nb.Value = shadow.ana_range_3
        ' Needed because ValueChanged does not fire when a control already holds the assigned
        ' value, and the range labels would then keep their designer text.
        update_labz()

        ana_tit_tb.Text = shadow.ana_grid_title1
        ana_tit2_tb.Text = shadow.ana_grid_title2

    End Sub

    Private Sub load_up_kolors()
        ' Each stored ARGB value is passed to Color.FromArgb, so alpha, red, green and blue all
        ' come from the one number that ss_but saved.
        keyt_col_lab.BackColor = Color.FromArgb(shadow.ana_key_text_colour)
        gridt_col_lab.BackColor = Color.FromArgb(shadow.ana_grid_text_colour)
        keyl_col_lab.BackColor = Color.FromArgb(shadow.ana_key_lines_colour)
        gridl_col_lab.BackColor = Color.FromArgb(shadow.ana_grid_lines_colour)
        '
        ' area colours
        '
        ana_0_cbl.BackColor = Color.FromArgb(shadow.ana_percy0_colour)
        ana_25_cbl.BackColor = Color.FromArgb(shadow.ana_percy25_colour)
        ana_50_cbl.BackColor = Color.FromArgb(shadow.ana_percy50_colour)
        ana_75_cbl.BackColor = Color.FromArgb(shadow.ana_percy75_colour)
        ana_100_cbl.BackColor = Color.FromArgb(shadow.ana_percy100_colour)
        ana_high_cbl.BackColor = Color.FromArgb(shadow.ana_area0_colour)
        ana_r2_cbl.BackColor = Color.FromArgb(shadow.ana_area1_colour)
        ana_r1_cbl.BackColor = Color.FromArgb(shadow.ana_area2_colour)
        ana_low_cbl.BackColor = Color.FromArgb(shadow.ana_area3_colourr)

    End Sub

    ''' <summary>
    ''' Edits the grid text colour, which ss_but saves to shadow.ana_grid_text_colour.
    ''' </summary>
    Private Sub grid_col_lab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridt_col_lab.Click
        cd.Color = gridt_col_lab.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            gridt_col_lab.BackColor = cd.Color
        End If
    End Sub

    ''' <summary>
    ''' The percentage band labels ana_25_cbl to ana_100_cbl map one to one onto ana_percy25_colour
    ''' to ana_percy100_colour.
    ''' </summary>
    Private Sub ana_25_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_25_cbl.Click
        cd.Color = ana_25_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_25_cbl.BackColor = cd.Color
        End If
    End Sub

    Private Sub ana_50_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_50_cbl.Click
        cd.Color = ana_50_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_50_cbl.BackColor = cd.Color
        End If
    End Sub

    Private Sub ana_75_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_75_cbl.Click
        cd.Color = ana_75_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_75_cbl.BackColor = cd.Color
        End If
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_100_cbl.Click
        cd.Color = ana_100_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_100_cbl.BackColor = cd.Color
        End If
    End Sub

    Private Sub keyl_col_lab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keyl_col_lab.Click
        cd.Color = keyl_col_lab.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            keyl_col_lab.BackColor = cd.Color
        End If
    End Sub

    Private Sub gridl_col_lab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridl_col_lab.Click
        cd.Color = gridl_col_lab.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            gridl_col_lab.BackColor = cd.Color
        End If
    End Sub

    Private Sub ana_a1_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cd.Color = ana_r2_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_r2_cbl.BackColor = cd.Color
        End If
    End Sub

    ''' <summary>
    ''' Handles ana_r2_cbl, whose colour is saved to shadow.ana_area1_colour.
    ''' </summary>
    Private Sub ana_a2_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_r2_cbl.Click
        cd.Color = ana_r2_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_r2_cbl.BackColor = cd.Color
        End If
    End Sub

    ''' <summary>
    ''' Handles ana_r1_cbl, whose colour is saved to shadow.ana_area2_colour.
    ''' </summary>
    Private Sub ana_a3_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_r1_cbl.Click
        cd.Color = ana_r1_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_r1_cbl.BackColor = cd.Color
        End If
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Handles ana_low_cbl, whose colour is saved to shadow.ana_area3_colourr.
    ''' </summary>
    Private Sub ana_a4_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_low_cbl.Click
        cd.Color = ana_low_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_low_cbl.BackColor = cd.Color
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Any answer other than No goes ahead with the reset. The defaults go only into the
        ' controls, so they take effect only if ss_but is clicked afterwards.
        If MsgBox("Do you wish to Reset the colours, values and text?", vbYesNo) <> vbNo Then

            ' These assignments raise ValueChanged when a value differs, and that refreshes the
            ' range labels to match the defaults.
            range_1_nb.Value = 50
            range_2_nb.Value = 100
            range_3_nb.Value = 200
            ana_tit_tb.Text = "Tree Shadow Overlap Graph"
            ana_tit2_tb.Text = "Tree Shadow Free Area Graph"

            ' The reset colours come from shadow's DEFAULT_ members and are converted with
            ' Color.FromArgb, the same way as the stored values in load_up_kolors.
            gridt_col_lab.BackColor = Color.FromArgb(shadow.DEFAULT_ana_grid_text_colour)
            keyt_col_lab.BackColor = Color.FromArgb(shadow.DEFAULT_ana_key_text_colour)
            gridl_col_lab.BackColor = Color.FromArgb(shadow.DEFAULT_ana_grid_lines_colour)
            keyl_col_lab.BackColor = Color.FromArgb(shadow.DEFAULT_ana_key_lines_colour)

            ana_0_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_percy0_colour)
            ana_25_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_percy25_colour)
            ana_50_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_percy50_colour)
            ana_75_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_percy75_colour)
            ana_100_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_percy100_colourr)

            ana_high_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_area0_colour)
            ana_r2_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_area1_colour)
            ana_r1_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_area2_colour)
            ana_low_cbl.BackColor = Color.FromArgb(shadow.DEFAULT_ana_area3_colourr)

        End If
    End Sub

    ''' <summary>
    ''' Handles ana_high_cbl, whose colour is saved to shadow.ana_area0_colour.
    ''' </summary>
    Private Sub ana_a0_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_high_cbl.Click
        cd.Color = ana_high_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_high_cbl.BackColor = cd.Color
        End If
    End Sub

    ''' <summary>
    ''' Builds the four band captions from the current thresholds, each ending with m2. With the
    ''' reset values 50, 100 and 200 the captions read "&lt; 50", "50-99", "100-200" and "&gt; 200".
    ''' Only the second caption subtracts one from its upper bound.
    ''' </summary>
    Private Sub update_labz()
        range_low_lab.Text = "< " & range_1_nb.Value.ToString & m2
        range_1_lab.Text = range_1_nb.Value.ToString & "-" & (range_2_nb.Value - 1).ToString & m2
        range_2_lab.Text = range_2_nb.Value.ToString & "-" & range_3_nb.Value.ToString & m2
        range_high_lab.Text = "> " & range_3_nb.Value.ToString & m2
    End Sub

    ''' <summary>
    ''' ValueChanged and TextChanged on all three controls call update_labz. Running it repeatedly
    ''' does no harm, because it rebuilds all four captions from scratch each time.
    ''' </summary>
    Private Sub range_3_nb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles range_3_nb.ValueChanged
        update_labz()
    End Sub

    Private Sub range_2_nb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles range_2_nb.ValueChanged
        update_labz()
    End Sub

    Private Sub range_1_nb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles range_1_nb.ValueChanged
        update_labz()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' TextChanged also refreshes the captions, so they are rebuilt on text changes as well as
    ''' value changes.
    ''' </summary>
    Private Sub range_3_nb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles range_3_nb.TextChanged
        update_labz()
    End Sub

    Private Sub range_2_nb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles range_2_nb.TextChanged
        update_labz()
    End Sub

    Private Sub range_1_nb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles range_1_nb.TextChanged
        update_labz()
    End Sub

    ''' <summary>
    ''' Handles ana_0_cbl, whose colour is saved to shadow.ana_percy0_colour.
    ''' </summary>
    Private Sub ana_0_cbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ana_0_cbl.Click
        cd.Color = ana_0_cbl.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            ana_0_cbl.BackColor = cd.Color
        End If
    End Sub
End Class
End Namespace
