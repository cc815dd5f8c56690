Imports System.Runtime.InteropServices

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>The data that a drag or the clipboard carries for bi: elements.</summary>
   Public Class WADsClipBoardGeneration

      ''' <summary>What the data holds: any bi: element, an item (from a reusable Web item) or a data provider.</summary>
      Public Enum EnumCBTypes
         All
         eCBType_Item
         QUERY_VIEW_DATA_PROVIDER
      End Enum

      ''' <summary>
      ''' The element's text; an item with a picture also carries it as HTML: the picture of the given
      ''' size as a new placeholder of the Layout view (id SAPBI:NEWID, the element in bixml).
      ''' </summary>
      Public Shared Function GetDataObject(ByVal iXml As String, ByVal iType As EnumCBTypes, ByVal iImagePath As String, ByVal iWidth As Integer, ByVal iHeight As Integer) As DataObject
         Dim lData As New DataObject
         lData.SetData(DataFormats.Text, True, iXml)
         If iType = EnumCBTypes.eCBType_Item AndAlso iImagePath <> "" Then
            lData.SetData(DataFormats.Html, False, "<img id=""" & pageobjects.WADSplitTemplate.cNewID & """ bixml=""" & Net.WebUtility.HtmlEncode(iXml) & """ src=""" & New Uri(common.BExFileServices.ResolveFilename(iImagePath)).AbsoluteUri & """ width=""" & iWidth & """ height=""" & iHeight & """/>")
         End If
         Return lData
      End Function

      Public Class SystemServices

         ''' <summary>Puts the data on the clipboard (kept after the program ends); False when the clipboard is taken.</summary>
         Public Shared Function SetClipboard(ByVal iData As DataObject) As Boolean
            Try
               Clipboard.SetDataObject(iData, True)
               Return True
            Catch ex As ExternalException
               Return False
            End Try
         End Function

         ''' <summary>What the clipboard holds; Nothing when it can't be read.</summary>
         Public Shared Function GetClipboard() As DataObject
            Try
               Return TryCast(Clipboard.GetDataObject(), DataObject)
            Catch ex As ExternalException
               Return Nothing
            End Try
         End Function

      End Class

   End Class

End Namespace
