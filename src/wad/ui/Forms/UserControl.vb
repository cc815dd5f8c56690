' Makes the Windows Forms user control available in this namespace, adding no members.
Namespace Global.com.sap.bi.et.wad.ui.Forms
    Public Class UserControl
        Inherits System.Windows.Forms.UserControl
    End Class
End Namespace
