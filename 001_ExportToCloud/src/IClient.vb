Imports CloudsLoginAPI
Imports System.Net

Public Class EClient
    Implements IClient

    Sub New(
            LoginsdbPath As String,
            Optional Proxy As ProxyConfig = Nothing,
            Optional TimeOut As TimeSpan = Nothing,
            Optional CloseConnection As Boolean = False)

        ' These values are stored on Base, not on this instance. ExportClient reads them from
        ' there, so the most recently built EClient decides the database, proxy and timeout.
        Base.CLoginAPI = New LoginsClient(LoginsdbPath)
        Base.m_CloseConnection = CloseConnection
        ' An omitted TimeOut arrives as TimeSpan.Zero.
        Base.m_TimeOut = TimeOut
        Base.m_proxy = Proxy

        ' ServicePointManager settings apply to the whole process and replace the protocol
        ' list with TLS 1.2 only.
        Net.ServicePointManager.Expect100Continue = True
        Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
    End Sub


    ''' <summary>
    ''' Each read returns a new ExportClient.
    ''' </summary>
    Public ReadOnly Property Export As IExport Implements IClient.Export
        Get
            Return New ExportClient
        End Get
    End Property

    Public ReadOnly Property Providers As IProviders Implements IClient.Providers
        Get
            Return New ProvidersClient
        End Get
    End Property

    ' The sends of the program's "Send to" menu: thin calls into ZallelixSDK's sends and the provider
    ' classes, with the logins stored under the provider's name. A failure throws ExportToCloudException.

    ''' <summary>Dropbox saves the link as SavePath ("/name").</summary>
    Public Async Function DropBox_Save(Url As String, SavePath As String) As Task(Of json.JSON_UploadResult)
        Return Await ZallelixSDK.DropBoxUpload(Url, Enums.SentFileType.Url, SavePath.TrimStart("/"c), Nothing, Nothing)
    End Function

    ''' <summary>pCloud fetches the link into its root folder, under the link's own file name.</summary>
    Public Async Function pCloud_Save(Url As String, Filename As String) As Task(Of Boolean)
        Return (Await ZallelixSDK.pCloudUpload(Url, Enums.SentFileType.Url, Filename, Nothing, Nothing)).Success
    End Function

    ''' <summary>No file holds Fembed request code: not available.</summary>
    Public Function Fembed_Save(Url As String) As Task
        Throw ExceptionCls.NotAvailableEX
    End Function

    ''' <summary>
    ''' mirrored.to fetches the link; the reply's "ticket" lists the link sent, the only handle the
    ''' remote upload gives back. Nothing when the service refused the link.
    ''' </summary>
    Public Async Function Mirrored_AddRemote(Url As String) As Task(Of Newtonsoft.Json.Linq.JObject)
        If Not Await MirroredCls.POST_MirroredRemoteUpload(ZallelixSDK.Login(CloudsLoginAPI.Enums.Provider.FromMirrored).ApiKey, Url, New List(Of MirroredCls.MirroredUploadServersEnum)) Then Return Nothing
        Return New Newtonsoft.Json.Linq.JObject From {{"ticket", New Newtonsoft.Json.Linq.JArray(Url)}}
    End Function

End Class

Public Class ExportClient
    Implements IExport

    Public Async Function ExportTo(Cloud As Enums.CloudEnum, FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IExport.ExportTo
        ' Any CloudEnum value not listed falls through and returns Nothing.
        Select Case Cloud
            ' VidCloud needs no stored login.
            Case Enums.CloudEnum.VidCloud
                Return Await VidCloudCls.VidCloudUpload(FileToUP, TheUpType, Filename)

            Case Enums.CloudEnum.Zaclys
                Dim login = Base.CLoginAPI.GetCustomLoginByID("xaJapDFTkHp3VvqF5ub", CloudsLoginAPI.Enums.Provider.FromZaclys)
                Return Await ZaclysCls.ZaclysUpload(FileToUP, TheUpType, Filename, login.Username, login.Password)

            Case Enums.CloudEnum.Woelkli
                Dim login = Base.CLoginAPI.GetCustomLoginByID("riTOxpBO6KeRY3yzZ61", CloudsLoginAPI.Enums.Provider.FromWoelki)
                Return Await WoelkliCls.WoelkliUpload(FileToUP, TheUpType, Filename, login.Username, login.Password)

            Case Enums.CloudEnum.yandex
                ' Only the stored password is passed, used as the service token.
                Dim login = Base.CLoginAPI.GetCustomLoginByID("szmViD08zGSvWqGC8xU", CloudsLoginAPI.Enums.Provider.FromYandex)
                Return Await YandexCls.YandexUpload(FileToUP, TheUpType, Filename, login.PassWord)

            Case Enums.CloudEnum.zoho
                Dim login = Base.CLoginAPI.GetCustomLoginByID("eP48PFhhqP4JIQmkCe", CloudsLoginAPI.Enums.Provider.FromZoho)
                Return Await ZohoCls.ZohoUpload(FileToUP, TheUpType, Filename, login.PassWord)

        End Select

        Return Nothing
    End Function


End Class
