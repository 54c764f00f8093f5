<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class _GetDracoonLoginForm
    Inherits System.Windows.Forms.Form

End Class
