' Shows the entries of a 7-Zip archive as a checkable tree and extracts the checked files into
' memory. Each archive entry becomes a CustomsZipNode, and child nodes are attached recursively by
' matching each entry's parent directory. The extract button reads every checked file through the
' shared extractor held in extr and appends its bytes and name to ExtractedStreams. It then sets
' DialogResult to OK, so the caller reads the results after the dialog closes.
Imports System.IO
Imports PrireLorTheme
Imports SevenZip
Imports System.Runtime.CompilerServices
Imports MediaFire_Explorer.MotionControl
Imports MediaFire_Explorer.TransitionType
Imports WinControls
Imports WinControls.ListView
Imports WinControls.ListView.EventArgClasses
Imports WinControls.ListView.Delegates
Public Class _AddCompressedFile
    Dim extr As SevenZipExtractor

    Public Sub New()
        ' The list is created before the form is built, so it exists even if nothing is extracted.
        ExtractedStreams = New List(Of ExtractStream)
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Each call scans the whole entry list for children, so the work grows with entries times
    ''' directories. For example, an entry "a\b.txt" has the directory name "a" and lands under the
    ''' node whose entry is "a".
    ''' </summary>
    Private Sub BuildTreeviewNodesRecursive(ByVal nodes As IEnumerable(Of ArchiveFileInfo), ByVal GrandNOde As CustomsZipNode, Optional ByVal level As Integer = 0)
        For Each n As ArchiveFileInfo In nodes.Where(Function(x) Path.GetDirectoryName(x.FileName) = GrandNOde._MNode.FileName)
            Dim TNode As CustomsZipNode = MaKeSingleNode(n)
            GrandNOde.Nodes.Add(TNode)
            ' The enum value is used directly as the image index, so its numbering must match the
            ' order of images added on load.
            TNode.ImageIndex = TNode._FileOrFolder
            If n.IsDirectory Then
                BuildTreeviewNodesRecursive(nodes, TNode, level + 1)
            End If
        Next
    End Sub


#Region "Class"
    Public Class ExtractStream
        Public Property ByteArr As Byte()
        Public Property ByteArrName As String
    End Class

    Public Property ExtractedStreams As List(Of ExtractStream)
#End Region

#Region "Archive Files"
    ''' <summary>
    ''' The node keeps the source ArchiveFileInfo in _MNode so extraction can later use its Index.
    ''' </summary>
    Public Function MaKeSingleNode(ByVal itm As ArchiveFileInfo) As CustomsZipNode
        Dim TNode As New CustomsZipNode
        With TNode
            .Text = Path.GetFileName(itm.FileName)
            ._Name = Path.GetFileName(itm.FileName)

            ._Size_Str = ConvSize(itm.Size)
            ._Size_Int = itm.Size

            ._Index = itm.Index
            ._Path = itm.FileName


            ._CreatedDate = itm.CreationTime
            ._ModifiedDate = itm.LastWriteTime

            ._FileOrFolder = If(itm.IsDirectory, CustomsZipNode.TyPeEnum.Directory, CustomsZipNode.TyPeEnum.File)
            ._MNode = itm
        End With
        TNode.SubItems.Add(TNode._Size_Str)

        TNode.SubItems.Add(TNode._CreatedDate)
        Return TNode
    End Function

    Private Sub B_GetAllChecked_Click(sender As Object, e As EventArgs) Handles B_GetAllChecked.Click
        If TreeListView1.CheckedItems.Count > 0 Then
            ' Removing before adding keeps a single subscription when the button is clicked more
            ' than once.
            RemoveHandler extr.FileExtractionStarted, AddressOf Extr_FileExtractionStarted
            AddHandler extr.FileExtractionStarted, AddressOf Extr_FileExtractionStarted
            For Each node As CustomsZipNode In TreeListView1.CheckedItems
                If Not node._FileOrFolder = CustomsZipNode.TyPeEnum.File Then Continue For ' Skip non files
                Dim extractedstr As MemoryStream = New MemoryStream
                ' Each file is extracted by its archive index into its own MemoryStream, and
                ' ToArray copies the whole buffer.
                extr.ExtractFile(node._MNode.Index, extractedstr)

                ' Results are appended and never cleared, so every click adds its files to the
                ' list again.
                ExtractedStreams.Add(New ExtractStream With {.ByteArr = extractedstr.ToArray(), .ByteArrName = node._Name})
            Next
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Extr_FileExtractionStarted(sender As Object, y As FileInfoEventArgs)
        StatusLabel.Text = String.Format("file[{0}] [{1}] successfully extracted", y.FileInfo.FileName, DraviRioFunctions.Bytes_To_KbMbGb.SetBytes(y.FileInfo.Size))
    End Sub

#End Region

    Private Sub _ExplorZip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = MainForm.Icon
        Dim dragControl1 As DragControl = New DragControl
        dragControl1.TargetControl = P_TITLE
        dragControl1.MaximiseOnDoubleClick = False
        Dim dragControl2 As DragControl = New DragControl
        dragControl2.TargetControl = L_apptitle
        dragControl2.MaximiseOnDoubleClick = False

        Dim imageList1 As ImageList = New ImageList
        imageList1.ColorDepth = ColorDepth.Depth32Bit
        imageList1.ImageSize = New Size(16, 16)
        imageList1.Images.Add(My.Resources.homepage_16)
        imageList1.Images.Add(My.Resources.document16)
        imageList1.Images.Add(My.Resources.folder16)
        '
        ' treeListView1
        '
        TreeListView1.ImageList = imageList1
        TreeListView1.DefaultSelectedImageIndex = 0
    End Sub

    Private Sub TreeListView1_AfterCheckStateChanged(sender As Object, e As ContainerListViewEventArgs) Handles TreeListView1.AfterCheckStateChanged
        ' The extract button is only enabled while at least one item is checked.
        B_GetAllChecked.Enabled = TreeListView1.CheckedItems.Count > 0
    End Sub

    Private Sub TreeListView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeListView1.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' A file drop shows the Move cursor, and other data leaves the effect unchanged.
            e.Effect = DragDropEffects.Move
        End If
    End Sub
End Class
