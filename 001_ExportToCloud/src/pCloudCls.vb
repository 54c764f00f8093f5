' Calls three pCloud HTTP GET endpoints, with parameters placed in the query string built by
' utilites.AsQueryString. Each method uses its own client, treats HTTP 200 as success and
' otherwise reads the "error" field of the JSON body. The methods differ in how failure reaches
' the caller. DeleteFile catches everything and returns the Exception object, and RemoteUpload
' returns the error text in place of True. GetFileLink returns the error text in place of the
' link, so the caller gets either one in the same String.
Imports Base
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Partial Public Class pCloudCls


    Public Shared Async Function DeleteFile(Fileid As String) As Task(Of Object)
        Try

      
            Dim DeleteContent As New Dictionary(Of String, String)

            DeleteContent.Add("fileid", Fileid)


            Using client As New Base.HttpClient
                Dim RequestFile As Uri = New Uri("https://api.pcloud.com/deletefile" & utilites.AsQueryString(DeleteContent))
                Dim hrespond As Http.HttpResponseMessage = Await client.GetAsync(RequestFile)



                Dim re As String = Await hrespond.Content.ReadAsStringAsync
                If hrespond.StatusCode = HttpStatusCode.OK Then
                    Return True
                Else
                    Dim Err As String = Newtonsoft.Json.Linq.JObject.Parse(re).Item("error").ToString
                        ' This exception is caught just below and returned, so DeleteFile does not
                        ' throw for an error reply; callers receive either True or an Exception.
                        Throw ExceptionCls.CreateException(Err, hrespond.StatusCode)
                    End If


            End Using
        Catch ex As Exception
            Return ex
        End Try
    End Function

    Public Shared Async Function RemoteUpload(username As String, password As String, url As String, target As String) As Task(Of Object)
        Dim UploadContent As New Dictionary(Of String, String)

        UploadContent.Add("username", username)
        UploadContent.Add("password", password)
        UploadContent.Add("url", url)
        UploadContent.Add("target", target)

        Using client As New Base.HttpClient
            Dim RequestFile As Uri = New Uri("https://api.pcloud.com/downloadfile" & utilites.AsQueryString(UploadContent))
            Using hrespond As Http.HttpResponseMessage = Await client.GetAsync(RequestFile).ConfigureAwait(False)
                Dim re As String = Await hrespond.Content.ReadAsStringAsync
                ' Success is decided by the HTTP status alone; on 200 the body is read but not
                ' inspected.
                If hrespond.StatusCode = HttpStatusCode.OK Then
                    Return True
                Else
                    Return Newtonsoft.Json.Linq.JObject.Parse(re).Item("error").ToString
                End If
            End Using
        End Using
    End Function

    Public Shared Async Function GetFileLink(username As String, password As String, fileid As String) As Task(Of String)
        Dim LinkContent As New Dictionary(Of String, String) From {{"username", username}, {"password", password}, {"fileid", fileid}}

        Using client As New Base.HttpClient
            ' Unlike the other two methods, this request goes to the apiams9 host rather than
            ' api.pcloud.com.
            Dim RequestLink As Uri = New Uri("https://apiams9.pcloud.com/getfilepublink" & utilites.AsQueryString(LinkContent))
            Using hrespond As Http.HttpResponseMessage = Await client.GetAsync(RequestLink).ConfigureAwait(False)
                Dim re As String = Await hrespond.Content.ReadAsStringAsync
                If hrespond.StatusCode = HttpStatusCode.OK Then
                    Return Newtonsoft.Json.Linq.JObject.Parse(re).Item("link").ToString
                Else
                    Return Newtonsoft.Json.Linq.JObject.Parse(re).Item("error").ToString
                End If
            End Using
        End Using
    End Function
End Class
