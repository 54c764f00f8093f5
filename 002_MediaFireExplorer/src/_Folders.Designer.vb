<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _Folders
    Inherits System.Windows.Forms.Form
End Class
