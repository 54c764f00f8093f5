' Shared string, time, link and enum helpers used by the client code. Enum descriptions bridge
' names to service tags: stringValueOf turns a member into its Description text, or its name when
' it has none. enumValueOf reverses that by scanning every member.
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Public Class UPMutilities
    Protected Shared RandomCharactar As Random = New Random()
    Public Shared Function Between(ByVal [source] As String, ByVal [leftString] As String, ByVal [rightString] As String) As String
        ' The arguments are placed into the pattern unescaped, so they act as regex syntax. The
        ' greedy "(.*)" runs to the last rightString on a line, because "." skips newlines. With
        ' no match, the result is an empty string.
        Return Regex.Match([source], String.Format("{0}(.*){1}", [leftString], [rightString])).Groups(1).Value
    End Function
    Public Shared Function RandomString10Chart(ByVal length As Integer) As String
        Dim chars As String = "0123456789"
        ' Each of the length positions draws one digit from the shared Random, so 3 gives
        ' something like "407". Zero gives an empty string, and a negative length makes
        ' Enumerable.Repeat throw.
        Return New String(Enumerable.Repeat(chars, length).[Select](Function(s) s(RandomCharactar.[Next](s.Length))).ToArray())
    End Function
    Public Shared Function TimeNowInMilliseconds() As String
        ' Milliseconds since the Unix epoch in UTC, with the fraction cut off; the Double is
        ' converted implicitly to the String return type.
        Return Math.Truncate((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalMilliseconds)
    End Function
    ''' <summary>
    ''' Recover all links from a html
    ''' </summary>
    Public Shared Function ExtractLinks(ByVal HTMLString As String) As List(Of String)
        Dim Regex As New Regex("\b(?:https?://|www\.)\S+\b", Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Compiled)
        Dim m As MatchCollection = Regex.Matches(HTMLString)
        Dim lista As New List(Of String)
        For Each ma As Match In m
            lista.Add(ma.Value)
        Next
        Return lista
    End Function
    ''' <summary>
    ''' get the custom description for an enum
    ''' </summary>
    Public Shared Function stringValueOf(value As [Enum]) As String
        Dim fieldInfo = value.[GetType]().GetField(value.ToString())
        Dim attributes() As DescriptionAttribute = DirectCast(fieldInfo.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        If attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return value.ToString()
        End If
    End Function
    ''' <summary>
    ''' Convert a string into the enum it match
    ''' </summary>
    Public Shared Function enumValueOf(value As String, enumType As Type) As Object
        Dim names As String() = [Enum].GetNames(enumType)
        For Each name As String In names
            ' The comparison is exact and case-sensitive against the description, which replaces
            ' the name when one exists. For FileShareTagEnum "mf" matches, but the member's own
            ' name does not and reaches the throw.
            If stringValueOf(DirectCast([Enum].Parse(enumType, name), [Enum])).Equals(value) Then
                Return [Enum].Parse(enumType, name)
            End If
        Next
        Throw New ArgumentException("The string is not a description or value of the specified enum.")
    End Function
    ''' <summary>
    ''' Available file share service
    ''' </summary>
    Public Enum FileShareServiceEnum
        ''' <summary>
        ''' Every member has an explicit number and no Description, so the two helpers above see
        ''' these members only by name.
        ''' </summary>
        openload = 1079
        gett = 1078
        sendspace = 1027
        depositfiles = 1000
        solidfiles = 1067
        uploaded = 1007
        shareonline = 1030
        alfafile = 1085
        depfile = 1091
        mediafire = 1014
    End Enum
    ''' <summary>
    ''' To fix problems with dll upload
    ''' </summary>
    Enum FileShareTagEnum
        ''' <summary>
        ''' The "mf" description is the tag that XClient.APIRemoteUpload passes on, through
        ''' stringValueOf.
        ''' </summary>
        <Description("mf")> MediaFire
    End Enum
End Class
