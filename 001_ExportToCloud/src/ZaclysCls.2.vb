' Both members ignore their arguments and return the same fixed text without making any network
' call.
Imports System.Net.Http
Imports System.Threading.Tasks
Imports Newtonsoft.Json.Linq
Partial Public Class ZaclysCls
    Public Shared Async Function Put_UploadLink(Up As String, ILP As String, Api As String) As Task(Of String)
        Return "Nada//CoB Cant Handle it."
    End Function

    Public Shared Async Function GetSharedLink(Up As String) As Task(Of String)
        Return "Nada//CoB Cant Handle it."
    End Function

End Class
