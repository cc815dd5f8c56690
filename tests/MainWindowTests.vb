Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

Public Class MainWindowTests

   ''' <summary>The program as its start leaves it: settings, logon, start-up checks and the main window shown.</summary>
   Friend Shared Function StartMainWindow(ParamArray iSettings() As String) As WADfrmMainWindow
      NewServer(iSettings)
      WADExtendedSettings.InitSettings()
      WADMainModule.Init()
      Dim lMain As New WADfrmMainWindow
      lMain.Show()
      Application.DoEvents()
      Return lMain
   End Function

   <Fact>
   Public Sub NewBlankTemplateOpensItsWindow()
      Dim lMain As WADfrmMainWindow = StartMainWindow()
      Try
         WADTemplateController.CreateNewBlankTemplate()
         Application.DoEvents()
         Dim lWindow As WADfrmTemplateMDIWindow = lMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).Single
         Assert.Same(WebTemplateFactory.CurTemplate, lWindow.MyTemplate)
         Assert.False(lWindow.MyTemplate.IsModified)
         Assert.NotNull(lWindow.MyTemplate.XML.SelectSingleNode("//bi:item[@type='TEMPLATE_PARAMETERS']", BINamespaceManager.xmlnsmgr))
      Finally
         lMain.Dispose()
      End Try
   End Sub

End Class
