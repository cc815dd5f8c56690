Imports System.Xml
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The patterns of Resources.DialogConfigNewXDoc, and new templates made from them.</summary>
   Friend Class WADPatterns

      ''' <summary>
      ''' Takes every tw:layoutnode at any depth, in document order; with iFavouritesOnly, only
      ''' those marked favourite='X'.
      ''' </summary>
      Friend Shared Function Layouts(ByVal iFavouritesOnly As Boolean) As List(Of XmlElement)
         Return Resources.DialogConfigNewXDoc.SelectNodes("//tw:layoutnode" & If(iFavouritesOnly, "[@favourite='X']", ""), BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
      End Function

      ''' <summary>A new template (not yet open) holding the pattern's template.</summary>
      Friend Shared Function NewTemplate(ByVal iLayout As XmlElement) As WebTemplate
         ' The caption becomes the template's name. Then the file named by the template attribute
         ' is resolved and loaded as the template's XML, and the template is marked as a pattern.
         Dim lTemplate As WebTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", iLayout.GetAttribute("CAPTION"))
         lTemplate.SetXMLFromStringDirect(IO.File.ReadAllText(common.BExFileServices.ResolveFilename(iLayout.GetAttribute("template"))))
         lTemplate.TemplateType = IWebTemplate.EnumTemplateType.PATTERN
         Return lTemplate
      End Function

   End Class

End Namespace
