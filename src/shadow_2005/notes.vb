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
    ''' Only the text length is compared with history_count.
    ''' </summary>
    Private Sub notes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'form is closing
        'cannot hide without saying something here !!!

        If main_code.history_count = Len(note_tb.Text) Then
        Else
            'changed
            changes = True
        End If

        ' Cancelling keeps the form and its text alive so it can be shown again.
        e.Cancel = True
        Hide()
    End Sub

End Class
End Namespace
