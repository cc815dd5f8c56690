Namespace Global.com.sap.bi.et.common.BExObjects

   ''' <summary>The kinds of server object the program opens, saves and remembers.</summary>
   Public Enum BExObjectType
      Query = 1
      QueryView = 2
      Template = 3
      REUSABLEITEM = 4
      InfoProvider = 5
   End Enum

End Namespace
