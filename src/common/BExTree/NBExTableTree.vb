Namespace Global.com.sap.bi.et.common.BExTree
    ''' <summary>
    ''' A tree with named columns on a TreeView. Each node is made by the NodeFactory and found by
    ''' its key; the column layout settings are kept for the tree's owner.
    ''' </summary>
    Public Class NBExTableTree
        Inherits System.Windows.Forms.TreeView
        Implements IBExTableTree

        Public Property NodeFactory As IBExTreeNodeFactory
        Public ReadOnly Property Columns As New List(Of String)
        Public Property BuildUpMode As BExTreeConst.BuildupMode
        Public Property SelectionMode As BExTreeConst.SelectionMode
        Public Property ExtendLastCol As Boolean
        Public Property HasHeader As Boolean
        Public Property WithHeader As Boolean
        Public Property HierarchyColumnIndex As Integer
        Public Property HierarchyColumnName As String
        Public Property HierarchyHeaderWidth As Integer
        Public Property ScreenUpdate As Boolean
        Public Property SetColNumber As Integer
        Public Property SortColName As String

        Public Property AllowEditing As Boolean
            Get
                Return LabelEdit
            End Get
            Set(ByVal value As Boolean)
                LabelEdit = value
            End Set
        End Property

        Public Shared Function ToSAPNode(ByVal iNode As IBExTreeNode) As NBExTreeNode
            Return CType(iNode, NBExTreeNode)
        End Function

        ''' <summary>Hides the selection while the tree hasn't the focus.</summary>
        Public Shadows Sub HideSelection()
            MyBase.HideSelection = True
        End Sub

        Public Function GetNodeByKey(ByVal iKey As String) As IBExTreeNode
            Dim lFound As System.Windows.Forms.TreeNode() = Nodes.Find(iKey, True)
            If lFound.Length = 0 Then Return Nothing
            Return CType(lFound(0), IBExTreeNode)
        End Function

        Public Function isKey(ByVal iKey As String) As Boolean
            Return GetNodeByKey(iKey) IsNot Nothing
        End Function

        ''' <summary>Removes all nodes; the columns stay.</summary>
        Public Sub ClearButHeader()
            Nodes.Clear()
        End Sub

        ''' <summary>
        ''' Adds a node with text iObj under iRoot (Nothing: at the top level), last or in text order.
        ''' </summary>
        Public Function NodesAddEx(ByVal iRoot As IBExTreeNode, ByVal iAddType As BExTreeConst.TreeAddType, ByVal iKey As String, ByVal iObj As Object, ByVal iImgNr As Int32, ByVal iSelectedImgNr As Int32, ByVal iNodeType As BExTreeConst.TreeNodeType) As IBExTreeNode
            Dim lText As String = CStr(iObj)
            Dim lNode As NBExTreeNode
            If NodeFactory Is Nothing Then
                lNode = New NBExTreeNode(lText, iKey, iRoot, Me)
            Else
                lNode = ToSAPNode(NodeFactory.NewNode(lText, iKey, iRoot, Me))
            End If
            lNode.ImageIndex = iImgNr
            lNode.SelectedImageIndex = iSelectedImgNr
            Dim lNodes As System.Windows.Forms.TreeNodeCollection = If(iRoot Is Nothing, Nodes, ToSAPNode(iRoot).Nodes)
            Dim lPos As Integer = lNodes.Count
            If iAddType = BExTreeConst.TreeAddType.NODE_SORT_TEXT Then
                lPos = 0
                Do While lPos < lNodes.Count AndAlso String.Compare(lNodes(lPos).Text, lText, StringComparison.CurrentCultureIgnoreCase) <= 0
                    lPos += 1
                Loop
            End If
            lNodes.Insert(lPos, lNode)
            Return lNode
        End Function
    End Class
End Namespace
