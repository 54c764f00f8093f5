Imports Newtonsoft.Json
Imports System.Net.Mail

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class _UploadBasket
    Inherits System.Windows.Forms.Form
End Class
