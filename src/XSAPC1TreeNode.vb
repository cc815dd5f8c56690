' Defines a tree node subclass that carries three extra public strings. It also defines a factory
' implementing IBExTreeNodeFactory, so code that creates nodes through that interface gets this
' subclass.
Option Strict Off

Imports com.sap.bi.et.common.BExTree
'**********************************************************************************************************************
' Class:     XSAPC1TreeNode
'**********************************************************************************************************************
Public Class XSAPC1TreeNode
    Inherits NBExTreeNode
    ''' <summary>
    ''' These fields start as Nothing because the constructor never sets them, so callers fill them
    ''' in after construction.
    ''' </summary>
    Public Techname As String
    Public IID As String
    Public ObjType As String
    ''' <summary>
    ''' Passes every argument unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal iText As String, ByVal iKey As String, ByVal ref As IBExTreeNode, ByVal iTree As NBExTableTree)
        MyBase.New(iText, iKey, ref, iTree)

    End Sub

End Class


'**********************************************************************************************************************
' Class:     XSAPC1TreeNodeFactory
'**********************************************************************************************************************

Public Class XSAPC1TreeNodeFactory
    Implements IBExTreeNodeFactory

    Public Function NewNode(ByVal iText As String, ByVal iKey As String, ByVal ref As Object, ByVal iTree As IBExTableTree) As IBExTreeNode Implements IBExTreeNodeFactory.NewNode
        ' Because Option Strict is off, the Object ref is converted to IBExTreeNode at run time.
        ' The CType call throws if iTree is not an NBExTableTree.
        Return New XSAPC1TreeNode(iText, iKey, ref, CType(iTree, NBExTableTree))
    End Function

End Class
