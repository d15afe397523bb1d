Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    'destroy_options  -  closes the notes window, the one option window that outlives the main window
    Private Sub destroy_options()
        notes_win.Dispose()
    End Sub
End Class
End Namespace
