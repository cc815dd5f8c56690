Namespace Global.com.sap.bi.et.common.BExTree
    Public Interface IBExTreeNode
        ReadOnly Property Key() As String
        Property Text() As String
        Property Selected() As Boolean
        Property Expanded() As Boolean
        ''' <summary>The node's cell in the column of that name.</summary>
        Function Items(ByVal iColName As String) As NBExTreeNode.Cell
        Sub Remove()
    End Interface
End Namespace
