Public Enum DBEnum
    Save
    Load
End Enum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _opations
    Inherits System.Windows.Forms.Form
End Class
