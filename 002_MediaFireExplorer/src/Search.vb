' Mirrors the folder structure of a TreeListView into a TreeComboBox, leaving out file nodes.
' CopyTreeNodes walks the top-level nodes, and CopyChildren recurses depth-first. Each copy takes
' the node's text, its _ID as Tag and image 0. Each source node must be a CustomsItemNode, since
' For Each casts every one of them. A file's own children are skipped along with it.
Imports WinControls.ListView

Public Class Search
    Public Shared Sub CopyTreeNodes(treeview1 As TreeListView, treeview2 As TreeComboBox)
        For Each fromChild As CustomsItemNode In treeview1.Nodes
            If fromChild._FileOrFolder = CustomsItemNode.TyPeEnum.File Then
                Continue For
            Else
                Dim toChild As New ComboTreeNode() With {
                                .Text = fromChild.Text,
                                .Tag = fromChild._ID,
                                .ImageIndex = 0
                            }
                CopyChildren(toChild, fromChild) 'recursive copy
                ' The target isn't cleared first, so calling this twice appends a second copy of
                ' every folder.
                treeview2.Nodes.Add(toChild)
            End If

        Next
    End Sub

    Public Shared Sub CopyChildren(parent As ComboTreeNode, original As CustomsItemNode)
        For Each fromChild As CustomsItemNode In original.Nodes
            If fromChild._FileOrFolder = CustomsItemNode.TyPeEnum.File Then
                Continue For
            Else
                Dim toChild As New ComboTreeNode() With {
                                .Text = fromChild.Text,
                                .Tag = fromChild._ID,
                                .ImageIndex = 0
                            }
                ' Adding before or after filling gives the same tree; only the order of the two
                ' steps differs from CopyTreeNodes.
                parent.Nodes.Add(toChild)
                CopyChildren(toChild, fromChild)
            End If
        Next

    End Sub
End Class
