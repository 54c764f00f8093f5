''' <summary>An item of the login forms' combo boxes: Text is shown, ID is the value.</summary>
Public Class ComboboxItem
    Public Property Text As String
    Public Property ID As String

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

Partial Public Class BackBlazeCls
    ''' <summary>The names the BackBlaze login form calls.</summary>
    Shared Function Get_Token(ApplicationKeyId As String, ApplicationKey As String) As Task(Of ExportToCloud.json.JSON_BackBlazeAuthorizeAccount)
        Return GetAuthorizeAccount(ApplicationKeyId, ApplicationKey)
    End Function

    Shared Function GET_ListBuckets(accountId As String, apiUrl As String, authorizationToken As String) As Task(Of ExportToCloud.json.JSON_BackBlazeListBuckets)
        Return ListBuckets(authorizationToken, apiUrl, accountId)
    End Function
End Class

Partial Public Class DracoonCls
    ''' <summary>The service address that the calls are given.</summary>
    Private Const ServiceUrl As String = "https://dracoon.team"

    Shared Function Get_Token(User As String, Password As String) As Task(Of json.JSON_DracoonGetToken)
        Return GetToken(ServiceUrl, User, Password)
    End Function

    Shared Function GET_ListRooms(Token As String) As Task(Of json.JSON_DracoonListRooms)
        Return GetRoomList(ServiceUrl, Token)
    End Function
End Class

Partial Public Class MagentaCLOUDCls
    ''' <summary>The search term that _DeleteSearch removes.</summary>
    Public Shared Property FilenameExtension As String
End Class
