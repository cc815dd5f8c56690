' Reports whether UI event handling is locked: EventsLocked is True only while the busy manager
' reports "WAD" busy, and that case is traced.
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common

Public Class WADState


   Public Shared ReadOnly Property EventsLocked() As Boolean
      Get
         EventsLocked = False

         If BExSBMgr.Busy("WAD") Then
            BExTrace.TraceLog("Events locked via Busy, exit function...")
            EventsLocked = True
            Exit Property
         Else
            Exit Property
         End If
      End Get
   End Property

End Class
