''' <summary>
''' Settings for an optional proxy: an on/off switch, address, port, and credentials.
''' </summary>
Public Class ProxyConfig

    Public Property SetProxy As Boolean

    Public Property ProxyIP As String

    Public Property ProxyPort As String

    Public Property ProxyUsername As String

    Public Property ProxyPassword As String

End Class
