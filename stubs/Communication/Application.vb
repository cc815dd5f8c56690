' Stand-in for the backend server's RFC library: the front-end applications it knows.
Namespace com.sap.bi.et.Communication

   Public Enum Application
      WAD
   End Enum

End Namespace
