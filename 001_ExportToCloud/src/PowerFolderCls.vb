Imports Base
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Newtonsoft.Json
Partial Public Class PowerFolderCls

End Class
