Namespace Global.com.sap.bi.et.common.BExSB

   ''' <summary>A status bar message: its state and text.</summary>
   Public Class BExSBMsg

      ''' <summary>
      ''' SetSBMessage writes the state to the trace, but only the text appears on the bar.
      ''' </summary>
      Public Enum EnumBEXSBState
         esMessage
         esIn
         esLineNo
         esWarning
         esError
         Success
         WARN
         WARNING
         [ERROR]
         Failure
      End Enum

      Public Enum EnumBEXSBFocusBehaviour
         None
         NDFB_DEFAULT
         esIgnoring
         esBlinking
      End Enum

      ''' <summary>
      ''' Both fields are set once, in the constructor.
      ''' </summary>
      Public ReadOnly State As EnumBEXSBState
      Public ReadOnly Text As String

      Public Sub New(ByVal iState As EnumBEXSBState, ByVal iText As String)
         State = iState
         Text = iText
      End Sub

   End Class

End Namespace
