' Classes that Newtonsoft.Json fills from the JSON replies of the Mirrored, MixDrop and pCloud
' services. JsonProperty attributes map JSON keys onto properties with other names. The MixDrop
' classes share a generic wrapper whose result type differs by upload kind.
Imports Newtonsoft.Json

Namespace json

#Region "Mirrored JSON"

  Public Class JSON_MirroredError
    <JsonProperty("message")> Public Property _ErrorMessage As String
    Public Property status As Boolean
  End Class
  Public Class JSON_MirroredUpload
    <JsonProperty("status")> Public Property Success As Boolean
    ''' <summary>
    ''' Here the JSON "message" key holds a nested object with the file id and links, whereas in the
    ''' error class the same key is plain text.
    ''' </summary>
    <JsonProperty("message")> Public Property Results As JSON_MirroredUploadMessage3
  End Class

  Public Class JSON_MirroredUploadMessage3
    Public Property file_id As String
    Public Property full_url As String
    Public Property short_url As String
  End Class

#End Region

#Region "MixDrop"

  ''' <summary>
  ''' Newtonsoft matches names case-insensitively by default, so Success also binds a lowercase
  ''' "success" key.
  ''' </summary>
  Public Class MixDropResponse(Of TResult)
    Public Property Success As Boolean
    Public Property result As TResult
  End Class

  Public Class JSON_MixDropUpload
    Inherits MixDropResponse(Of JSON_MixDropUploadResult)
  End Class

  Public Class JSON_MixDropUploadResult

    <JsonProperty("fileref")> Public Property FileID As String

    <JsonProperty("msg")> Public Property _ErrorMessage As String

    Public ReadOnly Property Url As String
      Get

        ' Returning Nothing when fileref is missing or empty keeps callers from getting a link
        ' that ends in "/f/".
        If String.IsNullOrEmpty(FileID) Then Return Nothing
        Return "https://mixdrop.co/f/" & FileID

      End Get
    End Property

  End Class

  Public Class JSON_MixDropRemoteUpload
    Inherits MixDropResponse(Of JSON_MixDropRemoteUploadResult)
  End Class

  Public Class JSON_MixDropRemoteUploadResult

    <JsonProperty("msg")> Public Property _ErrorMessage As String

    ''' <summary>
    ''' Url depends only on fileref, so it stays Nothing while only a job id has come back.
    ''' </summary>
    <JsonProperty("id")> Public Property JobID As String

    Public Property fileref As String

    Public ReadOnly Property Url As String
      Get

        If String.IsNullOrEmpty(fileref) Then Return Nothing
        Return "https://mixdrop.co/f/" & fileref

      End Get
    End Property

  End Class

#End Region

#Region "pCloud"

  Public Class JSON_pCloudUpload
    Public Property fileids As List(Of Long)
  End Class

#End Region

End Namespace
