' Declares classes that Newtonsoft.Json fills from JSON replies. Property names match the JSON
' keys unless a JsonProperty attribute renames them. JSON_GettGetUploadUrl reaches its post URL
' through the nested GettUpload object. JSON_GettError reads its message from the nested GettBody.
Imports Newtonsoft.Json

Namespace json

    Public Class JSON_GettGet1DayToken
        Public Property accesstoken As String
        Public Property refreshtoken As String
        Public Property expires As Integer
        Public Property status As String
        Public Property fullname As String
        Public Property login As Integer
    End Class

    Public Class JSON_GettGetUploadUrl
        Public Property upload As GettUpload
        Public Property getturl As String
    End Class

    Public Class GettUpload
        Public Property posturl As String
    End Class

    Public Class JSON_GettGetShareName
        ''' <summary>
        ''' The JSON key status fills _ErrorMessage, so the reply's status text serves as the error
        ''' message.
        ''' </summary>
        <JsonProperty("status")>
        Public Property _ErrorMessage As String
        Public Property sharename As String
    End Class

    Public Class JSON_GettError
        Public Property message As String
        Public Property body As GettBody
        Public Property login As Integer
        Public Property reason As GettReason
        Public Property success As Boolean

        Public ReadOnly Property _ErrorMessage As String
            Get
                ' Needs body to be present: if the reply had no body object, body is Nothing and
                ' this getter raises a NullReferenceException.
                Return body.err
            End Get
        End Property
    End Class

    Public Class GettBody
        Public Property err As String
    End Class

    Public Class GettReason
        Public Property [error] As String
    End Class

End Namespace
