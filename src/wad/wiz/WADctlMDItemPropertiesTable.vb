Imports System.Xml
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The parameter grid of the item and data provider dialogs, bound to the element it edits in place.</summary>
   Public Class WADctlMDItemPropertiesTable
      Inherits prop3.WADctlPropertiesTable

      Private mMDItemNode As XmlElement

      Public Property MDItemNode() As XmlElement
         Get
            Return mMDItemNode
         End Get
         Set(ByVal Value As XmlElement)
            mMDItemNode = Value
            If Value Is Nothing Then
               ClearScreen()
            Else
               SetParameterset(WADcParameterSet.getParameterSet(Value, WADPreviousNodeServices.getBIPreviousElement(Value), WebTemplateFactory.FindTemplateByOwnerDocument(Value)), -1, 0)
            End If
         End Set
      End Property

      ''' <summary>The height that shows every parameter.</summary>
      Public ReadOnly Property DefaultHeightForAllChildren() As Integer
         Get
            Return RowsHeight
         End Get
      End Property

   End Class

End Namespace
