Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>Where the save dialog stores an object: its server type, technical name and description.</summary>
   Public Class WADObjectSaveContext

      Public ReadOnly ObjectType As String
      Public ReadOnly TechName As String
      Public ReadOnly Text As String

      Public Sub New(ByVal iObjectType As String, ByVal iTechName As String, ByVal iText As String)
         ObjectType = iObjectType
         TechName = iTechName
         Text = iText
      End Sub

   End Class

End Namespace
