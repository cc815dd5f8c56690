' A dialog form built on the program's own Form base; its load handler converts one image from the
' shared small image list into the window icon, so the icon is set each time the form loads.
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wiz
Imports com.sap.bi.et.common.appl

Public Class WADRenameItemForm
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    Public Function Run(ByVal iWebTemplate As WebTemplate, ByVal iText As String) As DialogResult
        Log.Debug.Fail("NIY")
    End Function
    Public Function Run(ByVal lTechname As String, ByVal iText As String) As DialogResult
        Log.Debug.Fail("NIY")
    End Function

    Private Sub WADRenameForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = common.BExSharedImageList.Image2Icon(common.BExSharedImageList.SmallImageList.Images(450))
    End Sub
End Class
