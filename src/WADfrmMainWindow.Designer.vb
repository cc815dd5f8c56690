<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WADfrmMainWindow
   Inherits com.sap.bi.et.wad.ui.Forms.Form

   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then components.Dispose()
      MyBase.Dispose(disposing)
   End Sub

   Private components As System.ComponentModel.IContainer

   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.mnuFile = New System.Windows.Forms.MenuItem()
      Me.mnuNew = New System.Windows.Forms.MenuItem()
      Me.mnuNewBlank = New System.Windows.Forms.MenuItem()
      Me.mnuOpen = New System.Windows.Forms.MenuItem()
      Me.mnuSave = New System.Windows.Forms.MenuItem()
      Me.mnuSaveAs = New System.Windows.Forms.MenuItem()
      Me.mnuClose = New System.Windows.Forms.MenuItem()
      Me.mnuDelete = New System.Windows.Forms.MenuItem()
      Me.mnuSeparator1 = New System.Windows.Forms.MenuItem()
      Me.mnuImport = New System.Windows.Forms.MenuItem()
      Me.mnuExport = New System.Windows.Forms.MenuItem()
      Me.mnuUpload = New System.Windows.Forms.MenuItem()
      Me.mnuDownload = New System.Windows.Forms.MenuItem()
      Me.mnuConvert35 = New System.Windows.Forms.MenuItem()
      Me.mnuRecentSeparator = New System.Windows.Forms.MenuItem()
      Me.mnuExitSeparator = New System.Windows.Forms.MenuItem()
      Me.mnuExit = New System.Windows.Forms.MenuItem()
      Me.mnuEdit = New System.Windows.Forms.MenuItem()
      Me.mnuUndo = New System.Windows.Forms.MenuItem()
      Me.mnuRedo = New System.Windows.Forms.MenuItem()
      Me.mnuSeparator2 = New System.Windows.Forms.MenuItem()
      Me.mnuCut = New System.Windows.Forms.MenuItem()
      Me.mnuCopy = New System.Windows.Forms.MenuItem()
      Me.mnuPaste = New System.Windows.Forms.MenuItem()
      Me.mnuEditDelete = New System.Windows.Forms.MenuItem()
      Me.mnuView = New System.Windows.Forms.MenuItem()
      Me.mnuViewItems = New System.Windows.Forms.MenuItem()
      Me.mnuViewProperties = New System.Windows.Forms.MenuItem()
      Me.mnuViewErrors = New System.Windows.Forms.MenuItem()
      Me.mnuViewReusable = New System.Windows.Forms.MenuItem()
      Me.mnuTemplate = New System.Windows.Forms.MenuItem()
      Me.mnuExecute = New System.Windows.Forms.MenuItem()
      Me.mnuCopyURL = New System.Windows.Forms.MenuItem()
      Me.mnuPreview = New System.Windows.Forms.MenuItem()
      Me.mnuValidate = New System.Windows.Forms.MenuItem()
      Me.mnuDocumentation = New System.Windows.Forms.MenuItem()
      Me.mnuSeparator3 = New System.Windows.Forms.MenuItem()
      Me.mnuPublish = New System.Windows.Forms.MenuItem()
      Me.mnuPublishRole = New System.Windows.Forms.MenuItem()
      Me.mnuPublishPortal = New System.Windows.Forms.MenuItem()
      Me.mnuPublishPCD = New System.Windows.Forms.MenuItem()
      Me.mnuBroadcaster = New System.Windows.Forms.MenuItem()
      Me.mnuTools = New System.Windows.Forms.MenuItem()
      Me.mnuSettings = New System.Windows.Forms.MenuItem()
      Me.mnuWindow = New System.Windows.Forms.MenuItem()
      Me.mnuStartPage = New System.Windows.Forms.MenuItem()
      Me.mnuHelpTop = New System.Windows.Forms.MenuItem()
      Me.mnuHelp = New System.Windows.Forms.MenuItem()
      Me.pnlLeft = New System.Windows.Forms.Panel()
      Me.pnlItems = New System.Windows.Forms.Panel()
      Me.splLeft = New System.Windows.Forms.Splitter()
      Me.pnlReusable = New System.Windows.Forms.Panel()
      Me.splLeftMain = New System.Windows.Forms.Splitter()
      Me.pnlProperties = New System.Windows.Forms.Panel()
      Me.splRight = New System.Windows.Forms.Splitter()
      Me.pnlErrors = New System.Windows.Forms.Panel()
      Me.splBottom = New System.Windows.Forms.Splitter()
      Me.ctlItems = New WADpnlItemPane()
      Me.ctlReusable = New WADpnlReusableWebItemPane()
      Me.ctlProperties = WADpnlItemPropertiesPane.DefInstance
      Me.ctlErrors = WADpnlErrorsPane.DefInstance
      Me.sbrMain = New System.Windows.Forms.StatusBar()
      Me.ColorDialog = New System.Windows.Forms.ColorDialog()
      Me.mnuMain = New System.Windows.Forms.MainMenu()
      Me.SuspendLayout()
      Me.mnuFile.Text = "&File"
      Me.mnuFile.Tag = "M01"
      Me.mnuNew.Text = "&New Web Template with Pattern Wizard..."
      Me.mnuNew.Tag = "M02"
      Me.mnuNewBlank.Text = "New &Blank Web Template"
      Me.mnuNewBlank.Tag = "M03"
      Me.mnuOpen.Text = "&Open..."
      Me.mnuOpen.Tag = "M04"
      Me.mnuOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
      Me.mnuSave.Text = "&Save"
      Me.mnuSave.Tag = "M05"
      Me.mnuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
      Me.mnuSaveAs.Text = "Save &As..."
      Me.mnuSaveAs.Tag = "M06"
      Me.mnuClose.Text = "&Close"
      Me.mnuClose.Tag = "M07"
      Me.mnuDelete.Text = "&Delete..."
      Me.mnuDelete.Tag = "M08"
      Me.mnuSeparator1.Text = "-"
      Me.mnuImport.Text = "&Import from File..."
      Me.mnuImport.Tag = "M09"
      Me.mnuExport.Text = "&Export to File..."
      Me.mnuExport.Tag = "M10"
      Me.mnuUpload.Text = "&Upload HTML File..."
      Me.mnuUpload.Tag = "M11"
      Me.mnuDownload.Text = "Do&wnload to File..."
      Me.mnuDownload.Tag = "M12"
      Me.mnuConvert35.Text = "Con&vert 3.x Web Template..."
      Me.mnuConvert35.Tag = "M13"
      Me.mnuRecentSeparator.Text = "-"
      Me.mnuExitSeparator.Text = "-"
      Me.mnuExit.Text = "E&xit"
      Me.mnuExit.Tag = "M14"
      Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuNewBlank, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuClose, Me.mnuDelete, Me.mnuSeparator1, Me.mnuImport, Me.mnuExport, Me.mnuUpload, Me.mnuDownload, Me.mnuConvert35, Me.mnuRecentSeparator, Me.mnuExitSeparator, Me.mnuExit})
      Me.mnuEdit.Text = "&Edit"
      Me.mnuEdit.Tag = "M15"
      Me.mnuUndo.Text = "&Undo"
      Me.mnuUndo.Tag = "M16"
      Me.mnuRedo.Text = "&Redo"
      Me.mnuRedo.Tag = "M17"
      Me.mnuSeparator2.Text = "-"
      Me.mnuCut.Text = "Cu&t"
      Me.mnuCut.Tag = "M18"
      Me.mnuCopy.Text = "&Copy"
      Me.mnuCopy.Tag = "M19"
      Me.mnuPaste.Text = "&Paste"
      Me.mnuPaste.Tag = "M20"
      Me.mnuEditDelete.Text = "&Delete"
      Me.mnuEditDelete.Tag = "M21"
      Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUndo, Me.mnuRedo, Me.mnuSeparator2, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuEditDelete})
      Me.mnuView.Text = "&View"
      Me.mnuView.Tag = "M22"
      Me.mnuViewItems.Text = "&Web Items"
      Me.mnuViewItems.Tag = "M23"
      Me.mnuViewProperties.Text = "&Properties"
      Me.mnuViewProperties.Tag = "M24"
      Me.mnuViewErrors.Text = "&Errors and Warnings"
      Me.mnuViewErrors.Tag = "M25"
      Me.mnuViewReusable.Text = "&Reusable Web Items"
      Me.mnuViewReusable.Tag = "M26"
      Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewItems, Me.mnuViewProperties, Me.mnuViewErrors, Me.mnuViewReusable})
      Me.mnuTemplate.Text = "&Web Template"
      Me.mnuTemplate.Tag = "M27"
      Me.mnuExecute.Text = "E&xecute in Browser"
      Me.mnuExecute.Tag = "M28"
      Me.mnuCopyURL.Text = "&Copy URL"
      Me.mnuCopyURL.Tag = "M29"
      Me.mnuPreview.Text = "&Runtime Format Preview"
      Me.mnuPreview.Tag = "M30"
      Me.mnuValidate.Text = "&Validate"
      Me.mnuValidate.Tag = "M31"
      Me.mnuDocumentation.Text = "&Documentation"
      Me.mnuDocumentation.Tag = "M32"
      Me.mnuSeparator3.Text = "-"
      Me.mnuPublish.Text = "&Publish"
      Me.mnuPublish.Tag = "M33"
      Me.mnuPublishRole.Text = "Into &Role..."
      Me.mnuPublishRole.Tag = "M34"
      Me.mnuPublishPortal.Text = "Into &Portal..."
      Me.mnuPublishPortal.Tag = "M35"
      Me.mnuPublishPCD.Text = "Into Portal with the &Broadcaster..."
      Me.mnuPublishPCD.Tag = "M36"
      Me.mnuBroadcaster.Text = "B&roadcaster..."
      Me.mnuBroadcaster.Tag = "M37"
      Me.mnuPublish.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPublishRole, Me.mnuPublishPortal, Me.mnuPublishPCD, Me.mnuBroadcaster})
      Me.mnuTemplate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExecute, Me.mnuCopyURL, Me.mnuPreview, Me.mnuValidate, Me.mnuDocumentation, Me.mnuSeparator3, Me.mnuPublish})
      Me.mnuTools.Text = "&Tools"
      Me.mnuTools.Tag = "M38"
      Me.mnuSettings.Text = "&Settings..."
      Me.mnuSettings.Tag = "M39"
      Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSettings})
      Me.mnuWindow.Text = "&Window"
      Me.mnuWindow.Tag = "M41"
      Me.mnuStartPage.Text = "&Start Page"
      Me.mnuStartPage.Tag = "M42"
      Me.mnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStartPage})
      Me.mnuHelpTop.Text = "&Help"
      Me.mnuHelpTop.Tag = "M43"
      Me.mnuHelp.Text = "&Application Help"
      Me.mnuHelp.Tag = "M44"
      Me.mnuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
      Me.mnuHelpTop.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelp})
      Me.mnuWindow.MdiList = True
      Me.pnlLeft.Name = "pnlLeft"
      Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
      Me.pnlLeft.Width = 230
      Me.pnlItems.Name = "pnlItems"
      Me.pnlItems.Dock = System.Windows.Forms.DockStyle.Fill
      Me.splLeft.Name = "splLeft"
      Me.splLeft.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.splLeft.Height = 3
      Me.pnlReusable.Name = "pnlReusable"
      Me.pnlReusable.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlReusable.Height = 250
      Me.splLeftMain.Name = "splLeftMain"
      Me.splLeftMain.Dock = System.Windows.Forms.DockStyle.Left
      Me.splLeftMain.Width = 3
      Me.pnlProperties.Name = "pnlProperties"
      Me.pnlProperties.Dock = System.Windows.Forms.DockStyle.Right
      Me.pnlProperties.Width = 300
      Me.splRight.Name = "splRight"
      Me.splRight.Dock = System.Windows.Forms.DockStyle.Right
      Me.splRight.Width = 3
      Me.pnlErrors.Name = "pnlErrors"
      Me.pnlErrors.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlErrors.Height = 150
      Me.splBottom.Name = "splBottom"
      Me.splBottom.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.splBottom.Height = 3
      Me.ctlItems.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlItems.Controls.Add(Me.ctlItems)
      Me.ctlReusable.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlReusable.Controls.Add(Me.ctlReusable)
      Me.ctlProperties.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlProperties.Controls.Add(Me.ctlProperties)
      Me.ctlErrors.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlErrors.Controls.Add(Me.ctlErrors)
      Me.pnlLeft.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlItems, Me.splLeft, Me.pnlReusable})
      Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTemplate, Me.mnuTools, Me.mnuWindow, Me.mnuHelpTop})
      '
      'sbrMain
      '
      Me.sbrMain.Name = "sbrMain"
      Me.sbrMain.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.sbrMain.Height = 22
      '
      'WADfrmMainWindow
      '
      Me.ClientSize = New System.Drawing.Size(1024, 740)
      Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.splLeftMain, Me.splRight, Me.splBottom, Me.pnlLeft, Me.pnlProperties, Me.pnlErrors, Me.sbrMain})
      Me.IsMdiContainer = True
      Me.Menu = Me.mnuMain
      Me.Name = "WADfrmMainWindow"
      Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
      Me.ResumeLayout(False)
   End Sub

   Friend WithEvents sbrMain As System.Windows.Forms.StatusBar
   Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
   Friend ColorDialog As System.Windows.Forms.ColorDialog
   Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
   Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
   Friend WithEvents mnuNewBlank As System.Windows.Forms.MenuItem
   Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
   Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
   Friend WithEvents mnuSaveAs As System.Windows.Forms.MenuItem
   Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
   Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
   Friend WithEvents mnuSeparator1 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuImport As System.Windows.Forms.MenuItem
   Friend WithEvents mnuExport As System.Windows.Forms.MenuItem
   Friend WithEvents mnuUpload As System.Windows.Forms.MenuItem
   Friend WithEvents mnuDownload As System.Windows.Forms.MenuItem
   Friend WithEvents mnuConvert35 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuRecentSeparator As System.Windows.Forms.MenuItem
   Friend WithEvents mnuExitSeparator As System.Windows.Forms.MenuItem
   Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
   Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
   Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
   Friend WithEvents mnuRedo As System.Windows.Forms.MenuItem
   Friend WithEvents mnuSeparator2 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
   Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
   Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
   Friend WithEvents mnuEditDelete As System.Windows.Forms.MenuItem
   Friend WithEvents mnuView As System.Windows.Forms.MenuItem
   Friend WithEvents mnuViewItems As System.Windows.Forms.MenuItem
   Friend WithEvents mnuViewProperties As System.Windows.Forms.MenuItem
   Friend WithEvents mnuViewErrors As System.Windows.Forms.MenuItem
   Friend WithEvents mnuViewReusable As System.Windows.Forms.MenuItem
   Friend WithEvents mnuTemplate As System.Windows.Forms.MenuItem
   Friend WithEvents mnuExecute As System.Windows.Forms.MenuItem
   Friend WithEvents mnuCopyURL As System.Windows.Forms.MenuItem
   Friend WithEvents mnuPreview As System.Windows.Forms.MenuItem
   Friend WithEvents mnuValidate As System.Windows.Forms.MenuItem
   Friend WithEvents mnuDocumentation As System.Windows.Forms.MenuItem
   Friend WithEvents mnuSeparator3 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuPublish As System.Windows.Forms.MenuItem
   Friend WithEvents mnuPublishRole As System.Windows.Forms.MenuItem
   Friend WithEvents mnuPublishPortal As System.Windows.Forms.MenuItem
   Friend WithEvents mnuPublishPCD As System.Windows.Forms.MenuItem
   Friend WithEvents mnuBroadcaster As System.Windows.Forms.MenuItem
   Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
   Friend WithEvents mnuSettings As System.Windows.Forms.MenuItem
   Friend WithEvents mnuWindow As System.Windows.Forms.MenuItem
   Friend WithEvents mnuStartPage As System.Windows.Forms.MenuItem
   Friend WithEvents mnuHelpTop As System.Windows.Forms.MenuItem
   Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
   Friend WithEvents pnlLeft As System.Windows.Forms.Panel
   Friend WithEvents pnlItems As System.Windows.Forms.Panel
   Friend WithEvents splLeft As System.Windows.Forms.Splitter
   Friend WithEvents pnlReusable As System.Windows.Forms.Panel
   Friend WithEvents splLeftMain As System.Windows.Forms.Splitter
   Friend WithEvents pnlProperties As System.Windows.Forms.Panel
   Friend WithEvents splRight As System.Windows.Forms.Splitter
   Friend WithEvents pnlErrors As System.Windows.Forms.Panel
   Friend WithEvents splBottom As System.Windows.Forms.Splitter
   Friend WithEvents ctlItems As WADpnlItemPane
   Friend WithEvents ctlReusable As WADpnlReusableWebItemPane
   Friend WithEvents ctlProperties As WADpnlItemPropertiesPane
   Friend WithEvents ctlErrors As WADpnlErrorsPane

End Class
