' A tree-list node that holds an archive entry's details as string properties and a SevenZip
' ArchiveFileInfo, plus a marker saying whether the node is the root, a file or a directory.
Imports WinControls.ListView
Imports SevenZip

Public Class CustomsZipNode
    Inherits TreeListNode

#Region "Variables"
    Enum TyPeEnum
        Root
        File
        Directory
    End Enum
    Public Property _Index As String = String.Empty
    Public Property _CreatedDate As String = String.Empty
    Public Property _ModifiedDate As String = String.Empty
    Public Property _Path As String = String.Empty
    Public Property _MNode As New SevenZip.ArchiveFileInfo
    Public Property _Name As String = String.Empty
    Public Property _Size_Str As String = String.Empty
    Public Property _Size_Int As String = String.Empty
    ''' <summary>
    ''' New nodes start as Root until a caller assigns File or Directory.
    ''' </summary>
    Public Property _FileOrFolder As TyPeEnum = TyPeEnum.Root
    Public Property _CheckedChildNodes As Boolean
#End Region

End Class
