Namespace Global.com.sap.bi.et.common.BExTree
    ''' <summary>
    ''' The tree as a node factory sees it.
    ''' </summary>
    Public Interface IBExTableTree
    End Interface
End Namespace
