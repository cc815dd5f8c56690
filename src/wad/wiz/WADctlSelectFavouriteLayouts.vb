Imports com.sap.bi.et.wad.pageobjects

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The favourite patterns as links on the start page; a click gives a new template from the pattern.</summary>
   Public Class WADctlSelectFavouriteLayouts

      Public Event SetMessage(ByVal iSender As Object, ByVal iArgs As CWControlEventArgs)
      Public Event LayoutChosen(ByVal iSender As Object, ByVal iTemplate As WebTemplate)

      ''' <summary>Shows a link per favourite pattern; returns how many there are.</summary>
      Public Function Initialize() As Integer
         pnlLayouts.Controls.Clear()
         For Each lLayout As Xml.XmlElement In WADPatterns.Layouts(True)
            Dim lLink As New com.sap.bi.et.wad.ui.Forms.LinkLabel With {.Text = lLayout.GetAttribute("CAPTION"), .Tag = lLayout, .Dock = DockStyle.Top, .Height = 20}
            AddHandler lLink.LinkClicked, Sub(s, e) RaiseEvent LayoutChosen(Me, WADPatterns.NewTemplate(CType(CType(s, Control).Tag, Xml.XmlElement)))
            AddHandler lLink.MouseEnter, Sub(s, e) RaiseEvent SetMessage(Me, New CWControlEventArgs(CType(CType(s, Control).Tag, Xml.XmlElement).GetAttribute("DESCRIPTION")))
            pnlLayouts.Controls.Add(lLink)
            lLink.BringToFront()
         Next
         Return pnlLayouts.Controls.Count
      End Function

   End Class

End Namespace
