Imports System.Xml.XPath
Imports System.Drawing.Imaging
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization.Formatters.Binary


Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
