' Holds one upload outcome: a success flag, the raw response JSON, error text and a URL.
Namespace json

    Public Class JSON_UploadResult
        Public Property Success As Boolean
        Public Property ResponseJSON As String
        Public Property [Error] As String
        Public Property Url As String
    End Class

End Namespace
