Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>A pane of the main window, shown and hidden by the user.</summary>
   Public Interface IWADPane
      ''' <summary>The pane is shown.</summary>
      Property UserVisible() As Boolean
      ''' <summary>The pane is about to be shown (set before it shows, so it fills itself).</summary>
      Property IntendedFutureVisibility() As Boolean
      Event IntendedVisibilityChanged(ByVal iNewValue As Boolean)
   End Interface

End Namespace
