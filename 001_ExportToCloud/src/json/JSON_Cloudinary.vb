' These classes are reply shapes for Cloudinary: the upload's secure_url, and an error object
' whose "message" maps to _ErrorMessage.
Namespace json
Public Class JSON_Cloudinary
    Public Property secure_url As String
End Class

Public Class JSON_CloudinaryError
    Public Property [error] As JSON_CloudinaryTheError
End Class
Public Class JSON_CloudinaryTheError
    <Newtonsoft.Json.JsonProperty("message")>
    Public Property _ErrorMessage As String
End Class
End Namespace
