' Shapes for VidCloud JSON replies. The remote-upload and upload replies reuse the generic
' VidCloudResponse wrapper, each with its own result type.
Imports Newtonsoft.Json
Namespace json
#Region "VidCLoud"
    Public Class JSON_VidCloudGetUploadUrlResultData
        Property url As String
    End Class

    Public Class JSON_VidCloudRemoteUpload

        Inherits VidCloudResponse(Of JSON_VidCloudRemoteUploadResult)
    End Class

    Public Class JSON_VidCloudRemoteUploadResult

        ''' <summary>
        ''' Newtonsoft fills JobID from the reply's id field.
        ''' </summary>
        <JsonProperty("id")>
        Public Property JobID As String
    End Class




    Public Class JSON_VidClouduPLOAD
        Inherits VidCloudResponse(Of JSON_VidClouduPLOADResult)
    End Class

    Public Class JSON_VidClouduPLOADResult
        Property link As String
    End Class
#End Region

End Namespace
