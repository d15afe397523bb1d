' Fills a chosen column with a sequence from a start value and an increment: the field name and
' both numbers are checked first, then modify_data_file runs with mode 100 and the form closes,
' while any failed check keeps it open.
Namespace allavex
Public Class mod_clm_renumber

    Friend tab_fr_cb_name As String = ""

    Private Sub mod_clm_renumber_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' With no fields there is nothing to renumber, so the form closes during Load.
        If fields_count = 0 Then
            Me.Close()
            Exit Sub
        End If

        'load target field menu
        For m = 0 To fields_count - 1
            If fields_typea(m) <> 100 Then
                fc_cb.Items.Add(fields_name(m))
            End If
        Next

        ' The preset name is not forced to match a list item, so Button7 rechecks it through
        ' get_field_index_from_name.
        fc_cb.Text = tab_fr_cb_name

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        If get_field_index_from_name(fc_cb.Text) < 0 Then
            MsgBox("Field name not found or not defined!")
            Exit Sub
        End If

        If text_chk_org(4, st_val_tb.Text, "Start Value", False) = False Then
            Exit Sub
        End If

        If text_chk_org(4, inc_val_tb.Text, "Increment Value", False) = False Then
            Exit Sub
        End If

        modify_data_file(100, 0, fc_cb.Text, st_val_tb.Text, inc_val_tb.Text, False)

        Me.Close()

    End Sub
End Class
End Namespace
