''' <summary>
''' Entry point exposing two ways to upload: by method name through Providers, or by CloudEnum value
''' through Export.
''' </summary>
Public Interface IClient
    ''' <summary>
    ''' Read-only, so callers reach the provider set through the client but cannot assign a
    ''' different one. Choosing a service here means naming its method, so a misspelled or removed
    ''' service is a compile error in the calling code, which the Export path cannot offer.
    ''' </summary>
    ReadOnly Property Providers() As IProviders
    ''' <summary>
    ''' Suited to a target chosen at run time, such as a CloudEnum value read from settings or a
    ''' list. One ExportTo call replaces a Select Case over the IProviders methods. The compiler
    ''' cannot tell whether a given enum value has a service behind it, so that check is no longer
    ''' made at build time.
    ''' </summary>
    ReadOnly Property Export() As IExport
End Interface
''' <summary>
''' Single-method upload API where the Cloud value picks the target instead of the method name.
''' </summary>
Public Interface IExport
    ''' <summary>
    ''' FileToUP is typed Object, and nothing in the signature ties it to TheUpType, so callers must
    ''' pass a runtime type that agrees with it. An omitted token is CancellationToken.None, which
    ''' never cancels. The result's four fields are all strings.
    ''' </summary>
    Function ExportTo(ByVal Cloud As Enums.CloudEnum,
                      ByVal FileToUP As Object,
                      ByVal TheUpType As Enums.SentFileType,
                      ByVal Filename As String,
                      Optional ReportCls As IProgress(Of ReportStatus) = Nothing,
                      Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of ExportToCloud.json.JSON_UploadResult)
End Interface

''' <summary>
''' One method per service, named as the CloudEnum member plus "Upload" and listed in enum order.
''' Each takes ExportTo's parameters without Cloud.
''' </summary>
Public Interface IProviders
    ''' <summary>
    ''' Every method shares this parameter list, so any of them can be called with the same
    ''' arguments.
    ''' </summary>
    Function DropboxUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' Every member has the same shape, so one can be picked through a delegate such as Func(Of
    ''' Object, Enums.SentFileType, String, IProgress(Of ReportStatus), Threading.CancellationToken,
    ''' Task(Of json.JSON_UploadResult)) built with AddressOf. A delegate does not carry the
    ''' Optional defaults, though, so all five arguments must be passed when calling through it.
    ''' </summary>
    Function YandexUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' Each call takes its own token, so the Token of one CancellationTokenSource can be handed to
    ''' several uploads started together. Calling Cancel on that source signals every one of those
    ''' tokens at once. Uploads given CancellationToken.None or an omitted token are never
    ''' signalled.
    ''' </summary>
    Function ZohoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' A Progress(Of ReportStatus) created on a UI thread runs its handler through that thread's
    ''' SynchronizationContext, so a form can update its controls from the reports. A plain
    ''' IProgress implementation has Report called on whichever thread raises it.
    ''' </summary>
    Function KoofrUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' Because FileToUP is Object, passing a value of the wrong kind for TheUpType still compiles.
    ''' The compiler cannot catch that mismatch, even with Option Strict On.
    ''' </summary>
    Function HiDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' The result is only reached by awaiting the returned Task or reading its Result. Discarding
    ''' the Task drops both the JSON_UploadResult and any exception the Task carries.
    ''' </summary>
    Function BoxUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function DriveOnWebUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function PowerFolderUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function OpenDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function OwnDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function SmartFileUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' VB identifiers cannot begin with a digit, so every method name here must start with a letter
    ''' or underscore. A new service whose name starts with a number needs a letter-first form both
    ''' here and in CloudEnum to keep the two names paired.
    ''' </summary>
    Function FourSharedUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' pCloud and oCloud keep the lowercase first letter of their enum members.
    ''' </summary>
    Function pCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' Optional defaults are filled in at each call site from the declaration the caller binds to.
    ''' Code calling through IProviders therefore takes Nothing and the default token from these
    ''' declarations. Changing a default here only reaches callers once they are recompiled.
    ''' </summary>
    Function MagentaCLOUDUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function StorageMadeEasyUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function MyDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function SwissDiskUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function WoelkliUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function ZaclysUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' VB matches identifiers without regard to case, so calls written as OCloudUpload or
    ''' PCloudUpload bind to these members. For the same reason, a new member that differs from an
    ''' existing one only in letter case cannot be declared alongside it.
    ''' </summary>
    Function oCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function FilesUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function TeraCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function AllSyncUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function CloudinaryUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function DailymotionUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function AllwayCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function GettUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' Mediafire is CloudEnum value 27, the last member before the explicit numbering starts.
    ''' </summary>
    Function MediafireUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' DDLto is CloudEnum value 29; 28 has neither a member nor a method.
    ''' </summary>
    Function DDLtoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' Callers bind to these members by name, not by position. The enum order of the list helps a
    ''' reader line it up against CloudEnum, but moving a declaration changes no behaviour.
    ''' </summary>
    Function DracoonUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function FembedUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function JetLoadUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function MixDropUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' RapidVideo is CloudEnum value 34.
    ''' </summary>
    Function RapidVideoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' No CloudEnum member names VeryStream. It sits between RapidVideo (34) and VidCloud (36),
    ''' where the enum leaves 35 unused.
    ''' </summary>
    Function VeryStreamUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' VidCloud is CloudEnum value 36.
    ''' </summary>
    Function VidCloudUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function BackBlazeUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function MirroredUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function DepositfilesUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    Function SaruchUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' FileBase is CloudEnum value 41.
    ''' </summary>
    Function FileBaseUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' No CloudEnum member names Streamango either. It sits between FileBase (41) and PushBullet
    ''' (43), where the enum leaves 42 unused.
    ''' </summary>
    Function StreamangoUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' PushBullet is CloudEnum value 43 and FlipDrive is 44.
    ''' </summary>
    Function PushBulletUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
    ''' <summary>
    ''' Every class that implements IProviders must supply a function for each member declared here,
    ''' with a matching signature, or it fails to compile. Adding a service therefore means updating
    ''' every implementer as well as this list.
    ''' </summary>
    Function FlipDriveUpload(ByVal FileToUP As Object, ByVal TheUpType As Enums.SentFileType, ByVal Filename As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As Threading.CancellationToken = Nothing) As Threading.Tasks.Task(Of json.JSON_UploadResult)
End Interface
