' Lets archive files be dropped onto the tree list and shows each one's contents as nodes. Every
' dropped archive is opened with SevenZipExtractor into the shared extr field and gets its own
' "Home" root node. Its entries are then built into child nodes beneath that root.
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports PrireLor.FileFolderDialogs
Imports SevenZip

Partial Public Class _AddCompressedFile


    Private Sub _AddCompressedFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub


    'Drop Archive Files
    Private Async Sub _AddCompressedFile_DragDrop(sender As Object, e As DragEventArgs) Handles TreeListView1.DragDrop
        ' A drop that carries no file list is ignored.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim DroppedFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For Each ArchivePath As String In DroppedFiles
                ' A file that cannot be opened as an archive is reported through
                ' MainForm.ThrowError, and the loop goes on with the next file.
                Try
                    ' extr is reassigned for each archive, so after the loop it holds the last
                    ' archive opened.
                    extr = New SevenZipExtractor(ArchivePath)
                    Dim entries = extr.ArchiveFileData
                    ' Dropping two archives adds two separate "Home" roots.
                    Dim NHome As New CustomsZipNode
                    NHome.Text = "Home"
                    NHome._Name = "Home"
                    NHome._Index = "0"
                    NHome._Size_Int = "0"
                    NHome._Size_Str = "0"
                    NHome._FileOrFolder = CustomsZipNode.TyPeEnum.Root
                    NHome._MNode = Nothing
                    TreeListView1.Nodes.Add(NHome)
                    NHome.ImageIndex = 0
                    ' The archive's entries are built under NHome, with 0 passed as the starting
                    ' argument.
                    BuildTreeviewNodesRecursive(entries, NHome, 0)
                    NHome.Expand()
                Catch ex As Exception
                    My.Forms.MainForm.ThrowError(ex.Message)
                End Try
            Next
        End If
    End Sub
End Class
