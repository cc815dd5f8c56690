Imports System.Xml

Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>The prefixes of the program's XPaths.</summary>
   Public Class BINamespaceManager

      ''' <summary>
      ''' In XPaths, a name written bi:... matches only elements or attributes in this namespace.
      ''' </summary>
      Public Const cBINamespace As String = "http://xml.sap.com/2005/01/bi/wad/bisp"

      ''' <summary>
      ''' One shared manager serves every XPath that uses the bi or tw prefix; it is built once,
      ''' when the class is first used.
      ''' </summary>
      Public Shared ReadOnly xmlnsmgr As XmlNamespaceManager = CreateManager()

      Private Shared Function CreateManager() As XmlNamespaceManager
         Dim lManager As New XmlNamespaceManager(New NameTable)
         lManager.AddNamespace("bi", cBINamespace)
         lManager.AddNamespace("tw", "http://xml.sap.com/2005/01/bi/wad/tw")
         Return lManager
      End Function

   End Class

End Namespace
