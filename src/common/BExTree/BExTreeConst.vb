Namespace Global.com.sap.bi.et.common.BExTree
    Public Class BExTreeConst
        ''' <summary>
        ''' NodesAddEx puts a new node either at the end or before the first sibling whose text
        ''' sorts after it.
        ''' </summary>
        Public Enum TreeAddType
            NODE_LAST
            NODE_SORT_TEXT
        End Enum

        Public Enum TreeNodeType
            BLS_NODE
        End Enum

        Public Enum BuildupMode
            Complete
        End Enum

        Public Enum SelectionMode
            None
            SingleNode
        End Enum
    End Class
End Namespace
