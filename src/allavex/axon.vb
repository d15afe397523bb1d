Namespace allavex
Public Class axon

    Friend idf_index As Integer = -1
    Friend new_kode As Short = 0
    Friend axiom_return_status As Integer = -1
    Friend ret_text_count As Integer = 0
    Friend ret_texti(0) As String

    ''' <summary>
    ''' AXIOM is one instance shown again and again, so the result is cleared on every show. A
    ''' field index (0 or more) takes its title from the field; the negative codes are the fixed
    ''' prompts of the map and settings screens.
    ''' </summary>
    Private Sub axon_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        axiom_return_status = -1
        ret_text_count = 0
        main_mult_numa_pana.Enabled = use_mn_cb.Checked
        If idf_index >= 0 Then
            Me.Text = "Enter " & fields_edittitle(idf_index)
        Else
            numbox.Text = ""
            Me.Text = "Enter Value"
            If idf_index = -77 Then Me.Text = "Enter Height"
            If idf_index = -99 Then Me.Text = "Enter Diameter"
            If idf_index = -96 Then Me.Text = "Enter Upper Crown %"
            If idf_index = -98 Then Me.Text = "Enter Symbol Size"
            If idf_index = -97 Then Me.Text = "Enter Text Size"
            If idf_index = -90 Then Me.Text = "Enter Text Offset"
        End If
        numbox.Select()
    End Sub

    ''' <summary>
    ''' Heights (-77), the text offset (-90) and type 105 and 107 fields take signed numbers; all
    ''' others take positive ones. A blank box returns no value.
    ''' </summary>
    Private Function num_tipe() As Short
        If idf_index = -77 Or idf_index = -90 Then Return 6
        If idf_index >= 0 And (new_kode = 105 Or new_kode = 107) Then Return 6
        Return 5
    End Function

    Private Sub okbut_Click(sender As Object, e As EventArgs) Handles okbut.Click
        Dim vtx As String = Trim(numbox.Text)
        ret_text_count = 0
        If use_mn_cb.Checked Then
            ReDim ret_texti(mnum_lb.Items.Count)
            For i As Integer = 0 To mnum_lb.Items.Count - 1
                ret_texti(i) = mnum_lb.Items(i)
            Next
            ret_text_count = mnum_lb.Items.Count
        ElseIf vtx <> "" Then
            If text_chk(num_tipe(), vtx, Me.Text, False, False) = False Then Exit Sub
            ret_texti(0) = vtx
            ret_text_count = 1
        End If
        axiom_return_status = ret_text_count
        Me.Close()
    End Sub

    Private Sub canbut_Click(sender As Object, e As EventArgs) Handles canbut.Click
        axiom_return_status = -1
        ret_text_count = 0
        Me.Close()
    End Sub

    Private Sub use_mn_cb_CheckedChanged(sender As Object, e As EventArgs) Handles use_mn_cb.CheckedChanged
        main_mult_numa_pana.Enabled = use_mn_cb.Checked
    End Sub

    Private Sub mn_add_but_Click(sender As Object, e As EventArgs) Handles mn_add_but.Click
        Dim vtx As String = Trim(numbox.Text)
        If vtx = "" Then Exit Sub
        If text_chk(num_tipe(), vtx, Me.Text, False, False) = False Then Exit Sub
        mnum_lb.Items.Add(vtx)
        numbox.Text = ""
    End Sub

    Private Sub mn_del_but_Click(sender As Object, e As EventArgs) Handles mn_del_but.Click
        If mnum_lb.SelectedIndex < 0 Then Exit Sub
        mnum_lb.Items.RemoveAt(mnum_lb.SelectedIndex)
    End Sub
End Class
End Namespace
