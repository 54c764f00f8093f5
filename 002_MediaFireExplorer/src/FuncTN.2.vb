''' <summary>
''' Lazily walks an item tree depth-first, yielding each node before all of its descendants.
''' </summary>
Public Class FuncTN

  Public Shared Iterator Function AllNodes(ByVal col As ItemTreeViewlist) As IEnumerable
    Dim node As ItemTreeNode
    For i = 0 To col.Count - 1
      node = CType(col(i), ItemTreeNode)
      Yield node
      If node.Nodes.Count > 0 Then
        ' Each nesting level passes results up through its own iterator.
        For Each snode As ItemTreeNode In AllNodes(node.Nodes)
          Yield snode
        Next
      End If
    Next
  End Function

End Class
