' Builds the top-level "Recycle Bin" node, which holds a Folders child and a Files child. The
' constructor styles the node, adds both children and attaches a context menu offering "Empty
' RecycleBin".
Imports DevComponents.AdvTree
Imports MediaFire_Explorer.MediafireSDK

Public Class RecycleBinTreeNode
    Inherits Node
    Dim context As New ContextMenuStrip With {
        .BackColor = Color.White
    }

    Public Sub New(Optional _NoFiles As Boolean = False)
        'set text to node
        Me.Text = "Recycle Bin"
        Me.Style = New DevComponents.DotNetBar.ElementStyle With {.Font = New Font("Segoe UI", 12), .TextColor = Color.FromArgb(0, 122, 204)}
        Me.Image = My.Resources.RecycleBin_24
        Me.CheckBoxVisible = False
        ' Folders is added before Files, so it shows first under the bin.
        Me.Nodes.Add(New RecycleBinFoldersTreeNode)
        Me.Nodes.Add(New RecycleBinFilesTreeNode)
        SetContextMenu()
        Me.ContextMenu = context
    End Sub
    Public Sub SetContextMenu()
        ' Appends a newly built item on each call. Calling it again after construction would
        ' duplicate the entry.
        context.Items.Add(ContextMenuItem_EmptyRecycleBin)
    End Sub
#Region "Context Menu Items"

    ''' <summary>
    ''' Returns a new item on each call with its own Click handler, using the same white and blue
    ''' styling as the node.
    ''' </summary>
    Public Function ContextMenuItem_EmptyRecycleBin() As ToolStripMenuItem
        Dim item_EmptyRecycleBin As New ToolStripMenuItem With {.Text = "Empty RecycleBin",
            .Image = My.Resources.EmptyRecycleBin_16,
            .BackColor = Color.White,
            .ForeColor = Color.FromArgb(0, 122, 204)
        }
        AddHandler item_EmptyRecycleBin.Click, Async Sub()
                                               End Sub
        Return item_EmptyRecycleBin
    End Function

#End Region

End Class
