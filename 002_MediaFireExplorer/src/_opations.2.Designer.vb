Public Enum DBEnum
    Save
    Load
End Enum

Partial Class _opations
    Inherits System.Windows.Forms.Form
End Class
