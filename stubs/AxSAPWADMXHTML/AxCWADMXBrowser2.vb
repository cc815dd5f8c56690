' Stand-in for the HTML editing ActiveX control (no renderer can be had here). It carries the
' control's ProgID, so the program finds it installed; its version is the file version of
' stubs.dll (see stubs.vbproj).
Imports System.Runtime.InteropServices

Namespace com.sap.bi.et.wad.AxSAPWADMXHTML

   <ProgId("DHTMLEdit.DHTMLEdit")>
   Public Class AxCWADMXBrowser2
      Inherits Windows.Forms.Control
   End Class

End Namespace
