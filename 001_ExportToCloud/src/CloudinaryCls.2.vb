' Uploads one file's bytes to Cloudinary in a single multipart POST and returns the parsed reply.
' Json_CloudinaryUpload mirrors that reply and is filled by UploadAsync on 200 OK, while any other
' status throws through ExceptionCls.CreateException.
Imports System.Threading.Tasks
Imports System.Net
Imports System.Web.HttpUtility
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports ExportToCloud.json

Public Class CloudinaryCls

    ''' <summary>
    ''' Field names match the reply's JSON keys, so Json.NET fills them by name.
    ''' </summary>
    Structure Json_CloudinaryUpload
        Dim public_id As String
        Dim version As Int64
        Dim signature As String
        Dim width As Int64
        Dim height As Int64
        Dim format As String
        Dim resource_type As String
        Dim created_at As DateTime
        Dim tags() As Object
        Dim bytes As Int64
        Dim type As String
        Dim etag As String
        Dim placeholder As Boolean
        Dim url As String
        Dim secure_url As String
    End Structure

    Shared Async Function UploadAsync(CloudiName As String, ApiKey As String, ByteArray() As Byte,
                                      FileName As String, FileMimeType As String) As Task(Of Json_CloudinaryUpload)

        Using Client = New Base.HttpClient

            ' The auto segment lets Cloudinary decide from the bytes whether they are an image, a
            ' video or a raw file.
            Dim requestUri = "https://api.cloudinary.com/v1_1/" & CloudiName & "/auto/upload"

            Dim request = New HttpRequestMessage() With {
        .RequestUri = New Uri(requestUri),
        .Method = HttpMethod.Post
        }

            ' The Basic credentials are the API key followed by a colon, Base64-encoded.
            Client.DefaultRequestHeaders.Add("Authorization", "Basic " & Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(ApiKey + ":")))

            Dim mpContent = New MultipartFormDataContent()

            Dim fileContent = New ByteArrayContent(ByteArray)
            fileContent.Headers.ContentDisposition = New ContentDispositionHeaderValue("form-data")
            ' The name and file name carry literal double quotes, so the written header reads
            ' name="file"; filename="...".
            fileContent.Headers.ContentDisposition.Name = Chr(34) & "file" & Chr(34)
            fileContent.Headers.ContentDisposition.FileName = Chr(34) & FileName & Chr(34)
            ' FileMimeType must parse as a media type such as image/png, or MediaTypeHeaderValue
            ' throws before anything is sent.
            fileContent.Headers.ContentType = New MediaTypeHeaderValue(FileMimeType)
            mpContent.Add(fileContent)
            request.Content = mpContent

            Using resp = Await Client.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)

                Dim js = Await resp.Content.ReadAsStringAsync

                If resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of Json_CloudinaryUpload)(js, Base.JSONhandler)
                Else
                    ' The error body is read with the BackBlaze error type, and only its
                    ' _ErrorMessage is passed on with the status code.
                    Dim JR = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(js, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(JR._ErrorMessage, resp.StatusCode)
                End If

            End Using

        End Using

    End Function

End Class
