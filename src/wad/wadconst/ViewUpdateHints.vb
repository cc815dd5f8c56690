Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>What a template window shows after UpdateView: a newly loaded template goes to the
   ''' view its kind asks for (as from the browser state), a converted one to the XHTML view.</summary>
   Public NotInheritable Class ViewUpdateHints
      Public Const NEWTMPLLOADED As Integer = GlobalConst.ToolbarStatus.BROWSER
      Public Const TMPLCONVERTED As Integer = -9
   End Class

End Namespace
