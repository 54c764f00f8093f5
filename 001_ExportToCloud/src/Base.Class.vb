Imports System.Net.Http
Imports System.Threading

''' <summary>
''' What the provider classes share: the logins store, the connection settings that EClient sets,
''' the HttpClient that applies them, the JSON settings and the two provider hooks.
''' </summary>
Public Class Base

    Public Shared CLoginAPI As CloudsLoginAPI.ILogins
    Public Shared m_CloseConnection As Boolean
    Public Shared m_TimeOut As TimeSpan
    Public Shared m_proxy As ProxyConfig

    ''' <summary>Reads replies leniently: nulls and members the classes lack are skipped.</summary>
    Public Shared JSONhandler As New Newtonsoft.Json.JsonSerializerSettings With {
        .NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore,
        .MissingMemberHandling = Newtonsoft.Json.MissingMemberHandling.Ignore}

    Public Shared Function CreateException(errorMesage As String, errorCode As String) As ExportToCloudException
        Return ExceptionCls.CreateException(errorMesage, errorCode)
    End Function

    ''' <summary>Asks the provider for an upload address; a provider without one is not available.</summary>
    Public Overridable Function GetUploadUrl(Acc As Account, Filename As String, Filesize As String, Optional ByVal FolderID As String = "0") As Task(Of Object)
        Throw ExceptionCls.NotAvailableEX
    End Function

    ''' <summary>Asks the provider to fetch the files at paths itself.</summary>
    Public Overridable Function Rupload(Acc As Account, paths() As String, Optional ByVal FolderID As String = "0") As Task(Of Object)
        Throw ExceptionCls.NotAvailableEX
    End Function

    ''' <summary>
    ''' An HttpClient with the proxy, timeout and close-connection settings stored on Base. When
    ''' EXPORTTOCLOUD_SERVICE_ROOT is set, a request for https://HOST/PATH goes to ROOT/HOST/PATH.
    ''' </summary>
    Public Class HttpClient
        Inherits System.Net.Http.HttpClient

        Public Sub New()
            MyBase.New(New ServiceRootHandler With {.InnerHandler = NewHandler()}, True)
            If m_TimeOut > TimeSpan.Zero Then Timeout = m_TimeOut
            If m_CloseConnection Then DefaultRequestHeaders.ConnectionClose = True
        End Sub

        Private Shared Function NewHandler() As HttpClientHandler
            Dim h As New HttpClientHandler
            If m_proxy IsNot Nothing AndAlso m_proxy.SetProxy Then
                h.Proxy = New WebProxy(m_proxy.ProxyIP, CInt(m_proxy.ProxyPort)) With {
                    .Credentials = New NetworkCredential(m_proxy.ProxyUsername, m_proxy.ProxyPassword)}
                h.UseProxy = True
            End If
            Return h
        End Function
    End Class

    Private Class ServiceRootHandler
        Inherits DelegatingHandler

        Protected Overrides Function SendAsync(request As HttpRequestMessage, token As CancellationToken) As Task(Of HttpResponseMessage)
            Dim root = Environment.GetEnvironmentVariable("EXPORTTOCLOUD_SERVICE_ROOT")
            If Not String.IsNullOrEmpty(root) AndAlso request.RequestUri.Scheme = Uri.UriSchemeHttps Then
                request.RequestUri = New Uri(root.TrimEnd("/"c) & "/" & request.RequestUri.Host & request.RequestUri.PathAndQuery)
            End If
            Return MyBase.SendAsync(request, token)
        End Function
    End Class
End Class

''' <summary>The credentials a provider call takes.</summary>
Public Class Account
    Public Property Username As String
    Public Property Password As String
    Public Property APIToken As String
End Class

Partial Public Class ExceptionCls
    ''' <summary>The exception for a service or a call this library has no code for.</summary>
    Public Shared ReadOnly Property NotAvailableEX As ExportToCloudException
        Get
            Return CreateException("This service is not available.", "NotAvailable")
        End Get
    End Property
End Class

Public Module QueryExtensions
    <Runtime.CompilerServices.Extension>
    Public Function AsQueryString(parameters As Dictionary(Of String, String)) As String
        Return utilites.AsQueryString(parameters)
    End Function
End Module
