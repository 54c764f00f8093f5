' Forwards an upload request for a named service to the matching ZallelixSDK call and hands back
' that call's upload result. Each method takes a payload, its SentFileType, a file name, an
' optional progress sink and an optional cancellation token, and passes all five straight through.
' It then awaits the SDK task before completing its own task. No call order is required between
' methods. The only coupling is that each method stays paired with an IProviders member through
' its Implements clause.
Imports System.Windows.Forms
Imports CloudsLoginAPI

''' <summary>
''' Each IProviders member is forwarded to the ZallelixSDK call for the same service, with the same
''' five arguments in the same order. This class holds no fields, so concurrent uploads do not
''' interact through it. A member declared with a bare Function is Public in a VB class, so these
''' methods can also be called on ProvidersClient directly, not only through IProviders. A class
''' that implements an interface must implement every member, so a new provider needs both an
''' IProviders member and a method here with a matching Implements clause, or the project will not
''' compile. The result from the SDK is returned unchanged, with no checks added here.
''' </summary>
Public Class ProvidersClient
    Implements IProviders

    ''' <summary>
    ''' This layer does not inspect or convert FileToUP. How it is read together with TheUpType is
    ''' decided inside ZallelixSDK. When token is omitted, Nothing becomes the default
    ''' CancellationToken, which can never be cancelled, so the caller loses the ability to stop
    ''' that upload. ReportCls is passed on as given, including Nothing. If it is a Progress(Of T)
    ''' created on the UI thread, its handler runs on that thread.
    ''' </summary>
    Async Function DropboxUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.DropboxUpload
         ' Because the function is Async, anything the SDK call throws is caught and stored in the
         ' task this method returns, even if it is thrown before the SDK returns a task. The
         ' caller therefore sees the error only when it awaits that task. With a single Await, the
         ' original exception type is rethrown, not wrapped in an AggregateException.
         Return Await ZallelixSDK.DropBoxUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function
    Async Function YandexUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.YandexUpload
        ' The wrapper name and the SDK name differ here: YandexUpload versus YandexDiskUpload. The
        ' Implements clause, not the method name, ties this method to IProviders.YandexUpload.
        ' Renaming the method therefore only requires that clause to stay correct.
        Return Await ZallelixSDK.YandexDiskUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function
    Async Function ZohoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.ZohoUpload
        ' No ConfigureAwait is applied. When this is called from the WinForms UI thread, the code
        ' after the Await resumes on that thread through its SynchronizationContext. A UI-thread
        ' caller must therefore await the returned task, because blocking there on Result or Wait
        ' would stop that resumption from ever running.
        Return Await ZallelixSDK.ZohoWorkDriveUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function
    Async Function KoofrUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.KoofrUpload
        ' CancellationToken is a structure, so the copy passed on still refers to the caller's
        ' CancellationTokenSource, and cancelling that source is seen by the SDK call. If the SDK
        ' task ends canceled, the Await rethrows OperationCanceledException and this method's task
        ' also ends in the Canceled state.
        Return Await ZallelixSDK.KoofrUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function
    Async Function HiDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.HiDriveUpload
        ' Arguments are passed by position, so each SDK method must take the payload, file type,
        ' name, progress sink and token in exactly this order. The compiler checks types, but two
        ' arguments of compatible types placed the wrong way round would still compile.
        Return Await ZallelixSDK.HiDriveUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function
    Async Function BoxUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.BoxUpload
        ' ByVal is written only on the first two parameters. VB passes a parameter by value when
        ' no modifier is given, so Filename, ReportCls and token are passed the same way, and none
        ' of the five can be reassigned for the caller from here.
        Return Await ZallelixSDK.BoxUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function DriveOnWebUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.DriveOnWebUpload
        ' The SDK member for this service carries an underscore, DriveOnWeb_Upload, unlike its
        ' wrapper. Keep that spelling when editing: VB ignores letter case in names, but not
        ' underscores.
        Return Await ZallelixSDK.DriveOnWeb_Upload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function PowerFolderUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.PowerFolderUpload
        ' Return Await hands back the reference the SDK task produced. This method's task
        ' therefore completes with the same JSON_UploadResult object, or faults with the same
        ' exception.
        Return Await ZallelixSDK.PowerFolderUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function OpenDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.OpenDriveUpload
        Return Await ZallelixSDK.OpenDriveUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function OwnDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.OwnDriveUpload
        Return Await ZallelixSDK.OwnDriveUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function SmartFileUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.SmartFileUpload
        ' Each progress report the SDK makes goes straight to ReportCls. Nothing here filters,
        ' counts or reorders reports, so what the handler sees depends only on the SDK and on how
        ' the IProgress implementation dispatches them.
        Return Await ZallelixSDK.SmartFileUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function FourSharedUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.FourSharedUpload
        ' This layer does not check Filename for Nothing or an empty string, and does not compare
        ' it with anything in FileToUP. Such input reaches the SDK unchanged, and any rejection
        ' comes back through the awaited task.
        Return Await ZallelixSDK.FourSharedUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function pCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.pCloudUpload
        ' This name starts with a lowercase letter in both the interface and the SDK. Since VB
        ' names are case-insensitive, adding a method named PCloudUpload would clash with this one
        ' rather than declare a second member.
        Return Await ZallelixSDK.pCloudUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function MagentaCLOUDUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.MagentaCLOUDUpload
        ' The SDK name MagentaCLOUDupload differs from this wrapper only in letter case, which VB
        ' treats as the same name, so no separate mapping is needed.
        Return Await ZallelixSDK.MagentaCLOUDupload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function StorageMadeEasyUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.StorageMadeEasyUpload
        Return Await ZallelixSDK.StorageMadeEasyUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function MyDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.MyDriveUpload
        Return Await ZallelixSDK.MyDriveUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function SwissDiskUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.SwissDiskUpload
        Return Await ZallelixSDK.SwissDiskUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function WoelkliUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.WoelkliUpload
        Return Await ZallelixSDK.WoelkliUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function ZaclysUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.ZaclysUpload
        Return Await ZallelixSDK.ZaclysUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function oCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.oCloudUpload
        Return Await ZallelixSDK.oCloudUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function FilesUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.FilesUpload
        Return Await ZallelixSDK.FilesUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function TeraCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.TeraCloudUpload
        Return Await ZallelixSDK.TeraCloudUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function AllSyncUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.AllSyncUpload
        Return Await ZallelixSDK.AllSyncUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function CloudinaryUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.CloudinaryUpload
        ' This service and the other media and video services below use the same signature as the
        ' storage services. Any limits on the kind or size of FileToUP are set inside ZallelixSDK,
        ' not here.
        Return Await ZallelixSDK.CloudinaryUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function DailymotionUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.DailymotionUpload
        ' The token only reaches the SDK, because this wrapper runs no code after the Await.
        ' Whether a partly sent upload to this service is cleaned up after cancellation is
        ' therefore decided by the SDK.
        Return Await ZallelixSDK.DailymotionUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function AllwayCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.AllwayCloudUpload
        Return Await ZallelixSDK.AllwayCloudUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function GettUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.GettUpload
        Return Await ZallelixSDK.GettUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function MediafireUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.MediafireUpload
        ' Each call builds a new async state machine and a new task. Calling the same method twice
        ' with the same payload starts two independent SDK uploads, and nothing here detects the
        ' repeat.
        Return Await ZallelixSDK.MediafireUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function DDLtoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.DDLtoUpload
        Return Await ZallelixSDK.DDLtoUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function DracoonUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.DracoonUpload
        Return Await ZallelixSDK.DracoonUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function FembedUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.FembedUpload
        Return Await ZallelixSDK.FembedUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function JetLoadUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.JetLoadUpload
        Return Await ZallelixSDK.JetLoadUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function MixDropUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.MixDropUpload
        Return Await ZallelixSDK.MixDropUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function RapidVideoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.RapidVideoUpload
        Return Await ZallelixSDK.RapidVideoUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function VeryStreamUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.VeryStreamUpload
        ' TheUpType is an enum value, so it can also hold a number outside the named members of
        ' SentFileType. This layer passes such a value on without checking it.
        Return Await ZallelixSDK.VeryStreamUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function VidCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.VidCloudUpload
        Return Await ZallelixSDK.VidCloudUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function BackBlazeUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.BackBlazeUpload
        ' The SDK member name matches this method exactly. Several SDK members are named
        ' differently from their wrappers, so check each name against ZallelixSDK rather than
        ' assuming a pattern.
        Return Await ZallelixSDK.BackBlazeUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function MirroredUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.MirroredUpload
        ' A failed or canceled call leaves no state in this class to reset, so the caller may
        ' retry by calling the same method again. After a cancellation, the retry needs a token
        ' from a new source, because a canceled token stays canceled.
        Return Await ZallelixSDK.MirroredUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function DepositfilesUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.DepositfilesUpload
        Return Await ZallelixSDK.DepositfilesUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function SaruchUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.SaruchUpload
        Return Await ZallelixSDK.SaruchUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function FileBaseUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.FileBaseUpload
        ' A token that is already canceled when this is called is still forwarded. Whether the SDK
        ' checks it before any transfer starts is decided there, not here.
        Return Await ZallelixSDK.FileBaseUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function StreamangoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.StreamangoUpload
         Return Await ZallelixSDK.StreamangoUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function PushBulletUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.PushBulletUpload
         Return Await ZallelixSDK.PushBulletUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

    Async Function FlipDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Task(Of json.JSON_UploadResult) Implements IProviders.FlipDriveUpload
         ' When adding a provider after this one, copy the full signature, including the
         ' IProgress(Of ReportStatus) and Task(Of json.JSON_UploadResult) types. The Implements
         ' clause only compiles when the parameter and return types match the interface member.
         Return Await ZallelixSDK.FlipDriveUpload(FileToUP, TheUpType, Filename, ReportCls, token)
    End Function

End Class
