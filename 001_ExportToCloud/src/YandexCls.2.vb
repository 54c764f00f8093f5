' Wraps Yandex Disk REST endpoints for three jobs: getting an upload address for a disk path,
' asking the service to pull a remote URL into the disk, and publishing a resource to obtain its
' public link. Each request makes its own HTTP client and sends the token argument as an OAuth
' authorization header. Publishing takes two calls in order: the publish response gives a resource
' href, which Get_GetUrl then fetches with the same token to read public_url. The two upload calls
' throw on a failed status, while the publishing pair returns the service's error description as
' its string result.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Net.Http
Imports System.Threading.Tasks
Imports Newtonsoft.Json.Linq

Partial Public Class YandexCls
    Public Shared Async Function GET_UploadLink(w As String, ud As String, ByVal overwrite As Boolean) As Task(Of String)

        Dim query = New Dictionary(Of String, String)()
        ' The path gets a leading slash, so w is taken relative to the disk root, e.g. "a.txt"
        ' becomes "/a.txt".
        query.Add("path", "/" + w)
        query.Add("fields", "name")
        query.Add("overwrite", CStr(overwrite))
        Using client = New Base.HttpClient()
            client.DefaultRequestHeaders.Add("Authorization", "OAuth " & ud)
            Dim req = New Uri("https://cloud-api.yandex.net/v1/disk/resources/upload" + utilites.AsQueryString(query))
            Using response = Await client.GetAsync(req).ConfigureAwait(False)
                Dim res As String = Await response.Content.ReadAsStringAsync()
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    ' Only the upload href is returned; no file content is sent by this method.
                    Return JObject.Parse(res)("href").ToString()
                Else
                    ' Failure bodies are expected to carry a description field, which goes with
                    ' the status code into the thrown exception.
                    Dim des As String = JObject.Parse(res)("description").ToString()
                    Throw ExceptionCls.CreateException(des, response.StatusCode)
                End If
            End Using
        End Using
    End Function

    Public Shared Async Function Post_UploadFromUrl(w As String, Url As String, ud As String, overwrite As Boolean) As Task(Of Boolean)
        If String.IsNullOrEmpty(w) Then
            ' With no target name, the last segment of the URL is used, so a URL ending in
            ' "/docs/report.pdf" stores "/report.pdf".
            w = IO.Path.GetFileName(Url)
        End If
        Dim query = New Dictionary(Of String, String)()
        query.Add("path", "/" + w)
        query.Add("url", Url)
        query.Add("fields", "name")
        query.Add("disable_redirects", CStr(False))
        Using client = New Base.HttpClient()
            client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("OAuth", ud)
            Dim req = New Uri("https://cloud-api.yandex.net/v1/disk/resources/upload" + utilites.AsQueryString(query))
            Using response = Await client.GetAsync(req).ConfigureAwait(False)
                Dim res As String = Await response.Content.ReadAsStringAsync()
                ' 202 Accepted also counts as success, so True means the request was taken, not
                ' that the file has arrived.
                If response.StatusCode = Net.HttpStatusCode.OK OrElse response.StatusCode = Net.HttpStatusCode.Accepted Then
                    Return True
                Else
                    Dim des As String = JObject.Parse(res)("description").ToString()
                    Throw ExceptionCls.CreateException(des, response.StatusCode)
                End If
            End Using
        End Using
    End Function

    Public Shared Async Function Get_GetSharedLink(w As String, ud As String) As Task(Of String)
        Dim query = New Dictionary(Of String, String)()
        ' Unlike the upload calls, no slash is added here, so the caller passes the full disk
        ' path.
        query.Add("path", w)
        Using client = New Base.HttpClient()
            client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("OAuth", ud)
            Dim req = New Uri("https://cloud-api.yandex.net/v1/disk/resources/publish" + utilites.AsQueryString(query))
            Using response = Await client.PutAsync(req, Nothing).ConfigureAwait(False)
                Dim res As String = Await response.Content.ReadAsStringAsync()
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    ' The publish response holds only an href to the resource, so a second
                    ' authorized request is needed to read the public URL.
                    Return Await Get_GetUrl(JObject.Parse(res)("href").ToString(), ud)
                Else
                    ' Errors come back as the result text, so a caller gets a string whether or
                    ' not publishing worked.
                    Return JObject.Parse(res)("description").ToString()
                End If
            End Using
        End Using
    End Function

    Private Shared Async Function Get_GetUrl(resourceUrl As String, tok As String) As Task(Of String)
        Using client = New Base.HttpClient()
            client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("OAuth", tok)
            Using response = Await client.GetAsync(New Uri(resourceUrl)).ConfigureAwait(False)
                Dim res As String = Await response.Content.ReadAsStringAsync()
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    Return JObject.Parse(res)("public_url").ToString()
                Else
                    Return JObject.Parse(res)("description").ToString()
                End If
            End Using
        End Using
    End Function

End Class
