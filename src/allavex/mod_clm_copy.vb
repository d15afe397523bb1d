' Asks which column should receive a copy of the column named in list_sel_clm, listing each field
' whose type code is not 100; the pick is stored in target_field before closing, with an empty
' string meaning cancel.
Namespace allavex
Public Class mod_clm_copy

    Friend target_field As String
    Friend list_sel_clm As String

    Private Sub mod_clm_copy_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' list_sel_clm must be set before Load, as ToUpper fails on Nothing.
        desc_lab.Text = "The '" & list_sel_clm.ToUpper & "' column data will be copied to the selected column below."

        'load target field menu
        For m = 0 To fields_count - 1
            If fields_typea(m) <> 100 Then
                fc_cb.Items.Add(fields_name(m))
            End If
        Next

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        target_field = ""
        Me.Close()

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        If fc_cb.Text = "" Then
            MsgBox("Target field is not selected!", 16, "Error")
            Exit Sub
        End If
        target_field = fc_cb.Text
        Me.Close()

    End Sub
End Class
End Namespace
