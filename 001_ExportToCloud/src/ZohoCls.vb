''' <summary>
''' Builds the Zoho address that creates an API auth token for the docs scope, with the query from
''' utilites.AsQueryString appended.
''' </summary>
Public Class ZohoCls

    Public Shared Function Get_Token() As String
        Dim query As Dictionary(Of String, String)
        Dim authUrl As String = "https://accounts.zoho.com/apiauthtoken/create"
        query = New Dictionary(Of String, String)
        query.Add("SCOPE", "ZohoPC/docsapi")
        query.Add("DISPLAY_NAME", "ZohoDocsSDK")
        ' This address is not lower-cased, so the upper-case parameter names stay unchanged.
        Return authUrl & utilites.AsQueryString(query)
    End Function

End Class
