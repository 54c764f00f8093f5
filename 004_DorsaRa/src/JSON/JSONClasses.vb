' Data classes shaped like the JSON replies shown in their comments: user info, a remote-upload
' job, its status and file metadata. Read-only properties derive numbers and links from the raw
' fields. The traffic string packs two numbers joined by the letter o, which UsedTraffic and
' TotalTraffic split apart. The status class produces a file link only once an upload reports
' completion.
Namespace JSON

    Public Class JSON_UserInfo
        '"{"RESPONSE_TEXT":"66o576o234h10204o53o286o4921o410o","DailyTrafficUsed":"0o5368709120"}"
        Public Property RESPONSE_TEXT As String
        ''' <summary>
        ''' Holds two numbers joined by the letter o; UsedTraffic reads the first and TotalTraffic
        ''' reads the second.
        ''' </summary>
        Public Property DailyTrafficUsed As String

        '   {
        'RESPONSE_TEXT:"88o150o51h33919496o53o273o3484o525o",
        'DailyTrafficUsed:"0o5368709120",
        'Mail:"123",
        'DisplayName:"123",
        'UserHash:"<USER_HASH>",
        '   APIKey: "<API_KEY>"
        '}

        Public Property Mail As String
        Public Property DisplayName As String
        Public Property UserHash As String
        Public Property APIKey As String

        ''' <summary>
        ''' Used Traffic fom user account (in MB)
        ''' </summary>
        ''' <returns></returns>
        Public ReadOnly Property UsedTraffic As Integer
            Get
                ' Takes the text before the first o and the first run of digits in it, so
                ' "0o5368709120" gives "0" and returns 0. A part with no digits makes CInt of an
                ' empty string throw, and a value above 2,147,483,647 overflows Integer.
                Return CInt(Text.RegularExpressions.Regex.Match(DailyTrafficUsed.Split("o"c)(0), "\d+").Value)
            End Get
        End Property

        ''' <summary>
        ''' Daily Traffic from user account (in MB)
        ''' </summary>
        ''' <returns></returns>
        Public ReadOnly Property TotalTraffic As Long
            Get
                ' Takes the text after the first "o". For "0o5368709120" that is 5368709120, which a Long holds.
                ' A value without "o" throws IndexOutOfRangeException.
                Return CLng(Text.RegularExpressions.Regex.Match(DailyTrafficUsed.Split("o"c)(1), "\d+").Value)
            End Get
        End Property

        ''' <summary>
        ''' Demo API Url
        ''' </summary>
        ''' <returns></returns>
        Public ReadOnly Property APIRemoteUploadUrl As String
            Get
                ' Places the API key into a fixed request URL that also names a fixed source file
                ' and the site codes as and ra; only the key varies.
                Return String.Format("http://www.uploadmagnet.com/uapi/{0}/?url=http://download.thinkbroadband.com/50MB.zip&sites=as,ra", APIKey)
            End Get
        End Property

    End Class

    Public Class JSON_RemoteUpload
        '"{"Success":true,"JobID":"03b9a921ap50e68f55159b73bee390d6a8g677e"}"
        'CheckStatusApiUrl=http://www.uploadmagnet.com/uapi/<API_KEY>/status.php?id=" & SDKResult.JobID
        Public Property Success As Boolean
        Public Property JobID As String

    End Class

    Public Class JSON_RemoteUploadStatus
        '"{"size":118513984,"uploaded":118513984,"percent":100,"code":"u9531490","filename":"50MB.zip"}"
        'CheckStatusApiUrl=http://www.uploadmagnet.com/uapi/<API_KEY>/status.php?id=03b9a921ap50e68f55159b73bee390d6a8g677e
        Public Property size As Integer
        ''' <summary>
        ''' Like size, this byte count is an Integer, so it holds at most 2,147,483,647; the sample
        ''' value 118513984 fits.
        ''' </summary>
        Public Property uploaded As Integer
        Public Property percent As Integer
        Public Property code As String
        Public Property filename As String

        Public ReadOnly Property XmirrorFileUrl As String
            Get
                ' Only a percent of exactly 100 yields a link, built as code then filename under
                ' the site root. For example, u9531490 and 50MB.zip give .../u9531490/50MB.zip.
                ' Any other percent, including values above 100, returns Nothing, so callers must
                ' check for Nothing before using the link.
                Return If(percent.Equals(100), String.Format("http://www.uploadmagnet.com/{0}/{1}", code, filename), Nothing)
            End Get
        End Property

    End Class

    'GetMetaDataApiUrl=http://www.uploadmagnet.com/uapi/<API_KEY>/metadata.php?codes=u9531490
    Public Class JSON_FileMetadata
        '"{"files":[{"size":118513984,"downloads":0,"code":"u9531490","filename":"50MB.zip","responsible_sites":[{"sname":"ra","surl":"http://www.uploadmagnet.com/cgi-bin/dl/mirror/ra/u9531490/50MB.zip","traffic_configured":true,"ul_comp_date":"1531323624","traffic":0,"sinfo":{"sid":41,"sname":"ra","surl":"rapidgator.net","options":{"widget":1,"url_search":1,"url_file":1,"nsfw":0,"ftp":0},"button_config":"white:2,blue:2,blue:1,grey:2"}},{"sname":"as","surl":"http://www.uploadmagnet.com/cgi-bin/dl/mirror/as/u9531490/50MB.zip","traffic_configured":true,"ul_comp_date":"1531323401","traffic":0,"sinfo":{"sid":24,"sname":"as","surl":"alfafile.net","options":{"widget":1,"url_search":1,"url_file":1,"nsfw":0,"ftp":0},"button_config":"silver:2,white:2,blue:2,blue:1,grey:2"}}],"size_mb":"113.03","encodedSize":"113.03"}],"uploading":0}"
        Public Property files As List(Of JSON_FileMetadataFile)
        Public Property uploading As Integer
    End Class

End Namespace
