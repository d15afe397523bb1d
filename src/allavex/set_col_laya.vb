' Dialog for editing one layer's name, colour and numeric colour index. The caller sets typ_ind,
' typ_ind_col, typ_ind_cci and typ_ind_nme before showing the form, and Load copies them into the
' controls. Button1 validates the name, writes the edited values back into those same fields and
' sets ret_status to 1. Closing any other way leaves the fields and ret_status untouched.
Option Strict Off
Namespace allavex
Public Class set_col_laya
    Friend typ_ind As Short
    Friend typ_ind_col As System.Drawing.Color
    Friend typ_ind_cci As Short
    Friend typ_ind_nme As String
    ''' <summary>
    ''' Stays -1 unless Button1 accepts the edit, so the caller can check it after the form closes
    ''' to see whether the typ_ind fields were updated.
    ''' </summary>
    Friend ret_status As Short = -1

    Private Sub set_col_laya_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Each typ_ind value from 0 to 15 picks one title, and any other value leaves the title
        ' empty.
        tp = ""
        If typ_ind = 0 Then tp = "True Shadow Hatch Colour"
        If typ_ind = 1 Then tp = "True Shadow Line Colour"
        If typ_ind = 2 Then tp = "Target Hatch Colour"
        If typ_ind = 3 Then tp = "Target Line Colour"
        If typ_ind = 4 Then tp = "Symbol Fill Colour"
        If typ_ind = 5 Then tp = "Symbol Ring Colour"
        If typ_ind = 6 Then tp = "Symbol Text Colour"
        If typ_ind = 7 Then tp = "Trace Shadow Hatch Colour"
        If typ_ind = 8 Then tp = "Trace Shadow Line Colour"
        If typ_ind = 9 Then tp = "Canopy Hatch Colour"
        If typ_ind = 10 Then tp = "Canopy Line Colour"
        If typ_ind = 11 Then tp = "Target Text Colour"
        If typ_ind = 12 Then tp = "Structure Hatch Colour"
        If typ_ind = 13 Then tp = "Structure Line Colour"
        If typ_ind = 14 Then tp = "Structure Shadow Hatch Colour"
        If typ_ind = 15 Then tp = "Structure Shadow Line Colour"
        tit_lab.Text = tp
        col_name_tb.Text = typ_ind_nme
        kol_lab.BackColor = typ_ind_col
        sck_lab.Text = typ_ind_cci.ToString
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Values are copied back only when text_chk_org returns True. Otherwise the form stays
        ' open with nothing changed.
        If text_chk_org(2, col_name_tb.Text, "Layer Name", False) Then
            ret_status = 1
            typ_ind_col = kol_lab.BackColor
            typ_ind_nme = col_name_tb.Text
            ' Val parses the label text, so "7" gives 7.
            typ_ind_cci = Val(sck_lab.Text)
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub sci_tb_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub sck_lab_Click(sender As Object, e As EventArgs) Handles sck_lab.Click
        sik()
    End Sub
    ''' <summary>
    ''' Seeds the picker with the current index and colour. The result is kept only if the returned
    ''' index is 1 or more. The form is disposed explicitly because ShowDialog does not dispose it
    ''' on close.
    ''' </summary>
    Private Sub sik()
        Dim cci_form As New cci_selector

        cci_form.cci_vala = Val(sck_lab.Text)
        cci_form.dsc_lab.BackColor = kol_lab.BackColor
        cci_form.ShowDialog()
        If cci_form.cci_vala >= 1 Then
            sck_lab.Text = cci_form.cci_vala
            kol_lab.BackColor = cci_form.dsc_lab.BackColor
        End If
        cci_form.Dispose()

    End Sub

    ''' <summary>
    ''' The swatch and the index label both open the same picker.
    ''' </summary>
    Private Sub kol_lab_Click(sender As Object, e As EventArgs) Handles kol_lab.Click
        sik()
    End Sub

    Private Sub Label44_Click(sender As Object, e As EventArgs) Handles Label44.Click
        helpme("laycol_col")

    End Sub

    Private Sub Label45_Click(sender As Object, e As EventArgs) Handles Label45.Click
        helpme("laycol_lay")

    End Sub

    Private Sub col_name_tb_TextChanged(sender As Object, e As EventArgs) Handles col_name_tb.TextChanged

    End Sub
End Class
End Namespace
