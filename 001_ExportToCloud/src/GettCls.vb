' Declares the memberless GettCls class with imports for HTTP, JSON, hashing and URL-encoding
' namespaces.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Net.Http.Formatting
Imports System.Security.Cryptography
Imports System.Web
Imports CloudsLoginAPI.CloudsLoginAPI
Imports ExportToCloud.json

Public Class GettCls

End Class
