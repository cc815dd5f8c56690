Namespace Global.com.sap.bi.et.wad.bispparse

   ''' <summary>
   ''' A node of the repaired document: an element, or (Name Nothing) text or other markup held as
   ''' its output text. Attribute values are held as output text too; Nothing for a valueless one.
   ''' </summary>
   Friend Class BISPNode

      Public Name As String
      Public Raw As String
      Public Pos As Integer
      Public Attrs As New List(Of KeyValuePair(Of String, String))
      Public Children As New List(Of BISPNode)
      Public IsEmpty As Boolean
      Public IsVoid As Boolean
      ''' <summary>A custom tag of type empty: without an end tag it is taken as empty.</summary>
      Public MayBeEmpty As Boolean

      Public Sub New(ByVal iName As String, ByVal iRaw As String, ByVal iPos As Integer)
         Name = iName
         Raw = iRaw
         Pos = iPos
      End Sub

      Public Function IsNamed(ByVal iName As String) As Boolean
         Return Name IsNot Nothing AndAlso String.Equals(Name, iName, StringComparison.OrdinalIgnoreCase)
      End Function

      ''' <summary>The first element of that name in this subtree, or Nothing.</summary>
      Public Function Find(ByVal iName As String) As BISPNode
         If IsNamed(iName) Then Return Me
         For Each lChild As BISPNode In Children
            Dim lFound As BISPNode = lChild.Find(iName)
            If lFound IsNot Nothing Then Return lFound
         Next
         Return Nothing
      End Function

      Public Sub WriteTo(ByVal iOut As Text.StringBuilder, ByVal iXHTML As Boolean)
         If Name Is Nothing Then
            iOut.Append(Raw)
            Return
         End If
         iOut.Append("<").Append(Name)
         For Each lAttr As KeyValuePair(Of String, String) In Attrs
            iOut.Append(" ").Append(lAttr.Key)
            If lAttr.Value IsNot Nothing Then
               iOut.Append("=""").Append(lAttr.Value).Append("""")
            ElseIf iXHTML Then
               iOut.Append("=""").Append(lAttr.Key).Append("""")
            End If
         Next
         If IsVoid AndAlso Not iXHTML Then
            iOut.Append(">")
         ElseIf IsEmpty Then
            iOut.Append(" />")
         Else
            iOut.Append(">")
            For Each lChild As BISPNode In Children
               lChild.WriteTo(iOut, iXHTML)
            Next
            iOut.Append("</").Append(Name).Append(">")
         End If
      End Sub

   End Class

End Namespace
