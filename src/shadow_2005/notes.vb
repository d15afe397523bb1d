Imports System.Windows.Forms

Namespace shadow_2005
Friend Class notes
    Inherits System.Windows.Forms.Form

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The text length is compared with history_count, and the text box's Modified flag is checked.
    ''' </summary>
    Private Sub notes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'form is closing
        'cannot hide without saying something here !!!

        If main_code.history_count = Len(note_tb.Text) AndAlso Not note_tb.Modified Then
        Else
            'changed
            changes = True
        End If
        note_tb.Modified = False

        ' Cancelling keeps the form and its text alive so it can be shown again.
        e.Cancel = True
        Hide()
    End Sub

End Class
End Namespace
