' Form that shows the stored notes and display flag, and on save writes edited values back through
' conv_1310_into_woop and clean_text, setting changez_database when either differs.
Namespace allavex
Public Class notes

    Private Sub notes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        notes_tb.Text = conv_woop_into_1310(notes_user_notes, "^")
        notes_cb.Checked = notes_user_dispp
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles notes_cb.CheckedChanged

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Uses the same conversion as the stored value, so unedited text does not raise the change
        ' flag.
        If notes_user_notes <> clean_text(conv_1310_into_woop(notes_tb.Text, "^")) Then
            changez_database = True
        End If
        If notes_user_dispp <> notes_cb.Checked Then
            changez_database = True
        End If
        notes_user_notes = clean_text(conv_1310_into_woop(notes_tb.Text, "^"))
        notes_user_dispp = notes_cb.Checked
        ' Whitespace-only text is stored as empty, but only after the change comparison.
        If notes_tb.Text.Trim() = "" Then
            notes_user_notes = ""
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Clears only the box; nothing is stored until Button1.
        If do_yesno_box("operation", "") = True Then
            notes_tb.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Closes without writing back, discarding edits.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Me.Close()
    End Sub
End Class
End Namespace
