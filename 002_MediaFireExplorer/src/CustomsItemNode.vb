' A tree-list row that also carries one storage item's metadata: IDs, counts, privacy, dates,
' hash, links, parent, size and its kind (file, folder or root). Each String property starts as
' String.Empty, and each count and enum starts at zero. So a property that was never set reads as
' empty, not Nothing. Search reads _FileOrFolder to leave out files and uses _ID as the tag of
' each copied folder.
Imports MediafireSDK.utilitiez
Imports WinControls.ListView

Public Class CustomsItemNode : Inherits TreeListNode

    Public Property _ID As String = String.Empty
    Public Property _SubFilesCount As Integer = 0
    Public Property _SubFoldersCount As Integer = 0
    ''' <summary>
    ''' Zero here means whichever PrivacyEnum member has the value 0, as with _Type below.
    ''' </summary>
    Public Property _Privacy As PrivacyEnum = 0
    Public Property _CreatedDate As String = String.Empty
    Public Property _DownloadsCount As Integer = 0
    Public Property _ViewsCount As Integer = 0
    Public Property _Hash As String = String.Empty

    Public Property _MediaType As String = String.Empty
    Public Property _Type As FilesFilterEnum = 0
    Public Property _Name As String = String.Empty
    Public Property _Path As String = String.Empty
    Public Property _Shared As Boolean = False
    Public Property _SharesDirectLink As String = String.Empty
    ' The view link, and the direct and one-time links last made for the node (the checked-list export writes them).
    Public Property _link As String = String.Empty
    Public Property _Directlink As String = String.Empty
    Public Property _OneTimeDownloadLink As String = String.Empty
    Public Property _ParentID As String = String.Empty
    Public Property _ParentName As String = String.Empty

    Public Property _Size_Str As String = String.Empty
    Public Property _Size_Int As String = String.Empty
    ''' <summary>
    ''' A node whose kind is never set counts as a file, so Search.CopyTreeNodes leaves it out of
    ''' the folder tree.
    ''' </summary>
    Public Property _FileOrFolder As TyPeEnum = TyPeEnum.File
    Public Property _CheckedChildNodes As Boolean = False
    Public Property _PreviewUrl As String = String.Empty

    ''' <summary>
    ''' Search only drops File, so Directory and Root nodes are both copied as folders.
    ''' </summary>
    Public Enum TyPeEnum
        File
        Directory
        Root
    End Enum
End Class
