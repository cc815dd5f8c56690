Namespace Global.com.sap.bi.et.common.BExTree
    ''' <summary>
    ''' A node of an NBExTableTree: its text is the hierarchy column, its key the TreeNode name,
    ''' and it holds one cell for each further column.
    ''' </summary>
    Public Class NBExTreeNode
        Inherits System.Windows.Forms.TreeNode
        Implements IBExTreeNode

        ''' <summary>
        ''' A column's value for this node; Items creates the cell on first access, so it never
        ''' returns Nothing.
        ''' </summary>
        Public Class Cell
            Public Property Text As String = ""
        End Class

        ''' <summary>
        ''' Cells by column name, compared case-sensitively by the dictionary's default string
        ''' comparer.
        ''' </summary>
        Private ReadOnly mCells As New Dictionary(Of String, Cell)

        Public Sub New(ByVal iText As String, ByVal iKey As String, ByVal ref As IBExTreeNode, ByVal iTree As NBExTableTree)
            MyBase.New(iText)
            ' The key becomes the TreeNode Name, which the tree's GetNodeByKey searches through
            ' Nodes.Find.
            Name = iKey
        End Sub

        Public ReadOnly Property Key() As String Implements IBExTreeNode.Key
            Get
                Return Name
            End Get
        End Property

        ''' <summary>
        ''' Private, so it is reached only through IBExTreeNode.Text; it reads and writes the
        ''' TreeNode's own Text.
        ''' </summary>
        Private Property NodeText() As String Implements IBExTreeNode.Text
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property Selected() As Boolean Implements IBExTreeNode.Selected
            Get
                Return IsSelected
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    ' Needs the node to be in a TreeView, because TreeView is Nothing until the
                    ' node is added.
                    TreeView.SelectedNode = Me
                ElseIf IsSelected Then
                    ' Clearing only when this node is the selected one leaves another node's
                    ' selection untouched.
                    TreeView.SelectedNode = Nothing
                End If
            End Set
        End Property

        Public Property Expanded() As Boolean Implements IBExTreeNode.Expanded
            Get
                Return IsExpanded
            End Get
            Set(ByVal value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Function Items(ByVal iColName As String) As Cell Implements IBExTreeNode.Items
            Dim lCell As Cell = Nothing
            If Not mCells.TryGetValue(iColName, lCell) Then
                lCell = New Cell
                mCells.Add(iColName, lCell)
            End If
            Return lCell
        End Function

        ''' <summary>
        ''' Private so that it does not clash with TreeNode.Remove, which it calls to take the node
        ''' out of its parent.
        ''' </summary>
        Private Sub RemoveNode() Implements IBExTreeNode.Remove
            Remove()
        End Sub
    End Class
End Namespace
