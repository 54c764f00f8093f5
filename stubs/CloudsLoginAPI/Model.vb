' Stand-in for CloudsLoginAPI (the maker's saved-logins library): the stored records and the enums.
Imports LiteDB

Namespace Model
    ''' <summary>What every saved login keeps: its id, when it was last used and its default mark.</summary>
    Public MustInherit Class SavedLogin
        <BsonId(True)>
        Public Property _id As Integer
        Public Property _UsedDate As DateTime
        Public Property _TheDefaultMark As String
    End Class

    Public Class MediaFire
        Inherits SavedLogin
        Public Property Username As String
        Public Property Password As String

        ''' <summary>Signs in to MediaFire; on success Node is a login holding these credentials.</summary>
        Public Async Function GoLogin(Username As String, Password As String) As Task(Of LoginResult)
            Try
                Await MediafireSDK.Authentication.Get10MinToken(Username, Password)
                Return New LoginResult With {.Success = True, .Node = New MediaFire With {.Username = Username, .Password = Password, ._UsedDate = DateTime.Now}}
            Catch ex As Exception
                Return New LoginResult With {.Success = False}
            End Try
        End Function
    End Class

    Public Class LoginResult
        Public Property Success As Boolean
        Public Property Node As MediaFire
    End Class

    Public Class UploadMagnet
        Inherits SavedLogin
        Public Property ApiKey As String
    End Class

    ''' <summary>A login stored for one provider under an ID (ExportToCloud reads these).</summary>
    Public Class CustomLogin
        <BsonId(False)>
        Public Property _id As String
        Public Property Provider As Enums.Provider
        Public Property Username As String
        Public Property Password As String
        Public Property ApiKey As String
    End Class
End Namespace

Public Module Enums
    Public Enum SingleWith
        Id
        Selected
    End Enum

    ''' <summary>The provider a custom login belongs to.</summary>
    Public Enum Provider
        FromDropbox
        FromPCloud
        FromMirrored
        FromYandex
        FromZoho
        FromZaclys
        FromWoelki
        FromBox
        FromBackBlaze
        FromCloudinary
        FromDailymotion
        FromDDLto
        FromDepositfiles
        FromGett
        FromJetLoad
        FromMixDrop
        FromRapidVideo
        FromVeryStream
        FromVidCloud
        FromSaruch
        FromStreamango
        FromPushBullet
        FromDracoon
    End Enum
End Module
