Namespace Global.com.sap.bi.et.wad.conv

   ''' <summary>
   ''' A template conversion: the input text is prepared as XML, transformed by an XSLT that ships
   ''' with the program, and handed back as BISP text.
   ''' </summary>
   Public Interface IWADConversion

      Property TextIn() As String
      ''' <summary>The BISP text of the last successful conversion; Nothing before or after a failed one.</summary>
      ReadOnly Property TextOut() As String
      ''' <summary>Abort on error: a conversion that reported a problem gives no output.</summary>
      Property Silent() As Boolean
      ''' <summary>The XML that went into the XSLT in the last conversion.</summary>
      ReadOnly Property InputXML() As String
      ''' <summary>The full path of the XSLT used.</summary>
      ReadOnly Property XSLTFile() As String
      ''' <summary>Problems and notes of the last conversion, one text each.</summary>
      ReadOnly Property Messages() As List(Of String)

      ''' <summary>Converts TextIn; without iPrepareXML the input must be XML already. True when TextOut holds the result.</summary>
      Function Convert(ByVal iPrepareXML As Boolean) As Boolean
      ''' <summary>Forgets the last conversion's output and messages; TextIn stays.</summary>
      Sub Reset()

   End Interface

End Namespace
