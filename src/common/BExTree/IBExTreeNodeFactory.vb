Namespace Global.com.sap.bi.et.common.BExTree
    ''' <summary>
    ''' Makes the nodes of a tree, so that a tree can hold nodes of its own class.
    ''' </summary>
    Public Interface IBExTreeNodeFactory
        Function NewNode(ByVal iText As String, ByVal iKey As String, ByVal ref As Object, ByVal iTree As IBExTableTree) As IBExTreeNode
    End Interface
End Namespace
