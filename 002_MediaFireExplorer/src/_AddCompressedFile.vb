Imports System.Linq
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports PrireLor.FileFolderDialogs
Imports SevenZip

Public Class _AddCompressedFile

    ''' <summary>
    ''' This holds the extractor for the most recently opened archive. Each pick or drop replaces
    ''' it.
    ''' </summary>
    Public extr As SevenZipExtractor

    Private Sub _AddCompressedFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    'Add Custom Zip Button Click
    Private Async Sub B_ViewArchiveFile_Click(sender As Object, e As EventArgs)
        Dim MainDlg As New VistaOpenFileDialog()
        With MainDlg
            .Filter = "Archive Files|*.zip;*.rar;*.7z;*.tar;"
            .Multiselect = False
            .Title = "Select Archive to upload"
        End With
        Select Case MainDlg.ShowDialog
            Case Windows.Forms.DialogResult.OK
                If String.IsNullOrEmpty(MainDlg.FileName) Then Exit Sub
                B_ViewArchiveFile.Text = MainDlg.FileName
                extr = New SevenZipExtractor(MainDlg.FileName)
                ' The query is deferred, so ArchiveFileData is read when the builder enumerates
                ' it.
                Dim Mass = From MN In extr.ArchiveFileData Select MN
                Dim NHome As New CustomsZipNode
                NHome.Text = "Home"
                NHome._Name = "Home"
                ' The home node has no archive entry behind it. It is marked by the Root kind and
                ' a Nothing _MNode, with zeroed index and sizes.
                NHome._Index = "0"
                NHome._Size_Int = "0"
                NHome._Size_Str = "0"
                NHome._FileOrFolder = CustomsZipNode.TyPeEnum.Root
                NHome._MNode = Nothing
                Dim ROOT As CustomsZipNode = NHome
                ' The tree is not cleared, so each opened archive adds another Home root beside
                ' the earlier ones.
                TreeListView1.Nodes.Add(ROOT)
                ROOT.ImageIndex = 0
                BuildTreeviewNodesRecursive(Mass, ROOT, 0)
                ' Expand runs after the build so the first level is visible at once.
                ROOT.Expand()
        End Select
    End Sub

    'Drop Archive Files
    Private Async Sub _AddCompressedFile_DragDrop(sender As Object, e As DragEventArgs)
        ' Only file drops are handled. Any other dragged data is ignored.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim DroppedFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For Each ArchivePath As String In DroppedFiles
                ' A failing archive is reported through ThrowError, and the loop goes on with the
                ' next dropped file.
                Try
                    extr = New SevenZipExtractor(ArchivePath)
                    Dim Mass = From MN In extr.ArchiveFileData Select MN
                    Dim NHome As New CustomsZipNode
                    NHome.Text = "Home"
                    NHome._Name = "Home"
                    NHome._Index = "0"
                    NHome._Size_Int = "0"
                    NHome._Size_Str = "0"
                    NHome._FileOrFolder = CustomsZipNode.TyPeEnum.Root
                    NHome._MNode = Nothing
                    Dim ROOT As CustomsZipNode = NHome
                    TreeListView1.Nodes.Add(ROOT)
                    ROOT.ImageIndex = 0
                    BuildTreeviewNodesRecursive(Mass, ROOT, 0)
                    ROOT.Expand()
                Catch ex As Exception
                    My.Forms.MainForm.ThrowError(ex.Message)
                End Try
            Next
        End If
    End Sub
End Class
