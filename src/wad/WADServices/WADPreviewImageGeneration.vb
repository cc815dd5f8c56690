Imports System.Drawing
Imports com.sap.bi.et.common

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>The pictures of the items in the Layout view: plain boxes of the items' sizes.</summary>
   Public Class WADPreviewImageGeneration

      Private Const cDefaultWidth As Integer = 100
      Private Const cDefaultHeight As Integer = 30

      ''' <summary>True for an element within the part of the page that an included template shows (marked withinTNT="X").</summary>
      Public Shared Function isWithinTnT(ByVal iElement As mshtml.IHTMLElement) As Boolean
         Dim lElement As mshtml.IHTMLElement = iElement
         Do While lElement IsNot Nothing
            If HTMLDOMServices.GetAttributeSafeString(lElement, "withinTNT", "") = "X" Then Return True
            lElement = lElement.parentElement
         Loop
         Return False
      End Function

      ''' <summary>The picture file of an item type at a size (a size of 0 takes the default).</summary>
      Public Shared Function LayoutImageFile(ByVal iType As String, ByVal iWidth As Integer, ByVal iHeight As Integer) As String
         Return BExFileServices.GetTempPathFN() & "MDITEM_" & System.Text.RegularExpressions.Regex.Replace(iType, "\W", "") & "_" &
                If(iWidth > 0, iWidth, cDefaultWidth) & "x" & If(iHeight > 0, iHeight, cDefaultHeight) & ".png"
      End Function

      ''' <summary>
      ''' Makes the picture file of the element's item (its osrc or src names the type as
      ''' "MDITEM/TYPE"): a box of its size (owidth, oheight), made anew with iRenew; with iShow it
      ''' becomes the element's src. False when the element names no type.
      ''' </summary>
      Public Shared Function MakeLayoutImage(ByVal iElement As mshtml.IHTMLElement, ByVal iRenew As Boolean, ByVal iShow As Boolean) As Boolean
         Dim lSource As String = HTMLDOMServices.GetAttributeSafeString(iElement, "osrc", HTMLDOMServices.GetAttributeSafeString(iElement, "src", ""))
         Dim lAt As Integer = lSource.IndexOf("MDITEM")
         If lAt < 0 Then Return False
         Dim lWidth As Integer = HTMLDOMServices.GetAttributeSafeInt(iElement, "owidth", 0)
         Dim lHeight As Integer = HTMLDOMServices.GetAttributeSafeInt(iElement, "oheight", 0)
         Dim lFile As String = LayoutImageFile(lSource.Substring(lAt + 6), lWidth, lHeight)
         If iRenew OrElse Not IO.File.Exists(lFile) Then
            Using lImage As New Bitmap(If(lWidth > 0, lWidth, cDefaultWidth), If(lHeight > 0, lHeight, cDefaultHeight)), lGraphics As Graphics = Graphics.FromImage(lImage)
               lGraphics.Clear(Color.WhiteSmoke)
               lGraphics.DrawRectangle(Pens.Gray, 0, 0, lImage.Width - 1, lImage.Height - 1)
               lImage.Save(lFile, Imaging.ImageFormat.Png)
            End Using
         End If
         If iShow Then iElement.setAttribute("src", "file://" & lFile)
         Return True
      End Function

   End Class

End Namespace
