Namespace Global.com.sap.bi.et.common

   ''' <summary>Attributes of the page's elements (mshtml) read without failing.</summary>
   Public Class HTMLDOMServices

      ''' <summary>The attribute's value; iDefault when it is missing or can't be read.</summary>
      Public Shared Function GetAttributeSafeString(ByVal iElement As Object, ByVal iName As String, ByVal iDefault As String) As String
         Try
            Dim lValue As Object = CType(iElement, mshtml.IHTMLElement).getAttribute(iName, 0)
            If lValue Is Nothing OrElse lValue Is DBNull.Value Then Return iDefault
            Return CStr(lValue)
         Catch ex As Exception
            Return iDefault
         End Try
      End Function

      ''' <summary>The attribute's value as a number; iDefault when it is missing or no number.</summary>
      Public Shared Function GetAttributeSafeInt(ByVal iElement As Object, ByVal iName As String, ByVal iDefault As Integer) As Integer
         Dim lValue As Integer
         If Integer.TryParse(GetAttributeSafeString(iElement, iName, ""), lValue) Then Return lValue
         Return iDefault
      End Function

   End Class

End Namespace
