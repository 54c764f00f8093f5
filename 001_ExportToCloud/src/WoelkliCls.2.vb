Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Newtonsoft.Json

''' <summary>
''' Declares no members, so it offers no calls to the service.
''' </summary>
Partial Public Class WoelkliCls

End Class
