' A thin subclass of NBExTableTree that re-exposes base members under other names or result types.
' ToSAPNode and GetTNodeByKey return the base lookups typed as XSAPC1TreeNode; with Option Strict
' Off this conversion happens at run time. NodesAddEx2 forwards every argument unchanged to
' NodesAddEx.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.trace
Imports com.sap.bi.et.common.TDebug
Imports com.sap.bi.et.common.BExTree


Public Class XSAPC1TreeSimple
    Inherits NBExTableTree
    Public Shared Function ToSAPNode(ByVal iNode As com.sap.bi.et.common.BExTree.IBExTreeNode) As XSAPC1TreeNode
        Return NBExTableTree.ToSAPNode(iNode)
    End Function
    Public Overloads Function GetTNodeByKey(ByVal iKey As String) As XSAPC1TreeNode
        Return MyBase.GetNodeByKey(iKey)
    End Function
    Public Function NodesAddEx2(ByVal iRoot As com.sap.bi.et.common.BExTree.IBExTreeNode, ByVal iAddType As com.sap.bi.et.common.BExTree.BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iObj As Object, ByVal iImgNr As Int32, ByVal iSelectedImgNr As Int32, ByVal iNodeType As com.sap.bi.et.common.BExTree.BExTreeConst.TreeNodeType) As com.sap.bi.et.common.BExTree.IBExTreeNode
        Return Me.NodesAddEx(iRoot, iAddType, iItemOpenKey, iObj, iImgNr, iSelectedImgNr, iNodeType)
    End Function
End Class
