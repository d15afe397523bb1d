Namespace allavex
Public Class io_form

    ''' <summary>
    ''' The recent list is the file history log, newest first.
    ''' </summary>
    Private Sub io_form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        recent_lb.Items.Clear()
        tp = system_work_path & "\System\file_log.axr"
        If Not System.IO.File.Exists(tp) Then Exit Sub
        If Not open_sr(tp, "File History File") Then Exit Sub
        Do While sr.Peek <> -1
            tp = Trim(sr.ReadLine())
            ' Inserting each line at the top reverses the log's order, so its last line is listed
            ' first; blank lines are skipped.
            If tp <> "" Then recent_lb.Items.Insert(0, tp)
        Loop
        sr.Close()
    End Sub

    ''' <summary>
    ''' Each choice button carries its process_io_screen code in its Tag.
    ''' </summary>
    Private Sub io_but_Click(sender As Object, e As EventArgs) Handles io_7_but.Click, io_707_but.Click, io_8_but.Click, io_108_but.Click, io_38_but.Click, io_39_but.Click, io_9_but.Click, io_30_but.Click, io_96_but.Click, io_4_but.Click, io_5_but.Click, io_300_but.Click, io_900_but.Click, io_97_but.Click, io_2003_but.Click, io_3013_but.Click, io_2011_but.Click, io_115_but.Click, io_116_but.Click, io_117_but.Click, io_2001_but.Click, io_2009_but.Click, io_2002_but.Click, io_40_but.Click, io_41_but.Click, io_42_but.Click
        ' The Tag goes through CShort, so each button's Tag must hold a whole number in Short
        ' range; the caller reads gp_return after the form closes.
        gp_return = CShort(CType(sender, Button).Tag)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button and a double-click both take the selected entry; with nothing selected, nothing
    ''' is returned and the form stays open.
    ''' </summary>
    Private Sub io_44_but_Click(sender As Object, e As EventArgs) Handles io_44_but.Click, recent_lb.DoubleClick
        If recent_lb.SelectedIndex < 0 Then Exit Sub
        gp_return_text = recent_lb.Items(recent_lb.SelectedIndex)
        gp_return = 44
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing here sets neither gp_return nor gp_return_text, so both keep whatever values they
    ''' had before.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
End Namespace
