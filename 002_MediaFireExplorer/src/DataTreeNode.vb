' Builds the top-level "Data" node of the DevComponents AdvTree explorer, with its column headers,
' its upload context menu and two background jobs. The constructor either makes a bare radio-check
' node or, by default, attaches the columns from GenerateNodesColumns and the menu assembled by
' SetContextMenu from the ContextMenuItem_* factories. POST_UploadFolder walks a local folder tree
' and asks the shared PostProgress object to resolve each remote subfolder and upload each file,
' reporting cumulative byte progress until it finishes or cancels. GetFilesFolders lists the
' remote folders under this node on a worker task and records each folder's metadata, changing the
' status text before and after. The state it shares (DataRoot, PostProgress, Status and the status
' strings) comes from the imported MainForm.
Imports System.Drawing
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks
Imports DevComponents.AdvTree
Imports MediafireSDK
Imports MediaFire_Explorer.MainForm
Imports System.Threading.Thread
Imports SevenZip
Imports DeQmaOpenSaveFileFolderDialogs
Imports DeQmaOpenSaveFileFolderDialogs.OsDialogs
Imports DeQmaOpenSaveFileFolderDialogs.EnumsFunctions
Imports System.Net.Http

Public Class DataTreeNode
    Inherits DevComponents.AdvTree.Node

    Public LoadMoreButton As New ToolStripMenuItem With {.Text = "LoadMoreResults", .Enabled = False, .Tag = 1, .Image = My.Resources.pulldown_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
    ''' <summary>
    ''' One strip per node that SetContextMenu appends to, so calling SetContextMenu a second time
    ''' would add a second set of items to the same menu.
    ''' </summary>
    Private context As ContextMenuStrip = New ContextMenuStrip With {.BackColor = Color.White}
    Private StatusCell As New Cell With {.Text = "Idle", .Name = "Status"}

    Private Property NoFiles As Boolean

    ''' <summary>
    ''' With _NoFiles True the node only shows a radio-style check box; otherwise the check box is
    ''' hidden and the node gets its columns, tooltip setup and context menu.
    ''' </summary>
    Public Sub New(Optional ByVal _NoFiles As Boolean = False)

        'SET NODE CHECKBOX STYLE IF NO FILES
        NoFiles = _NoFiles
        If NoFiles Then
            CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        End If

        'SET NODE BASIC
        Text = "Data"
        Style = New DevComponents.DotNetBar.ElementStyle With {.Font = New Font("Segoe UI", 12), .TextColor = Color.FromArgb(0, 122, 204)}
        Image = My.Resources.networkdrive_30
        CheckBoxVisible = _NoFiles
        ' Columns and menu are built only in the default mode, so a NoFiles node has neither.
        If Not NoFiles Then
            'SET NODE ADVTREE COLUMNS
            GenerateNodesColumns.ForEach(Sub(c) NodesColumns.Add(c))
            SetToolTip()

            'SET NODE CONTEXTMENUITEMS
            SetContextMenu()
            ' Assigned after SetContextMenu has filled the strip, so the node's menu already holds
            ' the Upload submenu and the Create New Folder item.
            ContextMenu = context
        End If
    End Sub

    ''' <summary>
    ''' Fires the node's double-click handler only when FuncTN.NoTasks finds every item node's
    ''' progress bar at 0, so nothing runs while a transfer is in progress.
    ''' </summary>
    Public Sub InvokeDoubleClick()
        'INVOKE DOUBLECLICK IN NODE
        If FuncTN.NoTasks Then
            InvokeNodeDoubleClick(Me, Nothing)
        End If
    End Sub

    Public Function SetToolTip() As String
        Task.Factory.StartNew(
            Async Function()
                'SET NODE TOOLTIP
            End Function)
    End Function

    ''' <summary>
    ''' Each ContextMenuItem_* call returns a new item, so the Upload submenu gets four fresh
    ''' entries: Upload, Upload Multiple, Upload Directory and Upload Compressed.
    ''' </summary>
    Public Sub SetContextMenu()

        'ADD TEXT, IMAGE, BACK-FORE COLORS
        Dim Cm_Upload As New ToolStripMenuItem With {.Text = "Upload", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}

        'ADD UPLOAD ITEMS IN CONTEXTMENU
        Cm_Upload.DropDownItems.Add(ContextMenuItem_Upload)
        Cm_Upload.DropDownItems.Add(ContextMenuItem_UploadMultiple)
        Cm_Upload.DropDownItems.Add(ContextMenuItem_UploadDir)
        Cm_Upload.DropDownItems.Add(ContextMenuItem_UploadCompressed)

        'ADD UPLOAD AND CREATENEWFOLDER ITEMS TO CONTEXTMENU
        context.Items.Add(Cm_Upload)
        context.Items.Add(ContextMenuItem_Create)
    End Sub

    ''' <summary>
    ''' Each factory returns a new item with the shared white background, blue text and an icon, and
    ''' attaches no click handler.
    ''' </summary>
    Public Function ContextMenuItem_Create() As ToolStripMenuItem
        Dim Cm_Create As New ToolStripMenuItem With {.Text = "Create New Folder", .Image = My.Resources.folderCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}

        Return Cm_Create
    End Function

    Public Function ContextMenuItem_Upload() As ToolStripMenuItem
        Dim Cm_UploadFile As New ToolStripMenuItem With {.Text = "Upload", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}

        Return Cm_UploadFile
    End Function

    Public Function ContextMenuItem_UploadMultiple() As ToolStripMenuItem
        Dim Cm_UploadFiles As New ToolStripMenuItem With {.Text = "Upload Multiple", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}

        Return Cm_UploadFiles

    End Function

    Public Function ContextMenuItem_UploadDir() As ToolStripMenuItem
        Dim Cm_UploadFolder As New ToolStripMenuItem With {.Text = "Upload Directory", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}

        Return Cm_UploadFolder

    End Function

    ''' <summary>
    ''' Uploads a local folder and all its subfolders into the remote folder UploadToFolderID, one
    ''' local directory at a time, using PostProgress for both the remote requests and the progress
    ''' display.
    ''' </summary>
    Friend Async Function POST_UploadFolder(ByVal FolderLocalPath As String, ByVal UploadToFolderID As String) As Task

        'Set MainForm Status
        PostProgress.StartProgress(PostingMultipleFiles, Me)

        'Get Comp Files And Folders
        Dim ParentFullPath As String = FolderLocalPath.Substring(0, FolderLocalPath.LastIndexOf("\"c) + 1)
        ' For FolderLocalPath "C:\A\B", ParentFullPath is "C:\A\", and a file "C:\A\B\x\f.txt"
        ' becomes "B\x\f.txt" in DirNames, so the uploaded folder's own name is kept at the top of
        ' every relative path.
        Dim AllFiles As New List(Of String)(Directory.GetFiles(FolderLocalPath, "*", SearchOption.AllDirectories))
        Dim DirNames As IEnumerable(Of String) = AllFiles.Select(Of String)(Function(s As String) s.Replace(ParentFullPath, String.Empty))
        ' Cuts each relative path after its last backslash, so "B\x\f.txt" gives "B\x\", and
        ' removes duplicates; only folders that directly hold files get an entry, and a folder
        ' with no files anywhere gives an empty list.
        Dim DirPath As String() = DirNames.Select(Of String)(Function(s As String) s.Substring(0, s.LastIndexOf("\"c) + 1)).Distinct.ToArray

        'START UPLOAD TASK
        Await Task.Factory.StartNew(
            Sub()

                'GET TOTAL UPLOAD SIZE
                Dim Total_Upload_Length As Long = GetTotalFolderSize(FolderLocalPath)
                ' Bytes of the files already uploaded successfully; the file in flight is added
                ' only after its request succeeds.
                Dim Total_Upload_Bytes As Long = 0

                'GET NODE UI AVAILABLE AND CHECK TASK
                Dim ProgressUI As IProgressUI = PostProgress
                Dim TaskCheck As Boolean = FuncCore.CanRunTask

                'GET ADVTREE INVOKER
                Dim AdvTree As System.Windows.Forms.Control = DataRoot.AdvTree

                'START UPLOAD RECURSION 
                For Each _Dir As String In DirPath

                    ' CheckDirPath receives the URL-encoded target folder ID, the root node and
                    ' the full local folder path; the path it returns is where every file of this
                    ' local folder is uploaded, through CrDir.FullName.
                    Dim CrDir As New DirectoryInfo(ProgressUI.CheckDirPath(System.Net.WebUtility.UrlEncode(UploadToFolderID), DataRoot, ParentFullPath & _Dir))

                    'LIST OF FILES IN FOLDER
                    Dim files As String() = Directory.GetFiles(ParentFullPath & _Dir, "*", SearchOption.TopDirectoryOnly)

                    'UPLOAD FILES TO POSITION FOLDER
                    For Each filepath As String In files

                        'UPDATE STATUS TEXT TO UPLOAD
                        ProgressUI.UpdateStatus(String.Concat(Uploading, vbNewLine, filepath.Substring(filepath.LastIndexOf("\"c))))

                        'SEND UPLOAD STREAM REQUEST FILE
                        Dim response As Net.Http.HttpResponseMessage = PostProgress.UploadStream(filepath, CrDir.FullName, False)

                        'CHECK IF ERROR
                        Dim c As Boolean = response.IsSuccessStatusCode

                        'IF IS ERROR
                        If Not c Then

                            'SHOW ERROR MESSAGE BOX
                            Dim err As String = response.Content.ReadAsStringAsync().Result
                            ' The error body is read synchronously with .Result because this loop
                            ' runs on a worker thread with no await.
                            Dim msg As String = String.Concat("Error POST >> UploadFile - Post_File - ", err)
                            ' CancelProgress is marshalled onto the AdvTree's UI thread through
                            ' Invoke, since this code runs on a background task.
                            AdvTree.Invoke(New Action(Async Sub()
                                                          PostProgress.CancelProgress(msg)
                                                      End Sub))
                            ' Leaves the whole upload task: later files and folders are skipped
                            ' and StopProgress below is not reached.
                            Exit Sub
                        Else
                            'IF IS SUCCESS CONTINUE
                            'GET BYTES UPLOADED
                            Dim localFileLength As Long = New FileInfo(filepath).Length
                            Dim reportin As New ReportStatus
                            ' Counts the current file as done; for example, with 400 bytes in
                            ' total, 100 already sent and a 100-byte file, the report shows 200
                            ' bytes and 50 percent.
                            reportin.BytesTransferred = Total_Upload_Bytes + localFileLength
                            reportin.ProgressPercentage = CInt(((Total_Upload_Bytes + localFileLength) * 100) / Total_Upload_Length)

                            'REPORT PROGRESS
                            PostProgress.CallReportProgress(reportin)

                            'ADD BYTES UPLOADED
                            Total_Upload_Bytes += localFileLength
                        End If

                    Next

                Next

                ' Reached only after every file in every listed folder uploaded successfully.
                ProgressUI.StopProgress()
            End Sub)
    End Function

    Function ContextMenuItem_UploadCompressed() As ToolStripMenuItem
        Dim Cm_CompressUpload As New ToolStripMenuItem With {.Text = "Upload Compressed", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}

        Return Cm_CompressUpload

    End Function

    ''' <summary>
    ''' Returns five headers in this order: Name, Size, Created Date, Progress and Status. Their
    ''' position matters because FuncTN.NoTasks reads cell index 3 as the progress bar.
    ''' </summary>
    Public Function GenerateNodesColumns() As List(Of ColumnHeader)
        Dim n_Columns As New List(Of ColumnHeader)

        'NAME
        Dim name As New ColumnHeader With {.Text = "Name", .ColumnName = "col_Name"}
        With name
            .Width.Absolute = 220
        End With
        n_Columns.Add(name)


        'SIZE
        Dim size As New ColumnHeader With {.Text = "Size", .ColumnName = "col_Size"}
        With size
            .Width.Absolute = 80
        End With
        n_Columns.Add(size)

        'CREATED DATE
        Dim createddate As New ColumnHeader With {.Text = "Created Date", .ColumnName = "col_CreatedDate"}
        With createddate
            .Width.Absolute = 85
        End With
        n_Columns.Add(createddate)

        'PROGRESS
        Dim progress As New ColumnHeader With {.Text = "Progress", .ColumnName = "col_ProgressBar"}
        With progress
            .Width.Absolute = 100
        End With
        n_Columns.Add(progress)

        'STATUS
        Dim status As New ColumnHeader With {.Text = "Status", .ColumnName = "col_Status"}
        With status
            .Width.Absolute = 187
        End With
        n_Columns.Add(status)

        'PRIVATE ICON
        Dim _private As New ColumnHeader With {.Text = "Private", .ColumnName = "col_Private"}
        With _private
            .Width.Absolute = 16
        End With

        'LOCKED ICON
        Dim locked As New ColumnHeader With {.Text = "Locked", .ColumnName = "col_Locked"}
        With locked
            .Width.Absolute = 16
        End With

        Return n_Columns
    End Function

    ''' <summary>
    ''' Builds a styled segment progress bar that fills its host.
    ''' </summary>
    Private Function GetSegmentProgressBarControl() As SegmentProgressBar

        Dim sg_progress_bar As New SegmentProgressBar
        sg_progress_bar.BackColor = Color.FromArgb(248, 250, 254)
        sg_progress_bar.BorderColor = Color.White
        sg_progress_bar.BorderStyle = BorderStyle.FixedSingle
        sg_progress_bar.ChangeAtPercent = 46
        sg_progress_bar.DarkPercentColor = Color.FromArgb(80, 142, 245)
        sg_progress_bar.Dock = DockStyle.Fill
        sg_progress_bar.GlossOpacity = 90
        sg_progress_bar.GradientStyle = DeQmaTechThemeBase.ProgressBar.SegmentProgressBar.GradientOrientation.Horizontal
        sg_progress_bar.LightPercentColor = Color.FromArgb(248, 250, 254)
        sg_progress_bar.Location = New Point(0, 0)
        ' Range 0 to 100 starting at 0, so a new bar counts as idle in FuncTN.NoTasks, which
        ' treats any non-zero value as a running task.
        sg_progress_bar.MaximumValue = 100.0R
        sg_progress_bar.MinimumValue = 0.0R
        sg_progress_bar.Name = "SegmentProgressBar2"
        sg_progress_bar.Orientation = DeQmaTechThemeBase.ProgressBar.SegmentProgressBar.Direction.Right
        sg_progress_bar.PrimaryColor = Color.FromArgb(99, 221, 161)
        sg_progress_bar.SecondaryColor = Color.FromArgb(99, 221, 161)
        sg_progress_bar.SegmentGap = 1
        sg_progress_bar.SegmentSize = 0
        sg_progress_bar.ShowGloss = True
        sg_progress_bar.ShowPercent = True
        sg_progress_bar.Size = New Size(80, 13)
        sg_progress_bar.TabIndex = 0
        sg_progress_bar.Text = Nothing
        sg_progress_bar.TextAlign = DeQmaTechThemeBase.ProgressBar.SegmentProgressBar.Alignment.Center
        sg_progress_bar.ToolTip = Nothing
        sg_progress_bar.Value = 0.0R

        Return sg_progress_bar

    End Function

    ''' <summary>
    ''' Shows the listing status, loads this node's remote folders on a worker task, then restores
    ''' the idle status. Unwrap makes the outer Await wait for the inner async function to finish,
    ''' not just for it to start.
    ''' </summary>
    Public Async Function GetFilesFolders() As Task

        'Set MainForm Status
        Status.Text = Listing
        Status.Image = My.Resources.refresh_16

        'Load Folders
        Await Task.Factory.StartNew(
            Async Function()

                'Load Folders or Files
                Dim DirDirs As List(Of ItemTreeNode) = Await Async_GetFolders(Me)
                ' Each folder's metadata (DMeta) is recorded through PopulateTempList under the
                ' Folders file type.
                DirDirs.ForEach(Sub(d)
                                    'Copy Folders To Temp Txt
                                    PopulateTempList(d.DMeta, eFileType.Folders)
                                End Sub)

            End Function).Unwrap()

        'Set MainForm Status
        Status.Image = My.Resources.monitorfolder_16
        ' Runs only after the listing and recording have completed, since the Await above holds
        ' until then.
        Status.Text = GridIdle
    End Function
End Class
