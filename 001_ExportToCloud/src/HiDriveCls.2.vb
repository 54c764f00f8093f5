' Adds one shared asynchronous task method, taking an access token, to the partial HiDriveCls.
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers

Partial Public Class HiDriveCls

    Public Shared Async Function _get_CreateDirectory(ByVal AccessToken As String) As Task

    End Function
End Class
