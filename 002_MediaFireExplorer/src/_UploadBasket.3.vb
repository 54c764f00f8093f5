' Queues local files for upload to a remote folder through MediafireSDK, with each file shown as
' an UploadItem in FlowLayoutPanel1 that updates its size label and progress bar as progress
' arrives. Files come in by drag and drop, or from a comma-separated list of unfinished paths in
' settings when the form loads. Both paths run the same steps: build the item, add it to the
' panel, wire up a Progress callback and start the upload. Every upload gets the token of the one
' shared CancellationTokenSource, which clearing the basket or closing the form cancels.
Imports DeQmaTechThemeBase.Panel
Imports System.Threading

Public Class _UploadBasket

#Region " Properties "

    ''' <summary>
    ''' Shared by every upload started here; B_clearBasket_Click replaces it after cancelling, so
    ''' the field must be read at each upload call, not cached.
    ''' </summary>
    Private UploadCancellationToken As New CancellationTokenSource

    Private _UploadToPath As String
    Public Property UploadToPath() As String
        Get
            Return Me._UploadToPath
        End Get
        Set(ByVal value As String)
            Me._UploadToPath = value
        End Set
    End Property

#End Region

#Region " Drag Drop Control "

    Private Sub _UploadBasket_DragOver(ByVal sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver, FlowLayoutPanel1.DragOver

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only file drops get a Move effect; for any other data the effect stays None, so
            ' DragDrop is never raised for it.
            e.Effect = DragDropEffects.Move
        End If


    End Sub
    Private Async Sub _UploadBasket_DragDrop(ByVal sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, FlowLayoutPanel1.DragDrop

        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        For Each FilePath As String In files
            ' Directories in the dropped list fail this check and are skipped silently.
            If IO.File.Exists(FilePath) Then
                Dim UpItm As New UploadItem With {
                    ._LocalFilePath = FilePath,
                    ._UploadToPath = If(String.IsNullOrEmpty(Me.UploadToPath), String.Empty, Me.UploadToPath)}
                FlowLayoutPanel1.Controls.Add(UpItm)

                ' Progress captures the UI synchronization context at construction, so this
                ' callback may touch the item's controls directly.
                Dim report = New Progress(Of MediafireSDK.ReportStatus)(
                    Sub(ReportClass As MediafireSDK.ReportStatus)
                        UpItm.L_size.Text = String.Format("{0}/{1}", ISisFunctions.Bytes_To_KbMbGb.SetBytes(ReportClass.BytesTransferred), ISisFunctions.Bytes_To_KbMbGb.SetBytes(ReportClass.TotalBytes))
                        UpItm.ProgressBar1.Value = ReportClass.ProgressPercentage
                        If ReportClass.Finished Then
                            ' Disposing the finished item also removes it from FlowLayoutPanel1,
                            ' so the basket shows only uploads still in progress.
                            UpItm.Dispose()
                        End If
                    End Sub)

                UpItm.L_name.Text = IO.Path.GetFileName(UpItm._LocalFilePath)
                MainForm.mdfr.Data.Folder(UpItm._UploadToPath).Upload(UpItm._LocalFilePath, MediafireSDK.utilitiez.UploadTypes.FilePath, _
                              IO.Path.GetFileName(UpItm._LocalFilePath), MediafireSDK.utilitiez.IfAlreadyExist.keep, report, _
                              UploadCancellationToken.Token)
                MainForm.L_status.Text = String.Format("File <{0}> Added to Uploaded Queue <{1}>", UpItm._LocalFilePath, UpItm._UploadToPath)
                FuncCore.Logging(LoggingTable.LoggingEnum.Upload, MainForm.L_status.Text, Nothing)
            End If
        Next
    End Sub
    Private Sub _UploadBasket_Load(ByVal sender As Object, e As System.EventArgs) Handles Me.Load

        Dim Dc As New DragControl With {.TargetControl = P_TITLE, .MaximiseOnDoubleClick = False}
        Dim Dc2 As New DragControl With {.TargetControl = L_apptitle, .MaximiseOnDoubleClick = False}
        B_SetDesFoldr.FlasherButtonStart()
        ' With "Default", the loop slides the form left one pixel per step until its final x is
        ' WorkingArea.Width - Width - 10, with its bottom on the working area's bottom; for a
        ' 1920x1040 area and a 300x400 form, it stops at (1610, 640).
        If ReadOnlySettings.opt.UploadBasketStartupPosition = "Default" Then
            Dim xx As Integer = Screen.PrimaryScreen.WorkingArea.Width
            Dim yy As Integer = Screen.PrimaryScreen.WorkingArea.Height - Me.Height
            Do Until xx = Screen.PrimaryScreen.WorkingArea.Width - Me.Width
                xx -= 1
                Me.Location = New Point(xx - 10, yy)
            Loop
        Else
            ' Any other value must be "x,y" such as "100,200", giving Location (100,200); a value
            ' without a comma or with non-numeric parts throws here.
            Dim Params() As String = ReadOnlySettings.opt.UploadBasketStartupPosition.Split(","c)
            Me.Location = New Point(CInt(Params(0)), CInt(Params(1)))
        End If
        Me.TopMost = True
        If Not String.IsNullOrEmpty(ReadOnlySettings.opt.UploadBasketFilesNotFinishedYet) Then
            ' Unlike dropped files, these paths are not checked with File.Exists before their
            ' upload starts.
            ReadOnlySettings.opt.UploadBasketFilesNotFinishedYet.Split(","c).ToList.ForEach(
                Sub(FilePath As String)

                    Dim UpItm As New UploadItem With {
                        ._LocalFilePath = FilePath,
                        ._UploadToPath = If(String.IsNullOrEmpty(ReadOnlySettings.opt.UploadBasketDestinationUpoadFolder), _
                          String.Empty, ReadOnlySettings.opt.UploadBasketDestinationUpoadFolder)}
                    FlowLayoutPanel1.Controls.Add(UpItm)

                    Dim report = New Progress(Of MediafireSDK.ReportStatus)(
                        Sub(ReportClass As MediafireSDK.ReportStatus)
                            UpItm.L_size.Text = String.Format("{0}/{1}", ISisFunctions.Bytes_To_KbMbGb.SetBytes(ReportClass.BytesTransferred), ISisFunctions.Bytes_To_KbMbGb.SetBytes(ReportClass.TotalBytes))
                            UpItm.ProgressBar1.Value = ReportClass.ProgressPercentage
                            If ReportClass.Finished Then
                                UpItm.Dispose()
                            End If
                        End Sub)

                    UpItm.L_name.Text = IO.Path.GetFileName(UpItm._LocalFilePath)
                    MainForm.mdfr.Data.Folder(UpItm._UploadToPath).Upload(UpItm._LocalFilePath, MediafireSDK.utilitiez.UploadTypes.FilePath, _
                      IO.Path.GetFileName(UpItm._LocalFilePath), MediafireSDK.utilitiez.IfAlreadyExist.keep, report, _
                      UploadCancellationToken.Token)
                    MainForm.L_status.Text = String.Format("File <{0}> Added to Uploaded Queue <{1}>", UpItm._LocalFilePath, UpItm._UploadToPath)
                    FuncCore.Logging(LoggingTable.LoggingEnum.Upload, MainForm.L_status.Text, Nothing)

                End Sub)
        End If
        ' The destination chosen before is kept, with or without unfinished files.
        Me.UploadToPath = ReadOnlySettings.opt.UploadBasketDestinationUpoadFolder
        ' An empty string here still stops the flasher; only Nothing leaves it flashing.
        If ReadOnlySettings.opt.UploadBasketDestinationUpoadFolder IsNot Nothing Then
            B_SetDesFoldr.FlasherButtonStop()
        End If

    End Sub

    Private Async Sub _UploadBasket_FormClosing(ByVal sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

#End Region

#Region " Base Button Form Actions "

    Private Sub Button_close_Click(sender As System.Object, e As System.EventArgs) Handles Button_close.Click
        ' Unchecks the main form's toggle so that it matches the closed basket.
        MainForm.B_UploadBasket.Checked = False
        Me.Close()
    End Sub

#End Region

    Private Sub B_SetDesFoldr_Click(sender As Object, e As EventArgs) Handles B_SetDesFoldr.Click

        Dim DlgFo As New _Folders
        If DlgFo.ShowDialog = DialogResult.OK Then
            ' The chosen folder applies only to files dropped after this; uploads already started
            ' keep their destination.
            Me.UploadToPath = DlgFo.TheSelectedNode
            B_SetDesFoldr.FlasherButtonStop()
        End If
        ' Clears focus from the button that opened the dialog.
        Me.ActiveControl = Nothing

    End Sub

    Private Sub B_clearBasket_Click(sender As Object, e As EventArgs) Handles B_clearBasket.Click
        'Kill all Task
        UploadCancellationToken.Cancel()
        ' A cancelled source stays cancelled, so without a new one every later upload would get a
        ' token that is already cancelled.
        UploadCancellationToken = New CancellationTokenSource
        ' ToList takes a snapshot, because disposing a control removes it from Controls, which
        ' would change the collection during enumeration.
        For Each QItm In FlowLayoutPanel1.Controls.Cast(Of Control).ToList
            QItm.Dispose()
        Next
    End Sub

    Private Sub _UploadBasket_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Cancels every upload still running, so none go on after the basket is closed.
        UploadCancellationToken.Cancel()
    End Sub
End Class
