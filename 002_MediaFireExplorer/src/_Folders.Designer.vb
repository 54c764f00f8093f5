Partial Class _Folders
    Inherits System.Windows.Forms.Form
End Class
