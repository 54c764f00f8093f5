' Walks the AdvTree node hierarchy below a DataTreeNode to find busy, checked or all item nodes,
' and maps a node to its remote ID. AllNodes provides the depth-first enumeration the other walks
' use.
Imports System.Windows.Forms
Imports DevComponents.AdvTree

Public Class FuncTN

    ''' <summary>
    ''' Returns False at the first item node whose progress bar value is not 0, and True for an
    ''' empty tree. It requires every node under DataRoot to be an ItemTreeNode hosting a
    ''' SegmentProgressBar in cell 3.
    ''' </summary>
    Public Shared Function NoTasks() As Boolean
        Dim seg_Progress As SegmentProgressBar
        For Each node As ItemTreeNode In AllNodes(MainForm.DataRoot.Nodes)
            Dim cell_Progress As Cell = node.Cells(3)
            seg_Progress = cell_Progress.HostedControl
            Dim Progress As Double = seg_Progress.Value
            If Not Progress.Equals(0) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Shared Function GetAllCheckedNodes(ByVal RootNode As DataTreeNode) As List(Of ItemTreeNode)
        Dim CheckedNodes As New List(Of ItemTreeNode)
        For Each node As ItemTreeNode In AllNodes(RootNode.Nodes)
            If node.Checked Then
                CheckedNodes.Add(node)
            End If
        Next
        Return CheckedNodes
    End Function

    Public Shared Function GetAllSubNodes(ByVal RootNode As DataTreeNode) As List(Of ItemTreeNode)
        Dim SubNodes As New List(Of ItemTreeNode)
        For Each node As ItemTreeNode In AllNodes(RootNode.Nodes)
            SubNodes.Add(node)
        Next
        Return SubNodes
    End Function

    ''' <summary>
    ''' Pre-order recursion: a node is yielded before its children, so for A(A1, A2) and B the order
    ''' is A, A1, A2, B.
    ''' </summary>
    Private Shared Iterator Function AllNodes(ByVal nodes As NodeCollection) As IEnumerable
        For Each node As Node In nodes
            Yield node
            For Each n As Node In AllNodes(node.Nodes)
                Yield n
            Next
        Next
    End Function

    Enum NodeType
        Drive
        File
        Folder
    End Enum

    ''' <summary>
    ''' The DataTreeNode maps to an empty string, a folder item to its FolderID, a file item to its
    ''' FileID, and any other node or kind to Nothing.
    ''' </summary>
    Public Shared Function GetID(ByVal nod As Node)
        If TypeOf nod Is DataTreeNode Then
            Return String.Empty
        ElseIf TypeOf nod Is ItemTreeNode Then
            If CType(nod, ItemTreeNode).Kind = FuncCore.KindEnum.Dir Then
                Return CType(nod, ItemTreeNode).DMeta.FolderID
            ElseIf CType(nod, ItemTreeNode).Kind = FuncCore.KindEnum.File Then
                Return CType(nod, ItemTreeNode).FMeta.FileID
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function


End Class
