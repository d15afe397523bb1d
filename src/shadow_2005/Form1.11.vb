Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

End Class
End Namespace
