Namespace allavex
Public Class start_io
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Sets gp_return to 8 before closing, so the value is in place by the time the form goes
        ' away.
        gp_return = 8
        Me.Close()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Closes without assigning gp_return, so it keeps whatever value it held before.
        Me.Close()

    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        gp_return = 30
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        gp_return = 10
        Me.Close()
    End Sub

	Private Sub start_io_Load(sender As Object, e As EventArgs) Handles Me.Load
		' Mid("301", 1, 1) gives "3" and Mid("301", 2) gives "01", so the label reads "Version
		' 3:01".
		ver_laba.Text = "Version " & Mid("301", 1, 1) & ":" & Mid("301", 2)
	End Sub

	Private Sub ver_laba_Click(sender As Object, e As EventArgs) Handles ver_laba.Click

	End Sub

End Class
End Namespace
