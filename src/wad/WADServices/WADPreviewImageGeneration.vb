Imports System.Drawing
Imports com.sap.bi.et.common

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>The pictures of the items in the Layout view: plain boxes of the items' sizes.</summary>
   Public Class WADPreviewImageGeneration

      ''' <summary>True for an element within the part of the page that an included template shows (marked withinTNT="X").</summary>
      Public Shared Function isWithinTnT(ByVal iElement As mshtml.IHTMLElement) As Boolean
         Dim lElement As mshtml.IHTMLElement = iElement
         Do While lElement IsNot Nothing
            If HTMLDOMServices.GetAttributeSafeString(lElement, "withinTNT", "") = "X" Then Return True
            lElement = lElement.parentElement
         Loop
         Return False
      End Function

      ''' <summary>
      ''' Makes the picture of the element's item (its osrc or src names the type as "MDITEM/TYPE"):
      ''' a box of its size (owidth, oheight) in a file per type and size, made anew with iRenew;
      ''' with iShow the file becomes the element's src. False when the element names no type.
      ''' </summary>
      Public Shared Function MakeLayoutImage(ByVal iElement As mshtml.IHTMLElement, ByVal iRenew As Boolean, ByVal iShow As Boolean) As Boolean
         Dim lSource As String = HTMLDOMServices.GetAttributeSafeString(iElement, "osrc", HTMLDOMServices.GetAttributeSafeString(iElement, "src", ""))
         Dim lAt As Integer = lSource.IndexOf("MDITEM")
         If lAt < 0 Then Return False
         Dim lType As String = System.Text.RegularExpressions.Regex.Replace(lSource.Substring(lAt + 6), "\W", "")
         Dim lWidth As Integer = HTMLDOMServices.GetAttributeSafeInt(iElement, "owidth", 0)
         Dim lHeight As Integer = HTMLDOMServices.GetAttributeSafeInt(iElement, "oheight", 0)
         If lWidth <= 0 Then lWidth = 100
         If lHeight <= 0 Then lHeight = 30
         Dim lFile As String = BExFileServices.GetTempPathFN() & "MDITEM_" & lType & "_" & lWidth & "x" & lHeight & ".png"
         If iRenew OrElse Not IO.File.Exists(lFile) Then
            Using lImage As New Bitmap(lWidth, lHeight), lGraphics As Graphics = Graphics.FromImage(lImage)
               lGraphics.Clear(Color.WhiteSmoke)
               lGraphics.DrawRectangle(Pens.Gray, 0, 0, lWidth - 1, lHeight - 1)
               lImage.Save(lFile, Imaging.ImageFormat.Png)
            End Using
         End If
         If iShow Then iElement.setAttribute("src", "file://" & lFile)
         Return True
      End Function

   End Class

End Namespace
