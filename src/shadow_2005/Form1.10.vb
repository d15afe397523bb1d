Option Strict Off
Option Explicit On
Namespace shadow_2005
Partial Class Form1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
End Class
End Namespace
