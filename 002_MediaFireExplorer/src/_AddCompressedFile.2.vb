' Lets the user pick or drop an archive, opens it with SevenZipExtractor and shows its entries as
' a tree under a "Home" root node. The extractor is kept in the shared field extr, which is
' replaced by each archive opened. Both handlers build the same root node and then pass the
' extractor's entry list to BuildTreeviewNodesRecursive, which fills in the children, starting
' from 0.
Imports SevenZip

Partial Public Class _AddCompressedFile
    Inherits System.Windows.Forms.Form

    Private Async Sub B_ViewArchiveFile_Click(sender As Object, e As EventArgs) Handles B_ViewArchiveFile.BTNButtonClicked
        Dim var_Dialog As New DeQma.FileFolderDialogs.VistaOpenFileDialog
        var_Dialog.Filter = "Archive Files|*.zip;*.rar;*.7z;*.tar;"
        var_Dialog.Multiselect = False
        var_Dialog.Title = "Select Archive to upload"

        ' A cancelled dialog or an empty file name leaves the tree and extr untouched.
        If var_Dialog.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(var_Dialog.FileName) Then
            B_ViewArchiveFile.Text = var_Dialog.FileName


            extr = New SevenZip.SevenZipExtractor(var_Dialog.FileName)


            Dim nodeList = extr.ArchiveFileData

            Dim rootNode As New CustomsZipNode
            rootNode.Text = "Home"
            rootNode._Name = "Home"
            rootNode._Index = 0
            rootNode._Size_Int = 0
            rootNode._Size_Str = 0
            rootNode._FileOrFolder = CustomsZipNode.TyPeEnum.Root
            rootNode._MNode = Nothing

            ' The root is added before any children, so earlier archives stay in the tree and each
            ' new archive adds another "Home" root.
            TreeListView1.Nodes.Add(rootNode)
            rootNode.ImageIndex = 0

            Me.BuildTreeviewNodesRecursive(nodeList, rootNode, 0)
            rootNode.Expand()

        End If

    End Sub

    Private Async Sub _AddCompressedFile_DragEnter(sender As Object, e As DragEventArgs)

        Dim DataPresent As Boolean = e.Data.GetDataPresent(DataFormats.FileDrop)

        If DataPresent = True Then

            Dim FilePaths As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

            Dim ArchivePath As String

            ' Each dropped file gets its own root. After the loop, extr refers to the last file
            ' that opened.
            For Each ArchivePath In FilePaths

                ' A failure is caught per file, so one unreadable file does not stop the rest of
                ' the drop. Its message goes to MainForm.ThrowError.
                Try

                    extr = New SevenZip.SevenZipExtractor(ArchivePath)


                    Dim nodeList = extr.ArchiveFileData

                    Dim rootNode As New CustomsZipNode
                    rootNode.Text = "Home"
                    rootNode._Name = "Home"
                    rootNode._Index = 0
                    rootNode._Size_Int = 0
                    rootNode._Size_Str = 0
                    rootNode._FileOrFolder = CustomsZipNode.TyPeEnum.Root
                    rootNode._MNode = Nothing

                    TreeListView1.Nodes.Add(rootNode)
                    rootNode.ImageIndex = 0

                    Me.BuildTreeviewNodesRecursive(nodeList, rootNode, 0)
                    rootNode.Expand()

                Catch ex As Exception
                    MainForm.ThrowError(ex.Message)
                End Try
            Next

        End If

    End Sub

End Class
