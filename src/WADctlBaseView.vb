Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects

#Region "Module Definitions"

''' <summary>
''' Base for views bound to one WebTemplate; they refresh when a different template is set and
''' whenever the bound one raises TemplateChanged.
''' </summary>
Public MustInherit Class WADctlBaseView
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl
    Implements pageobjects.IWADctlView

    ''' <summary>
    ''' Being WithEvents, assigning this field moves the TemplateChanged subscription to the new
    ''' template.
    ''' </summary>
    Protected WithEvents oMyTemplate As WebTemplate

    Protected oInitialized As Boolean = False

    Protected oTemplateChangedEventCausedByMe As Boolean

    Public Sub New()
        ' Init is called by the applicationwindow therefore to intialize the view.

    End Sub

    '
    ' Summary:     Abstract function to be implemented for forced (all values in object set and updated) refresh of
    '              view
    '
    ' Arguments:   none
    '
    ' Returns:     none
    '
    Protected MustOverride Sub RefreshViewForced()

#Region "IWADctlView implementation"
#Region "Properties"
    '
    ' Summary:     Templateobject property whenever bound
    '
    ' Arguments:   none
    '
    ' Returns:     WebTemplate object
    '

    Public Property MyTemplate() As WebTemplate Implements IWADctlView.MyTemplate
        Get
            Return oMyTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            ' Only a different reference triggers OnTemplateSet; reassigning the same template
            ' does nothing. The field is set first, so overrides already see the new template;
            ' the previous template is passed as the argument.
            If Not Value Is oMyTemplate Then
                Dim oldTemplate As WebTemplate = oMyTemplate
                oMyTemplate = Value
                OnTemplateSet(oldTemplate)
            End If
            oMyTemplate = Value
        End Set
    End Property

#End Region
#Region "Methods"
    '
    ' Summary:     Method to initialize the view and set it to a stable valid state (mandatory and fallback data to be
    '              entered if missing or empty)
    '
    ' Arguments:   none
    '
    ' Returns:     none
    '
    Public Overridable Sub Init() Implements IWADctlView.Init
        ' Overrides must call the base method or oInitialized stays False.
        oInitialized = True
    End Sub

    ''' <summary>These views work on the template's document itself.</summary>
    Public ReadOnly Property WATR() As IWADAlternativeTemplateRepresentation Implements IWADctlView.WATR
        Get
            Return Nothing
        End Get
    End Property

#End Region
#End Region


#Region "Handlers"
    '
    ' Summary:     Change indiciation handler for infoproviders - template changed raised event, in case object was changed
    '              by a third party.
    '
    ' Arguments:   iWebTemplate (WebTemplate)
    '              iArgs(WebTemplate.TemplateChangedEventArgs)
    '
    ' Returns:     none
    '
    Protected Sub Template_Changed(ByVal iWebTemplate As WebTemplate, ByVal iArgs As WebTemplate.TemplateChangedEventArgs) _
        Handles oMyTemplate.TemplateChanged
        ' Only events from the currently bound template refresh the view, and not those the
        ' view raised itself.
        If iWebTemplate Is oMyTemplate And Not oTemplateChangedEventCausedByMe Then
            OnTemplateChanged()
        End If
    End Sub

#End Region
#Region "Events"
#Region "Raising"
    '
    ' Summary:     Raise according property to inform about change of template (added/ removed/ changed contents)
    '
    ' Arguments:   none
    '
    ' Returns:     none
    '
    Protected Overridable Sub OnTemplateChanged()
        RefreshView()
    End Sub
    '
    ' Summary:     Raise according property to inform about change of template (new object is being set/ referenced)
    '
    ' Arguments:   iOldTemplate (WebTemplate) - reference to old template
    '
    ' Returns:     none
    '
    Protected Overridable Sub OnTemplateSet(ByVal iOldTemplate As WebTemplate)
        RefreshView()
    End Sub
#End Region
#End Region
#Region "Private Auxiliary"
    '
    ' Summary:     Auxiliary function to call Refreshview Method with check for cursor and after error handling
    '              with check for selected object
    '
    ' Arguments:   none
    '
    ' Returns:     none
    '
    Protected Overridable Sub RefreshView()
        ' Both the set and the change paths end here, so overriding RefreshView intercepts every
        ' refresh.
        RefreshViewForced()
    End Sub

#End Region
#Region "Methods"
    Public Overridable Sub Close()

    End Sub


    ' ------------------------------------------------------------------------------------------------------------------
    ' Implementation of the help keys
    ' ------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' adds handler in any subclass of WADctlbaseview which in turn triggers F1Help
    ''' </summary>
    Private Sub me_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The help key opens one fixed help page for every subclass.
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            F1Help()
        End If
    End Sub

    Protected Sub F1Help()
        WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
    End Sub
#End Region


End Class

#End Region
