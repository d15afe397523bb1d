Namespace allavex
Public Class mod_clm_findrep

    Friend tab_fr_cb_name As String = ""

    Private Sub mod_clm_findrep_Load(sender As Object, e As EventArgs) Handles MyBase.Load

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

        fc_cb.Text = tab_fr_cb_name

    End Sub

    ''' <summary>
    ''' Replace (Kont 5) swaps the find text for the new text inside every entry of the column; an
    ''' empty find text fills only the empty entries. Replace All (Kont 6) sets every entry.
    ''' </summary>
    Private Sub do_findrep(kont As Short)

        If get_field_index_from_name(fc_cb.Text) < 0 Then
            MsgBox("Field name not found or not defined!")
            Exit Sub
        End If

        If text_chk(3, find_tb.Text, "Find Text", False, False) = False Then Exit Sub
        If text_chk(3, rep_tb.Text, "Replace Text", False, False) = False Then Exit Sub

        modify_data_file(kont, 0, fc_cb.Text, find_tb.Text, rep_tb.Text, False)

        Me.Close()

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        do_findrep(5)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        do_findrep(6)
    End Sub
End Class
End Namespace
