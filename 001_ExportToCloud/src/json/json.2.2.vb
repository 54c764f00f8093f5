' Maps Zoho's upload reply. Every convenience property reads the second entry of the response
' list, response(1), so a reply with fewer than two entries throws when they are read.
Imports Newtonsoft.Json

Namespace json
    Public Class JSON_zohoUpload
        Public ReadOnly Property ErrorMessage As String
            Get
                Return response(1).message
            End Get
        End Property

        Public ReadOnly Property FileID As String
            Get
                ' Takes uploaddocid from the first result of that entry.
                Return response(1).result(0).uploaddocid
            End Get
        End Property

        Public ReadOnly Property Success As Boolean
            Get
                ' Case-sensitive check: the message must contain the upper-case SUCCESSFULLY.
                Return response(1).message.Contains("SUCCESSFULLY")
            End Get
        End Property

        Property response As List(Of Responsehuh)
    End Class

    Public Class Responsehuh
        Property message As String
        Property result As List(Of Resulthuh)
    End Class

    Public Class Resulthuh
        Property uploaddocid As String
    End Class
End Namespace
