Namespace allavex
''' <summary>
''' One-line text entry shown by do_edit_string. OK checks the text with text_chk of type
''' es_text_chk and stays open until it passes; an empty entry, Cancel or closing returns "".
''' </summary>
Public Class edit_string_form
    Inherits System.Windows.Forms.Form

    Friend WithEvents es_tb As New TextBox
    Friend WithEvents okbut As New Button
    Friend WithEvents canbut As New Button
    Friend es_text_chk As Short = 3
    Friend es_return As String = ""

    Public Sub New()
        es_tb.SetBounds(12, 14, 330, 22)
        okbut.SetBounds(186, 48, 75, 26)
        okbut.Text = "OK"
        canbut.SetBounds(267, 48, 75, 26)
        canbut.Text = "Cancel"
        Me.ClientSize = New Size(354, 86)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AcceptButton = okbut
        Me.CancelButton = canbut
        Me.Controls.AddRange(New Control() {es_tb, okbut, canbut})
    End Sub

    Private Sub okbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbut.Click
        Dim t As String = Trim(es_tb.Text)
        If t <> "" Then
            If text_chk(es_text_chk, t, Me.Text, False, False) = False Then Exit Sub
        End If
        es_return = t
        Me.Close()
    End Sub

    Private Sub canbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canbut.Click
        es_return = ""
        Me.Close()
    End Sub
End Class
End Namespace
