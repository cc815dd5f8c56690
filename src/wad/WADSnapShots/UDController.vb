Imports com.sap.bi.et.wad.pageobjects

Namespace Global.com.sap.bi.et.wad.WADSnapShots

   ''' <summary>
   ''' The undo controller: takes snapshots of a template (its document and, through SerializeStep,
   ''' the views' state) and walks back and forth over the steps the template stored.
   ''' </summary>
   Public Class UDController

      Public Shared Function MakeNewSnapshot(ByVal iTemplate As WebTemplate, ByVal iCode As Integer, ByVal iText As String, Optional ByVal iExtra As Object = Nothing) As UDSnapshot
         Dim lArgs As New UDSerializeStepEventArgs
         iTemplate.RaiseSerializeStep(lArgs)
         Return New UDSnapshot(iTemplate, iCode, iText, If(iTemplate.XML Is Nothing, Nothing, iTemplate.XML.OuterXml), lArgs.Contexts)
      End Function

      Public Function CanUndo(ByVal iTemplate As WebTemplate) As Boolean
         Return iTemplate IsNot Nothing AndAlso iTemplate.StepIndex > 0
      End Function

      Public Function CanRedo(ByVal iTemplate As WebTemplate) As Boolean
         Return iTemplate IsNot Nothing AndAlso iTemplate.StepIndex < iTemplate.Steps.Count - 1
      End Function

      ''' <summary>Gives the template back the document and view state of the step before.</summary>
      Public Function Undo(ByVal iTemplate As WebTemplate) As Boolean
         If Not CanUndo(iTemplate) Then Return False
         iTemplate.StepIndex -= 1
         iTemplate.RestoreStepFrom(iTemplate.Steps(iTemplate.StepIndex))
         Return True
      End Function

      ''' <summary>Gives the template back the document and view state of the step after.</summary>
      Public Function Redo(ByVal iTemplate As WebTemplate) As Boolean
         If Not CanRedo(iTemplate) Then Return False
         iTemplate.StepIndex += 1
         iTemplate.RestoreStepFrom(iTemplate.Steps(iTemplate.StepIndex))
         Return True
      End Function

   End Class

End Namespace
