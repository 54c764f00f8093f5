''' <summary>
''' Shows a folder-only copy of the main form's item tree so that a folder can be picked from it. On
''' load, CopyTreeNodes walks the top-level items and CopyChildren recurses through their
''' descendants, building matching nodes that carry each item's ID in Tag. On closing, the selected
''' node's ID is stored in TheSelectedNode, where it can be read after the form closes.
''' </summary>
Public Class _Folders
    Property TheSelectedNode As String

    Public Sub CopyTreeNodes(treeview1 As WinControls.ListView.TreeListView, treeview2 As VistaTreeView)

        Dim parent As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode = Nothing

        For Each child As CustomsItemNode In treeview1.Nodes

            ' A skipped file item's subtree is never visited, so no folder beneath a file item is
            ' copied.
            If child._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Continue For

            Dim d_node As New DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode With {
                .Text = child.Text,
                .Tag = child._ID,
                .ImageIndex = 1
            }

            parent = d_node


            CopyChildren(parent, child)

            treeview2.Nodes.Add(parent)

        Next

        ' Only the last top-level folder added is toggled, and nothing is toggled when no folders
        ' exist.
        If parent IsNot Nothing Then parent.Toggle()

    End Sub

    Public Sub CopyChildren(ByVal parent As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode, ByVal original As CustomsItemNode)

        For Each child As CustomsItemNode In original.Nodes


            If child._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Continue For

            Dim d_node As New DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode With {
                .Text = child.Text,
                .Tag = child._ID,
                .ImageIndex = 1
            }

            parent.Nodes.Add(d_node)

            CopyChildren(d_node, child)
        Next
    End Sub

    Private Sub _Folders_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim z As New DragControl With {
                    .TargetControl = Me.P_TITLE,
                    .MaximiseOnDoubleClick = False
        }

        VistaTreeView1.ImageList = ReadOnlySettings.image_List

        CopyTreeNodes(MainForm.TreeListView1, VistaTreeView1)

    End Sub

    Private Sub _Folders_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' With no selection, TheSelectedNode keeps whatever value it held before.
        If VistaTreeView1.SelectedNode IsNot Nothing Then
            TheSelectedNode = CStr(VistaTreeView1.SelectedNode.Tag)
        End If
    End Sub
End Class
