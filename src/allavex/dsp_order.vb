Namespace allavex
Public Class dsp_order

    Private Sub dsp_order_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sdo_lb.Items.Clear()
        For m = 0 To fields_count - 1
            sdo_lb.Items.Add(fields_name(m))
        Next
    End Sub

    ''' <summary>
    ''' Moves the selected field one place; the selection follows it, so repeated clicks keep
    ''' moving the same field.
    ''' </summary>
    Private Sub move_sel(ByVal stp As Integer)
        Dim i As Integer = sdo_lb.SelectedIndex
        If i < 0 Then Exit Sub
        If i + stp < 0 Or i + stp >= sdo_lb.Items.Count Then Exit Sub
        tp = sdo_lb.Items(i)
        sdo_lb.Items(i) = sdo_lb.Items(i + stp)
        sdo_lb.Items(i + stp) = tp
        sdo_lb.SelectedIndex = i + stp
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        move_sel(-1)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        move_sel(1)
    End Sub

    ''' <summary>
    ''' The list order goes to unpack_gp_data, which update_dizp_order applies to the field arrays.
    ''' </summary>
    Private Sub okbut_Click(sender As Object, e As EventArgs) Handles okbut.Click
        ReDim unpack_gp_data(sdo_lb.Items.Count)
        unpack_gp_count = 0
        For i = 0 To sdo_lb.Items.Count - 1
            unpack_gp_data(unpack_gp_count) = sdo_lb.Items(i)
            unpack_gp_count += 1
        Next
        Form1.update_dizp_order()
        unpack_gp_count = 0
        Me.Close()
    End Sub

    Private Sub canbut_Click(sender As Object, e As EventArgs) Handles canbut.Click
        Me.Close()
    End Sub
End Class
End Namespace
