Namespace Global.com.sap.bi.et.wad.WADSnapShots

   ''' <summary>Collects each view's own state for an undo step.</summary>
   Public Class UDSerializeStepEventArgs
      Inherits EventArgs

      Friend ReadOnly Contexts As New Dictionary(Of Object, Object)

      Public Sub AddContext(ByVal iOwner As Object, ByVal iData As Object)
         Contexts(iOwner) = iData
      End Sub

   End Class

End Namespace
