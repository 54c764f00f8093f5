' Contributes a read-write PreviewUrl string to _Properties; it stays Nothing until assigned.
Partial Public Class _Properties
    Public Property PreviewUrl As String


End Class
