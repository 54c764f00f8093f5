<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _AccountSummary
    Inherits System.Windows.Forms.Form

End Class
