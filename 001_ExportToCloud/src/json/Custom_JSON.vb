' Holds upload-result fields and a process-wide pair of used and quota sizes from which a usage
' percentage is derived.
Namespace json
#Region "Custom JSON"
Public Class JSON_UploadResult
    Public Property Message As String
    Public Property UrlFile As String
    Public Property DeleteLink As String
    Public Property MetaData As String

End Class


Public Class AccountInfo
    Public Shared ReadOnly Property PercentUsed As String
        Get
            If String.IsNullOrEmpty(sizeUsed) Then Return Nothing
            If String.IsNullOrEmpty(sizeQuota) Then Return Nothing
            ' Both strings are converted to Double, so sizeUsed "25" and sizeQuota "200" give
            ' 12.5, returned as "12.5".
            Return 100 * (sizeUsed / sizeQuota)
        End Get
    End Property
    Public Shared Property sizeUsed As String
    Public Shared Property sizeQuota As String
End Class
#End Region
End Namespace
