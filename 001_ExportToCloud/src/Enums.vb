''' <summary>
''' Declares the numeric codes for how a file is handed over for upload and for each cloud service.
''' CloudEnum counts up from Dropbox = 0 except at three explicit values, so 28, 35 and 42 are
''' skipped. Adding or reordering members before a fixed value shifts every later number up to that
''' value.
''' </summary>
Public Module Enums
#Region "Enums"
#Disable Warning IDE1006 ' مجموعه نامگذاری‌ها
    Public Enum SentFileType
#Enable Warning IDE1006 ' مجموعه نامگذاری‌ها
        LocalPath

        BytesArray

        Url

        Stream

        Remote
    End Enum

    Public Enum CloudEnum
        Dropbox
        Yandex
        Zoho
        Koofr
        HiDrive
        Box
        DriveOnWeb
        PowerFolder
        OpenDrive
        OwnDrive
        SmartFile
        FourShared
        pCloud
        MagentaCLOUD
        StorageMadeEasy
        MyDrive
        SwissDisk
        Woelkli
        Zaclys
        oCloud
        Files
        TeraCloud
        AllSync
        Cloudinary
        Dailymotion
        AllwayCloud
        Gett
        Mediafire
        DDLto = 29
        Dracoon
        Fembed
        JetLoad
        MixDrop
        RapidVideo
        VidCloud = 36
        BackBlaze
        Mirrored
        Depositfiles
        Saruch
        FileBase
        PushBullet = 43
        FlipDrive
    End Enum

#End Region

End Module
