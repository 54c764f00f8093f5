Imports Newtonsoft.Json

Namespace json
    ' Replies the provider classes read and no file declared; members are the ones the code reads.

    Public Class JSON_BackBlazeGetUploadPartUrl
        ''' <summary>
        ''' Newtonsoft fills these by matching each JSON key to the property of the same name,
        ''' ignoring case by default. Keys the reply has beyond these are dropped, and a key it
        ''' lacks leaves the property at Nothing or zero.
        ''' </summary>
        Public Property fileId As String
        Public Property uploadUrl As String
        ''' <summary>
        ''' This token and uploadUrl come from the same b2_get_upload_part_url reply. In B2's API
        ''' the token is what a part upload to that address must carry.
        ''' </summary>
        Public Property authorizationToken As String
    End Class
    Public Class JSON_BackBlazeStartLargeFile
        ''' <summary>
        ''' In B2's API this fileId names the large file in the later part-address and finish calls.
        ''' </summary>
        Public Property fileId As String
        Public Property fileName As String
        Public Property bucketId As String
    End Class
    Public Class JSON_BackBlazeFinishLargeFile
        Public Property fileId As String
        Public Property fileName As String
    End Class
    Public Class JSON_BackBlazeGetFileinfoStruct
        Public Property fileId As String
        Public Property fileName As String
        ''' <summary>
        ''' Long rather than Integer, so a size past 2,147,483,647 bytes (about 2 GB) still
        ''' deserializes; Integer would overflow there.
        ''' </summary>
        Public Property contentLength As Long
        Public Property contentSha1 As String
    End Class
    ''' <summary>Reply of an upload to the address from b2_get_upload_url.</summary>
    Public Class JSON_BackBlazeUploadFile
        Public Property fileId As String
        Public Property fileName As String
    End Class

    ''' <summary>
    ''' The property keeps the key's underscore spelling, so it binds without an attribute.
    ''' </summary>
    Public Class JSON_SaruchGetToken
        Public Property access_token As String
    End Class
    ''' <summary>Reply of POST /videos: the new video and the address its bytes go to.</summary>
    Public Class JSON_SaruchGetUploadUrl
        Public Property id As String
        Public Property upload_url As String
    End Class
    Public Class JSON_SaruchError
        ''' <summary>
        ''' The attribute sends the "message" key to _ErrorMessage, whose own name would not match
        ''' it.
        ''' </summary>
        <JsonProperty("message")>
        Public Property _ErrorMessage As String
    End Class

    Public Class JSON_BoxRefreshToken
        Public Property access_token As String
        Public Property refresh_token As String
        ''' <summary>
        ''' Per OAuth 2, expires_in counts seconds from the reply, not an absolute time.
        ''' </summary>
        Public Property expires_in As Integer
    End Class
    Public Class JSON_BoxItem
        ''' <summary>
        ''' The Box reply classes below share this shape; type is the item kind Box reports, such as
        ''' "file" or "folder".
        ''' </summary>
        Public Property type As String
        Public Property id As String
        Public Property name As String
        Public Property size As Long
    End Class
    ''' <summary>
    ''' These subclasses add no members, so each call gets its own type name over the same four
    ''' fields.
    ''' </summary>
    Public Class JSON_BoxCreateFolder
        Inherits JSON_BoxItem
    End Class
    Public Class JSON_BoxPostFolder
        Inherits JSON_BoxItem
    End Class
    Public Class JSON_BoxGetFile
        Inherits JSON_BoxItem
    End Class
    Public Class JSON_BoxGetFolderFiles
        Inherits JSON_BoxItem
        ''' <summary>
        ''' The nested list is read as plain JSON_BoxItem, so each entry keeps only type, id, name
        ''' and size.
        ''' </summary>
        Public Property item_collection As JSON_BoxItems
    End Class
    Public Class JSON_BoxItems
        Public Property total_count As Integer
        Public Property entries As List(Of JSON_BoxItem)
    End Class
    ''' <summary>
    ''' The upload reply is read as a collection, total_count plus entries, not as a single item.
    ''' </summary>
    Public Class JSON_BoxPostFilesContent
        Inherits JSON_BoxItems
    End Class

    Public Class JSON_DracoonGetToken
        Public Property token As String
    End Class
    Public Class JSON_DracoonListRooms
        ''' <summary>
        ''' The reply's "items" array lands in RoomsList.
        ''' </summary>
        <JsonProperty("items")>
        Public Property RoomsList As List(Of JSON_DracoonRoom)
    End Class
    Public Class JSON_DracoonRoom
        Public Property id As Long
        Public Property name As String
    End Class
    Public Class JSON_DracoonGetUploadLink
        Public Property uploadUrl As String
    End Class
    Public Class JSON_DracoonListShares
        ''' <summary>
        ''' Newtonsoft would match "url" to Url by case alone; the attribute only pins the key.
        ''' </summary>
        <JsonProperty("url")>
        Public Property Url As String
    End Class
    Public Class JSON_DracoonError
        Public Property code As Integer
        Public Property message As String
        Public Property debugInfo As String
    End Class

    Public Class JSON_IsrvGetAreas
    End Class

    Public Class JSON_PushBulletGetUploaadUrl
        ''' <summary>
        ''' In Pushbullet's upload-request reply, upload_url is where the bytes go and file_url is
        ''' where the file is read afterwards.
        ''' </summary>
        Public Property file_name As String
        Public Property file_type As String
        Public Property file_url As String
        Public Property upload_url As String
    End Class

    Public Class JSON_DropboxERRORS
        ''' <summary>
        ''' Dropbox's "error_summary" text lands in ErrorMessage.
        ''' </summary>
        <JsonProperty("error_summary")>
        Public Property ErrorMessage As String
    End Class
    Public Class JSON_DropboxShare
        Public Property url As String
    End Class

    Public Class JSON_RapidVideoUserInfo
        ''' <summary>
        ''' status is a number here but a string in JSON_RapidVideoRemoteUpload, so the two replies
        ''' cannot share one class.
        ''' </summary>
        Public Property status As Integer
        <JsonProperty("msg")>
        Public Property _ErrorMessage As String
        ''' <summary>
        ''' From the nested result object, only user_id is kept.
        ''' </summary>
        Public Property result As JSON_RapidVideoUser
    End Class
    Public Class JSON_RapidVideoUser
        Public Property user_id As String
    End Class
    Public Class JSON_RapidVideoRemoteUpload
        Public Property status As String
        <JsonProperty("msg")>
        Public Property _ErrorMessage As String
    End Class
End Namespace
