' Dialog that sets the plan scale from a picked pixel distance and a matching distance in meters.
' It exchanges data with the rest of the program only through shared variables: synch,
' synch_pixel, synch_meter, prog_pixel, prog_meter, plan_w, plan_h and scaled. On load, synch
' selects the mode: 0 seeds the fields from the current program scale, 1 or 2 is rejected, and 3
' only changes the prompt. Pick closes with synch set to 1, while Cancel and a successful OK leave
' it at 0.
Option Strict Off
Option Explicit On 
Namespace shadow_2005
Public Class gfx_scale

    ''' <summary>
    ''' Cancel leaves every scale value as it was and only resets synch.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        synch = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK validates the meter text, checks the resulting plan size, then commits the scale to the
    ''' program-wide values.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok_but.Click
        Dim m_val As Single
        Dim x_dist, y_dist As Single
        If chk_num_text(mm_com.Text) = False Then
            MsgBox("The specified METER value contains illegal characters or is incorrectly formatted.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        Else
            m_val = Val(Trim(mm_com.Text))
        End If
        If m_val = 0 Then
            MsgBox("The specified METER value can not be 0.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        ' Plan size in meters is pixels divided by the picked pixel length, times meters per that
        ' length, e.g. plan_w 2000, synch_pixel 100, m_val 5 gives 100 m.
        x_dist = plan_w / synch_pixel
        y_dist = plan_h / synch_pixel
        x_dist = x_dist * m_val
        y_dist = y_dist * m_val
        ' Either axis under 10 m blocks the change, while over 10000 m below only warns and still
        ' applies it.
        If x_dist < 10 Or y_dist < 10 Then
            MsgBox("The specified scale settings will mean that the loaded plan has one or more of its axis equalling less than 10 meters in distance. This is considered to be either an unusable size of plan or wrong scale settings!", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        If x_dist > 10000 Or y_dist > 10000 Then
            MsgBox("The specified scale settings will mean that the loaded plan has one or more of its axis greater in value than 10km. This will give low detail from the bitmap. Are you sure this scale setting is correct!", MsgBoxStyle.Information, "Warning")
        End If
        synch_meter = m_val
        synch = 0
        prog_pixel = synch_pixel
        ' prog_meter holds meters times 1000, and Load divides by 1000 to recover them, so 5 m is
        ' stored as 5000.
        prog_meter = synch_meter * 1000
        scaled = True
        Me.Close()
    End Sub

    Private Sub pick_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pick_but.Click

        ' Setting synch to 1 separates a Pick close from Cancel and OK, which leave synch at 0.
        synch = 1
        Me.Close()

    End Sub

    Private Sub gfx_scale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If synch = 0 Then
            synch_pixel = prog_pixel
            synch_meter = prog_meter / 1000
            gfx_mess.Text = "Select Pick to define pixel distance and then enter corresponding distance in meters"
        End If
        ' Modes 1 and 2 are treated as an error here: a message is shown, synch is reset, and the
        ' form closes.
        If synch = 1 Or synch = 2 Then
            MsgBox("input error - scale")
            synch = 0
            Me.Close()
        End If
        If synch = 3 Then
            gfx_mess.Text = "Enter corresponding distance in meters, then press OK to apply."

        End If
        ' Str puts a leading space before non-negative numbers, and Trim removes it before
        ' display.
        pp_lab.Text = Trim(Str(synch_pixel))
        mm_com.Text = Trim(Str(synch_meter))

    End Sub

End Class
End Namespace
