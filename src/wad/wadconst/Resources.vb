Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices

Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>The data files of the program (names relative to its folder) and the pictures of the Web item types.</summary>
   Public Class Resources

      ''' <summary>The data of the XHTML view's completion (read as a data set).</summary>
      Public Const DTSIS As String = "mime/wadmd/intellisense.xml"
      ''' <summary>When the metadata was taken; deleting it asks for the metadata anew.</summary>
      Public Const TimeStampFile As String = "mime/wadmd/timestamp.txt"
      ''' <summary>The Web item palette and Insert menu: bi:ITEMTAB/bi:GROUP/bi:ITEM by metadata name.</summary>
      Public Const ItemTree0xml As String = "mime/wadmd/itemtree.xml"

      Public NotInheritable Class TagListFile
         ''' <summary>The names of the parameters, for the rule that writes them short: those of the metadata.</summary>
         Public Shared ReadOnly TagListFileLocation As String = WADDirectories.WADMDLANGToURN("metadata.xml")
      End Class

      Private Shared mDialogConfigNewXDoc As XmlDocument

      ''' <summary>The patterns a new Web template can start from (tw:layoutnode elements).</summary>
      Public Shared ReadOnly Property DialogConfigNewXDoc() As XmlDocument
         Get
            If mDialogConfigNewXDoc Is Nothing Then
               Dim lDoc As New BExXMLDoc
               lDoc.LoadFile("mime/wadmd/patterns/DialogConfigNew.xml")
               mDialogConfigNewXDoc = lDoc
            End If
            Return mDialogConfigNewXDoc
         End Get
      End Property

      Public NotInheritable Class WADImages

         ''' <summary>Indexes in the shared image list of the commands, data providers and items of unknown type.</summary>
         Public Const IconIndex_bicommand As Integer = 451
         Public Const IconIndex_bidata_provider As Integer = 452
         Public Const IconIndex_biitem As Integer = 453

         ''' <summary>The picture that a dragged item of the type shows (its icon).</summary>
         Public Shared Function WADMDItemPreviewPath(ByVal iType As String) As String
            Return WADServices.WADsMDItemMetaDataParameter.IconPath(iType)
         End Function

         Public Shared Function WADMDIcon(ByVal iType As String) As Icon
            Return BExSharedImageList.Image2Icon(WADServices.WADsMDItemMetaDataParameter.MDITEMIcon(iType))
         End Function

      End Class

   End Class

End Namespace
