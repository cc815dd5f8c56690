Imports System.Reflection
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADBackend

Public Class MainWindowTests
   Implements IDisposable

   Private mMain As WADfrmMainWindow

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

   Public Sub Dispose() Implements IDisposable.Dispose
      If mMain Is Nothing Then Exit Sub
      For Each lWindow As WADfrmTemplateMDIWindow In mMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow)()
         lWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
         lWindow.Close()
      Next
      mMain.Dispose()
   End Sub

   Private ReadOnly Property StartPage() As WADfrmMDIInitialSelection
      Get
         Return mMain.MdiChildren.OfType(Of WADfrmMDIInitialSelection).Single
      End Get
   End Property

   Private Function TemplateWindows() As List(Of WADfrmTemplateMDIWindow)
      Application.DoEvents()
      Return mMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).ToList
   End Function

   ''' <summary>A template on the server (which records it in its history).</summary>
   Private Shared Sub ServerTemplate(ByVal iTechName As String, Optional ByVal iText As String = TemplateModelTests.Skeleton)
      Dim lTemplate As WebTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", "")
      lTemplate.SetXMLFromStringDirect(iText)
      Assert.True(WADBackendTemplateServices.SaveTemplate(lTemplate, iTechName, iTechName & " text", True))
      WADBackendTemplateServices.ReleaseLocks(lTemplate)
   End Sub

   ''' <summary>Clicks the link as the user does.</summary>
   Private Shared Sub ClickLink(ByVal iLink As LinkLabel)
      GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(iLink, {New LinkLabelLinkClickedEventArgs(iLink.Links(0))})
      Application.DoEvents()
   End Sub

   Private Function Link(ByVal iName As String) As LinkLabel
      Return AllControls(StartPage).OfType(Of LinkLabel).First(Function(l) l.Name = iName)
   End Function

   <Fact>
   Public Sub StartPageListsTheRecentTemplatesNewestFirstAndOpensThem()
      mMain = StartMainWindow()
      ServerTemplate("ZOLD")
      ServerTemplate("ZNEW")
      ' The server's history alone (the client's keeps the opens of other tests).
      com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Server")
      WADfrmMainWindow.RefreshInitialTemplateList()
      com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Mixed")
      Dim lRows As List(Of HistorySelectionLabel) = AllControls(StartPage).OfType(Of HistorySelectionLabel).OrderBy(Function(r) r.Top).ToList
      Assert.Equal({"ZNEW", "ZOLD"}, lRows.Select(Function(r) CType(r.Tag, com.sap.bi.et.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow).TECHNAME).ToArray)
      lRows(1).btnOpenTemplate.PerformClick()
      Assert.Equal("ZOLD", TemplateWindows.Single.MyTemplate.TechName)
   End Sub

   <Fact>
   Public Sub StartPageLinksCreateAndOpenTemplates()
      mMain = StartMainWindow()
      ServerTemplate("ZSALES")
      ClickLink(Link("linkNewBlank"))
      Assert.Single(TemplateWindows())
      Answer("OK")
      ClickLink(Link("linkNewWithDialog"))
      Assert.True(TemplateWindows.Last.MyTemplate.isPattern)
      Dim lFavourite As LinkLabel = AllControls(StartPage).OfType(Of LinkLabel).Last(Function(l) l.Text = "Chart Pattern")
      ClickLink(lFavourite)
      Assert.NotNull(TemplateWindows.Last.MyTemplate.XML.SelectSingleNode("//bi:pattern[@type='CHART_PATTERN']", BINamespaceManager.xmlnsmgr))
      Dim lOpen As New Timer With {.Interval = 200}
      AddHandler lOpen.Tick, Sub()
                                Dim lDialog As WADdlgObjectOpenSave = Application.OpenForms.OfType(Of WADdlgObjectOpenSave).FirstOrDefault
                                If lDialog Is Nothing Then Exit Sub
                                lOpen.Stop()
                                lDialog.txtName.Text = "ZSALES"
                                lDialog.btnOK.PerformClick()
                             End Sub
      lOpen.Start()
      ClickLink(Link("linkOpenTemplate"))
      Assert.Equal("ZSALES", TemplateWindows.Last.MyTemplate.TechName)
      Assert.Equal(4, TemplateWindows.Count)
   End Sub

   <Fact>
   Public Sub TemplateWindowKeepsEditsAcrossTabsAndUndoGivesBackTabAndDocument()
      mMain = StartMainWindow()
      com.sap.bi.et.common.BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      WADTemplateController.CreateNewBlankTemplate()
      Dim lWindow As WADfrmTemplateMDIWindow = TemplateWindows.Single
      Assert.Equal(GlobalConst.ToolbarStatus.RTFONLY, lWindow.CurrentView)
      Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
      lEditor.Text = lEditor.Text.Replace("<body>", "<body><bi:data_provider name=""DP_9"" type=""QUERY_VIEW_DATA_PROVIDER""/>")
      lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
      Application.DoEvents()
      Assert.Equal(GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN, lWindow.CurrentView)
      Assert.NotNull(lWindow.MyTemplate.FindDataProvByName("DP_9"))
      Assert.Contains(lWindow.ctlTabularView.lsvMItems.Items.Cast(Of ListViewItem), Function(i) i.Text = "DP_9")
      Assert.Equal(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST, com.sap.bi.et.common.BExRegistryServices.RegistryGetInt("WAD", "MDIINITIALTAB", 0))
      mMain.mnuUndo.PerformClick()
      Assert.Equal(GlobalConst.ToolbarStatus.RTFONLY, lWindow.CurrentView)
      Assert.Null(lWindow.MyTemplate.FindDataProvByName("DP_9"))
      mMain.mnuRedo.PerformClick()
      Assert.Equal(GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN, lWindow.CurrentView)
      Assert.NotNull(lWindow.MyTemplate.FindDataProvByName("DP_9"))
   End Sub

End Class
