Namespace Global.com.sap.bi.et.wad.WADSnapShots

   ''' <summary>Hands each view its own state of the undo step being restored.</summary>
   Public Class UDDeSerializeStepEventArgs
      Inherits EventArgs

      Private ReadOnly mSnapshot As UDSnapshot

      Friend Sub New(ByVal iSnapshot As UDSnapshot)
         mSnapshot = iSnapshot
      End Sub

      Public Function GetMyContext(ByVal iOwner As Object) As Object
         Dim lData As Object = Nothing
         mSnapshot.Contexts.TryGetValue(iOwner, lData)
         Return lData
      End Function

      ''' <summary>The restored template.</summary>
      Public ReadOnly Property PrimaryObject() As Object
         Get
            Return mSnapshot.Template
         End Get
      End Property

   End Class

End Namespace
