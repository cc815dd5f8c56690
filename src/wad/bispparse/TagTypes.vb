Namespace Global.com.sap.bi.et.wad.bispparse

   ''' <summary>
   ''' How the parser treats a custom tag (Config.CustomTag). An Inline tag is a container that needs
   ''' its end tag; an empty tag may stand without one, and then it is taken as empty.
   ''' </summary>
   Public Enum TagTypes
      empty
      Inline
   End Enum

End Namespace
