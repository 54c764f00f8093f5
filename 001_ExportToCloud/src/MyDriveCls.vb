' Class named for MyDrive that declares no members and only imports HTTP and JSON namespaces.
Imports System.Net.Http
Imports Newtonsoft.Json

Public Class MyDriveCls

End Class
