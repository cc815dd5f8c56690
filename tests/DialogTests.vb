Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz
Imports com.sap.bi.et.wad.prop3
Imports OpenSave = com.sap.bi.et.wad.WADBackend.WADdlgObjectOpenSave

Public Class DialogTests
   Implements IDisposable

   Private mFailure As Exception
   Private ReadOnly mTimers As New List(Of Windows.Forms.Timer)

   Public Sub New()
      NewServer()
   End Sub

   ''' <summary>A failure seen inside a dialog fails the test.</summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      mTimers.ForEach(Sub(t) t.Dispose())
      If mFailure IsNot Nothing Then Throw New Exception("In a dialog", mFailure)
   End Sub

   ''' <summary>When a visible form of the type opens, acts on it as a user would; a failure closes it.</summary>
   Private Sub OnDialog(Of T As Form)(ByVal iAct As Action(Of T))
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      mTimers.Add(lTimer)
      AddHandler lTimer.Tick,
         Sub()
            Dim lForm As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
            If lForm Is Nothing Then Exit Sub
            lTimer.Stop()
            Try
               iAct(lForm)
            Catch ex As Exception
               mFailure = If(mFailure, ex)
               lForm.Close()
            End Try
         End Sub
      lTimer.Start()
   End Sub

   ''' <summary>Picks the object from the server's open dialog (the next one that opens).</summary>
   Private Sub PickFromServer(ByVal iTechName As String)
      OnDialog(Of OpenSave)(
         Sub(d)
            AllControls(d).OfType(Of ListView).Single.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = iTechName).Selected = True
            d.btnOK.PerformClick()
         End Sub)
   End Sub

   <Fact>
   Public Sub NewDataProviderGetsANameTypeAndAQueryFromTheServer()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      OnDialog(Of WADdlgMaintainDP)(
         Sub(d)
            Assert.Equal("DP_2", d.txtDPName.Text)
            d.rbtQuery.PerformClick()
            PickFromServer("ZQ_SALES")
            d.btnOpenBWQuery.PerformClick()
            Assert.Equal("ZQ_SALES", d.txtQueryName.Text)
            d.btnOK.PerformClick()
         End Sub)
      Dim lNew As XmlElement = WADdlgMaintainDP.CreateDP(lTemplate, WADdlgMaintainDP.EnumFrmMaintainDPMode.Create)
      Assert.Same(lNew, lTemplate.FindDataProvByName("DP_2").pNode)
      Assert.Equal("QUERY_VIEW_DATA_PROVIDER", lNew.GetAttribute("type"))
      Assert.Equal("ZQ_SALES", WADsBIXDoc.GetParamValue(lNew, "QUERY"))

      Answer("Cancel")
      Assert.Null(WADdlgMaintainDP.CreateDP(lTemplate, WADdlgMaintainDP.EnumFrmMaintainDPMode.Create))
      Assert.Null(lTemplate.FindDataProvByName("DP_3"))
   End Sub

   <Fact>
   Public Sub MaintainedDataProviderRefusesBadNamesAndIsRestoredOrDeleted()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      Dim lDP As XmlElement = lTemplate.FindDataProvByName("DP_1").pNode
      Dim lBefore As String = lDP.OuterXml
      Dim lRefused As New List(Of Boolean)
      OnDialog(Of WADdlgMaintainDP)(
         Sub(d)
            Assert.Equal("Q1", d.txtQueryName.Text)
            For Each lName As String In {"1 BAD", "TABLE_1", "SALES"}
               d.txtDPName.Text = lName
               lRefused.Add(Not d.btnOK.Enabled)
            Next
            d.rbtView.PerformClick()
            PickFromServer("ZV_SALES")
            d.btnOpenBWView.PerformClick()
            Assert.Equal("ZV_SALES", d.txtViewName.Text)
            d.cmbDPType.SelectedIndex = 1
            Assert.True(d.grpDPProperties.Visible)
            d.btnCancel.PerformClick()
         End Sub)
      Assert.Equal(WADdlgMaintainDP.MaintainDPDialogResult.Cancel, WADdlgMaintainDP.MaintainDP(lDP, WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle))
      Assert.Equal({True, True, False}, lRefused)
      Assert.Equal(lBefore, lDP.OuterXml)

      OnDialog(Of WADdlgMaintainDP)(Sub(d) d.btnDelete.PerformClick())
      Answer("Yes")
      Assert.Equal(WADdlgMaintainDP.MaintainDPDialogResult.Deleted, WADdlgMaintainDP.MaintainDP(lDP, WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle))
      Assert.Null(lTemplate.FindDataProvByName("DP_1"))
   End Sub


   <Fact>
   Public Sub AssignmentComboSetsTheItemsDataProviderAndNewCreatesOne()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate(TemplateModelTests.Skeleton.Replace("<bi:item", "<bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_B""/><bi:item"))
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      Using lForm As New Form
         Dim lAssignment As New WADctlWADDPAssignmentComboNewButton
         lForm.Controls.Add(lAssignment)
         lForm.Show()
         lAssignment.ItemNode = lItem
         Dim lCombo As ComboBox = lAssignment.Controls.OfType(Of WADctlTSDDListBox).Single
         Assert.Equal({"DP_1", "DP_B"}, lCombo.Items.Cast(Of String))
         Assert.Equal("DP_1", lCombo.SelectedItem)
         lCombo.SelectedIndex = 1
         Assert.Equal("DP_B", WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF"))
         Assert.Equal("DP_B", lTemplate.getDefaultDataProvider())

         OnDialog(Of WADdlgMaintainDP)(Sub(d) d.btnOK.PerformClick())
         lAssignment.btnNew.PerformClick()
         Assert.Equal("DP_2", WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF"))
         lCombo = lAssignment.Controls.OfType(Of WADctlTSDDListBox).Single
         Assert.Equal("DP_2", lCombo.SelectedItem)
      End Using
   End Sub

End Class
