Imports Newtonsoft.Json
Imports System.Net.Mail

Partial Public Class _UploadBasket
    Inherits System.Windows.Forms.Form
End Class
