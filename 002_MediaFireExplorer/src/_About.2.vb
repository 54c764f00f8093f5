''' <summary>
''' This file adds no behaviour. The form is defined by its designer part.
''' </summary>
Partial Public Class _About

End Class
