Imports System.Xml

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>The namespace prefixes a template's text may use without declaring them.</summary>
   Public Class WebNamespaces

      ''' <summary>
      ''' Made once when the type is first used; LoadXMLForcingNamespaces passes it as the parser
      ''' context, so template text may use bi: and jsp: without declaring them.
      ''' </summary>
      Public Shared ReadOnly Namespaces As XmlNamespaceManager = CreateManager()

      Private Shared Function CreateManager() As XmlNamespaceManager
         Dim lManager As New XmlNamespaceManager(New NameTable)
         lManager.AddNamespace("bi", wadconst.BINamespaceManager.cBINamespace)
         lManager.AddNamespace("jsp", "http://java.sun.com/JSP/Page")
         Return lManager
      End Function

   End Class

End Namespace
