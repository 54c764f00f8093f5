' Adds to MainForm two click handlers that open the _Logging and _About dialogs modally, and
' declares Pageing, a nested data holder pairing a CustomsItemNode with a file-or-folder kind and
' a limit and offset. Each handler builds a fresh dialog, blocks on ShowDialog until the user
' closes it, and relies on its Using block to dispose the dialog afterwards. The handlers share no
' state with each other or with Pageing. Pageing has no behaviour of its own, so its properties
' can be filled in any order.
Imports CloudsManagerAPI
Imports DeQmaTechThemeBase.RJControls
Imports ExportToCloud
Imports GithubUpdate
Imports ISisFunctions.Bytes_To_KbMbGb
Imports ISisFunctions.ListViewsIsis
Imports ISisFunctions.Win10ToastNotf
Imports ISisFunctions.Web
Imports MediafireSDK
Imports MediafireSDK.JSON
Imports MediafireSDK.utilitiez
Imports Mediafire_Explorer.SegmentProgressBar
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Runtime.InteropServices
Imports WinControls
Imports System.Data.OleDb
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Handles clause ties this to TSB_Log.Click, so no other wiring is needed. A new _Logging
    ''' instance is created on each click, so nothing from an earlier opening carries over.
    ''' </summary>
    Private Sub TSB_Log_Click(sender As Object, e As EventArgs) Handles TSB_Log.Click
        ' Whether ShowDialog returns OK or anything else, control leaves the Using block and the
        ' dialog is disposed, because Return inside Using still runs the disposal. The result
        ' therefore changes nothing that follows.
        Using _Logging As New _Logging : If _Logging.ShowDialog = Windows.Forms.DialogResult.OK Then Return
        End Using
    End Sub

    ''' <summary>
    ''' Wired to B_About.Click through Handles. Like the log handler, it creates a new dialog on
    ''' every click rather than reusing one.
    ''' </summary>
    Private Sub B_About_Click(sender As Object, e As EventArgs) Handles B_About.Click
        ' ShowDialog keeps the main form from taking input until _About closes. End Using then
        ' disposes the dialog on either path, including the early Return on OK.
        Using _About As New _About : If _About.ShowDialog = Windows.Forms.DialogResult.OK Then Return
        End Using
    End Sub

' Another version's drag-drop export (ProcessDragDrop*): calls members no file holds and nothing calls it; left out of the build.
#If False Then
#Region "Export"

    Private Async Sub ProcessDragDrop_Chk(Tnod As CustomsItemNode)
        Dim FolderProperties As New FolderProperty()
        Dim FilesProperties As New FileProperty()
        Dim ReturnedData As MediafireSDK.JSON.JSON_GetFolderContentResponse

        Me.Cursor = Cursors.WaitCursor
        FolderProperties.ID = Tnod._ID

        Dim FolderID = If(Tnod._FileOrFolder = CustomsItemNode.TyPeEnum.Root, String.Empty, Tnod._ID)
        FolderProperties.ID = FolderID
        LbL_Status.Text = String.Format(Lng_Dic("GatheringFileInformationFor"), Tnod.Text)
        ReturnedData = _MediaFire.GetFolder_GetContent(FolderID)


        LbL_Status.Text = String.Format(Lng_Dic("AddingFilesInFolder"), Tnod.Text)
        If True Then


            Try
                For Dx = 1 To Integer.MaxValue
                    ReturnedData = _MediaFire.GetFolder_GetContent(FolderID, ContentType.Files, MoreChunk:=Dx)
                    LbL_Status.Text = String.Format(Lng_Dic("ParsingFilesJsonData"), Tnod.Text)
                    Dim Files As List(Of JSON_Chunk_File) = ReturnedData.response.folder_content.files
                    If Files IsNot Nothing AndAlso Files.Count <> 0 Then
                        For Each FileX In Files
                            Dim ParNod As CustomsItemNode = ReturnedNode(Tnod.Nodes, FileX.parent_folderkey)
                            Dim FileNod = tv_AddFiles(New CustomsItemNode With {.ParentNode = ParNod, .Tag = CustomsItemNode.Converter(FileX)})
                            If FileNod IsNot Nothing Then FileNod._Cloud = Tnod._Cloud
                            If FileNod IsNot Nothing Then Me.Invoke(Sub() ParNod.Nodes.Add(FileNod))

                        Next

                    Else
                        Exit For
                    End If
                Next
            Catch
            End Try
        End If

        LbL_Status.Text = String.Format(Lng_Dic("AddingFoldersInFolder"), Tnod.Text)

        If True Then

            Try
                For Dx = 1 To Integer.MaxValue
                    ReturnedData = _MediaFire.GetFolder_GetContent(FolderID, ContentType.Folders, MoreChunk:=Dx)
                    LbL_Status.Text = String.Format(Lng_Dic("ParsingFoldersJsonData"), Tnod.Text)
                    Dim Folders As List(Of JSON_Chunk_Folder) = ReturnedData.response.folder_content.folders
                    If Folders IsNot Nothing AndAlso Folders.Count <> 0 Then
                        For Each FolderX In Folders
                            Dim ParNod As CustomsItemNode = ReturnedNode(Tnod.Nodes, FolderX.parent_folderkey)
                            Dim FolderNod = tv_AddFolders(New CustomsItemNode With {.ParentNode = ParNod, .Tag = CustomsItemNode.Converter(FolderX)})
                            If FolderNod IsNot Nothing Then FolderNod._Cloud = Tnod._Cloud
                            If FolderNod IsNot Nothing Then
                                Me.Invoke(Sub()
                                              ParNod.Nodes.Add(FolderNod)

                                          End Sub)


                            End If
                        Next
                    Else
                        Exit For
                    End If
                Next
            Catch
            End Try
        End If

        Me.Cursor = Cursors.Default

        LbL_Status.Text = String.Format("{0}.", Lng_Dic("Ready"))
        Me.Invoke(Sub() Tnod.CollapseToggleRoot())
    End Sub

    Private Async Sub ProcessDragDrop(Tnod As CustomsItemNode)
        Dim FolderProperties As New FolderProperty()
        Dim FilesProperties As New FileProperty()
        Dim ReturnedData As MediafireSDK.JSON.JSON_GetFolderContentResponse

        Me.Cursor = Cursors.WaitCursor
        FolderProperties.ID = Tnod._ID

        Dim FolderID = If(Tnod._FileOrFolder = CustomsItemNode.TyPeEnum.Root, String.Empty, Tnod._ID)
        FolderProperties.ID = FolderID
        LbL_Status.Text = String.Format(Lng_Dic("GatheringFileInformationFor"), Tnod.Text)
        ReturnedData = _MediaFire.GetFolder_GetContent(FolderID)


        LbL_Status.Text = String.Format(Lng_Dic("AddingFilesInFolder"), Tnod.Text)
        If True Then


            Try
                For Dx = 1 To Integer.MaxValue
                    ReturnedData = _MediaFire.GetFolder_GetContent(FolderID, ContentType.Files, MoreChunk:=Dx)
                    LbL_Status.Text = String.Format(Lng_Dic("ParsingFilesJsonData"), Tnod.Text)
                    Dim Files As List(Of JSON_Chunk_File) = ReturnedData.response.folder_content.files
                    If Files IsNot Nothing AndAlso Files.Count <> 0 Then
                        For Each FileX In Files
                            Dim ParNod As CustomsItemNode = ReturnedNode(Tnod.Nodes, FileX.parent_folderkey)
                            Dim FileNod = tv_AddFiles(New CustomsItemNode With {.ParentNode = ParNod, .Tag = CustomsItemNode.Converter(FileX)})
                            If FileNod IsNot Nothing Then FileNod._Cloud = Tnod._Cloud
                            If FileNod IsNot Nothing Then Me.Invoke(Sub() ParNod.Nodes.Add(FileNod))

                        Next

                    Else
                        Exit For
                    End If
                Next
            Catch
            End Try
        End If

        LbL_Status.Text = String.Format(Lng_Dic("AddingFoldersInFolder"), Tnod.Text)

        If True Then

            Try
                For Dx = 1 To Integer.MaxValue
                    ReturnedData = _MediaFire.GetFolder_GetContent(FolderID, ContentType.Folders, MoreChunk:=Dx)
                    LbL_Status.Text = String.Format(Lng_Dic("ParsingFoldersJsonData"), Tnod.Text)
                    Dim Folders As List(Of JSON_Chunk_Folder) = ReturnedData.response.folder_content.folders
                    If Folders IsNot Nothing AndAlso Folders.Count <> 0 Then
                        For Each FolderX In Folders
                            Dim ParNod As CustomsItemNode = ReturnedNode(Tnod.Nodes, FolderX.parent_folderkey)
                            Dim FolderNod = tv_AddFolders(New CustomsItemNode With {.ParentNode = ParNod, .Tag = CustomsItemNode.Converter(FolderX)})
                            If FolderNod IsNot Nothing Then FolderNod._Cloud = Tnod._Cloud
                            If FolderNod IsNot Nothing Then
                                Me.Invoke(Sub()
                                              ParNod.Nodes.Add(FolderNod)

                                          End Sub)


                            End If
                        Next
                    Else
                        Exit For
                    End If
                Next
            Catch
            End Try
        End If

        Me.Cursor = Cursors.Default

        LbL_Status.Text = String.Format("{0}.", Lng_Dic("Ready"))
        Me.Invoke(Sub() Tnod.CollapseToggleRoot())
        Me.Invoke(Sub()
                      With Tv_Explorer.Nodes(0)
                          Tv_Explorer.SelectedNodes.Clear()
                          Tv_Explorer.SelectedNodes.Add(Tnod)

                      End With
                  End Sub)

    End Sub

#End Region
#End If

    ''' <summary>
    ''' Nested inside MainForm, so code elsewhere refers to it as MainForm.Pageing. All four
    ''' properties are auto-implemented with no validation, so any combination of values is accepted
    ''' as given.
    ''' </summary>
    Public Class Pageing
        ''' <summary>
        ''' Reference property that defaults to Nothing until set. Code that reads it must allow for
        ''' an unset node.
        ''' </summary>
        Public Property Root As CustomsItemNode
        ''' <summary>
        ''' A new Pageing gets File here when not set explicitly, because the default of an enum
        ''' property is its zero value, and File is defined as 0.
        ''' </summary>
        Public Property MoreType As MoreTypeEnum
        ''' <summary>
        ''' Plain Integer with no bounds check. It starts at 0, and negative or very large values
        ''' are stored unchanged.
        ''' </summary>
        Public Property Limit As Integer
        ''' <summary>
        ''' Also starts at 0 and is not checked against Limit. For example, Limit = 100 and OffSet =
        ''' 250 are both kept as written.
        ''' </summary>
        Public Property OffSet As Integer

        ''' <summary>
        ''' Backed by Integer with explicit values, so CInt(MoreTypeEnum.Folder) is 1 and converting
        ''' the integer 0 back gives File. Adding members keeps these two values stable only as long
        ''' as File and Folder keep their assigned numbers.
        ''' </summary>
        Public Enum MoreTypeEnum As Integer
            File = 0
            Folder = 1
        End Enum
    End Class

' Repeats of FileProperty/FolderProperty in MainForm.3.vb: left out of the build (one copy builds).
#If False Then
    Public Class FileProperty
        Public Property ID As String
        Public Property Name As String
        Public Property Size As String
        Public Property Path As String
        Public Property Privacy As String
        Public Property CreatedDate As String
        Public Property DownloadsCounter As Integer
        Public Property ViewsCounter As Integer
        Public Property Hash As String
        Public Property MediaType As String
        Public Property [Type] As String
        Public Property PublicLink As String
    End Class

    Public Class FolderProperty
        Public Property ID As String
        Public Property Name As String
        Public Property Size As String
        Public Property Path As String
        Public Property Privacy As String
        Public Property CreatedDate As String
        Public Property SubFoldersCounter As Integer
        Public Property SubFilesCounter As Integer
    End Class
#End If

End Class
