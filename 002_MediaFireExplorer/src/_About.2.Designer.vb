<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class _About
    Inherits System.Windows.Forms.Form

End Class
