''' <summary>
''' Defines the exception thrown for export failures, plus a shared factory that builds one; only
''' the message reaches the base Exception.
''' </summary>
Public Class ExportToCloudException
    Inherits Exception

    Public Sub New(errorMessage As String, errorCode As String)
        MyBase.New(errorMessage)
    End Sub
End Class

Public Class ExceptionCls
    Public Shared Function CreateException(errorMesage As String, errorCode As String) As ExportToCloudException

        Return New ExportToCloudException(errorMesage, errorCode)

    End Function
End Class
