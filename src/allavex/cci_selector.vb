Namespace allavex
Public Class cci_selector

    ''' <summary>
    ''' In: the current CAD colour index. Out: the chosen index, or 0 when the dialog is closed
    ''' without OK, which the callers read as no choice.
    ''' </summary>
    Friend cci_vala As Integer = 0
    Dim loading_cci As Boolean = False

    Private Sub cci_selector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        loading_cci = True
        cci_tb.Text = cci_vala
        loading_cci = False
        cci_vala = 0
    End Sub

    ''' <summary>
    ''' A legal index sets the swatch to its CAD colour; the swatch can then be changed by hand.
    ''' </summary>
    Private Sub cci_tb_TextChanged(sender As Object, e As EventArgs) Handles cci_tb.TextChanged
        If loading_cci Then Exit Sub
        If Val(cci_tb.Text) < 1 Or Val(cci_tb.Text) > 255 Then Exit Sub
        dsc_lab.BackColor = Color.FromArgb(get_col_from_cad(Val(cci_tb.Text)))
    End Sub

    Private Sub dsc_lab_Click(sender As Object, e As EventArgs) Handles dsc_lab.Click
        Dim o As String
        o = do_col_box(dsc_lab.BackColor.ToArgb.ToString)
        If (o <> "nocolorty") Then dsc_lab.BackColor = System.Drawing.Color.FromArgb(o)
    End Sub

    Private Sub okbut_Click(sender As Object, e As EventArgs) Handles okbut.Click
        If text_chk_org(4, cci_tb.Text, "Colour Index", False) = False Then Exit Sub
        If Val(cci_tb.Text) < 1 Or Val(cci_tb.Text) > 255 Then
            MsgBox("Colour index must be in the range 1-255", 16, "Error")
            Exit Sub
        End If
        cci_vala = Val(cci_tb.Text)
        Me.Close()
    End Sub

    Private Sub canbut_Click(sender As Object, e As EventArgs) Handles canbut.Click
        Me.Close()
    End Sub
End Class
End Namespace
