Imports System.Xml
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>
   ''' The pattern wizard of a template window: step 1 names the Web template, then one step per
   ''' data provider chooses its query; Finish saves the template (Save As under a new name),
   ''' Cancel leaves the wizard.
   ''' </summary>
   Public Class WADctlEditViewTemplateWizard

      Public Event Wizard_Aborted(ByVal iSender As Object, ByVal iArgs As EventArgs)
      ''' <summary>
      ''' iSaveAs is False from Finish and True from Save As.
      ''' </summary>
      Public Event Wizard_Finished(ByVal iSender As Object, ByVal iArgs As EventArgs, ByVal iSaveAs As Boolean)

      Private mTemplate As WebTemplate
      ''' <summary>
      ''' Step 1 edits the template's description; a step n of 2 or more edits the query of
      ''' mDataProviders(n - 2). ShowStep keeps it between 1 and the number of data providers + 1.
      ''' </summary>
      Private mStep As Integer = 1
      ''' <summary>
      ''' The template's data providers in document order; together with the description step they
      ''' fix the number of steps.
      ''' </summary>
      Private mDataProviders As New List(Of XmlElement)

      Public WriteOnly Property MyTemplate() As WebTemplate
         Set(ByVal Value As WebTemplate)
            mTemplate = Value
         End Set
      End Property

      ''' <summary>
      ''' Any value may be set: ShowStep clamps it. For example, with two data providers, 5 becomes
      ''' step 3 and 0 becomes step 1.
      ''' </summary>
      Public WriteOnly Property CurrentStep() As Integer
         Set(ByVal Value As Integer)
            mStep = Value
            ShowStep()
         End Set
      End Property

      ''' <summary>
      ''' Must be called before the wizard is shown, because only this method collects the data
      ''' providers; setting MyTemplate alone neither collects them nor refreshes the step.
      ''' </summary>
      Public Sub InitControl(ByVal iTemplate As WebTemplate)
         mTemplate = iTemplate
         mDataProviders = iTemplate.XML.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
         btnBack.Text = WADR3Text.WADText("W01", "< Back")
         btnNext.Text = WADR3Text.WADText("W02", "Next >")
         btnFinish.Text = WADR3Text.WADText("W03", "Finish")
         btnSaveAs.Text = WADR3Text.WADText("W04", "Save As...")
         btnCancel.Text = WADR3Text.cCANCEL
         btnChoose.Text = WADR3Text.WADText("W05", "Choose Query...")
         ShowStep()
      End Sub

      Private Sub ShowStep()
         If mTemplate Is Nothing Then Exit Sub
         mStep = Math.Max(1, Math.Min(mStep, mDataProviders.Count + 1))
         Dim lFirst As Boolean = mStep = 1
         lblStep.Text = WADR3Text.WADText("W06", "Step &1 of &2", mStep, mDataProviders.Count + 1)
         If lFirst Then
            lblQuestion.Text = WADR3Text.WADText("W07", "Description of the Web template:")
            txtValue.Text = mTemplate.TxtLG
         Else
            ' Step 2 shows the first data provider (index 0).
            Dim lDP As XmlElement = mDataProviders(mStep - 2)
            lblQuestion.Text = WADR3Text.WADText("W08", "Query of data provider &1:", lDP.GetAttribute("name"))
            txtValue.Text = WADsBIXDoc.GetParamValue(lDP, "QUERY")
         End If
         ' A query is not typed in; it changes only through Choose Query.
         txtValue.ReadOnly = Not lFirst
         btnChoose.Visible = Not lFirst
         btnBack.Enabled = Not lFirst
         ' Next is enabled up to the last data provider's step; with no data providers there is
         ' only step 1, and Next stays disabled.
         btnNext.Enabled = mStep <= mDataProviders.Count
      End Sub

      Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtValue.TextChanged
         ' Writes back only on step 1, and only on a real change, so ShowStep filling the box with
         ' TxtLG does not write. The first element named title, in any namespace, gets the same
         ' text.
         If mTemplate IsNot Nothing AndAlso mStep = 1 AndAlso txtValue.Text <> mTemplate.TxtLG Then
            mTemplate.TxtLG = txtValue.Text
            Dim lTitle As XmlNode = mTemplate.XML.SelectSingleNode("//*[local-name()='title']")
            If lTitle IsNot Nothing Then lTitle.InnerText = txtValue.Text
         End If
      End Sub

      Private Sub btnChoose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChoose.Click
         Dim lTech As String = txtValue.Text, lText As String = ""
         ' The current query is passed to the dialog as its start value; if the dialog returns
         ' False, nothing changes.
         If Not WADBackend.WADOSDialogues.OpenSimpleObject(common.BExObjects.BExObjectType.Query, lTech, lText, FindForm()) Then Exit Sub
         ' Writes the chosen query into the QUERY parameter of this step's data provider and
         ' records its text. The later change of txtValue does not write to TxtLG, because this is
         ' not step 1.
         Dim lParam As XmlElement = WADsBIXDoc.CreateOverwriteParam(mDataProviders(mStep - 2), "QUERY", lTech, Nothing)
         lParam.SetAttribute("text", lText)
         txtValue.Text = lTech
      End Sub

      Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
         CurrentStep = mStep - 1
      End Sub

      Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
         CurrentStep = mStep + 1
      End Sub

      Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFinish.Click
         RaiseEvent Wizard_Finished(Me, EventArgs.Empty, False)
      End Sub

      Private Sub btnSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAs.Click
         RaiseEvent Wizard_Finished(Me, EventArgs.Empty, True)
      End Sub

      Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
         RaiseEvent Wizard_Aborted(Me, EventArgs.Empty)
      End Sub

   End Class

End Namespace
