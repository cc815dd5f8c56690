Namespace Global.com.sap.bi.et.common

   ''' <summary>The program's settings in the user's registry, one section per part.</summary>
   Public Class BExRegistryServices

      ''' <summary>
      ''' The first-level name under which GetSetting and SaveSetting keep the sections, in the
      ''' user's "VB and VBA Program Settings" registry key.
      ''' </summary>
      Private Const cAppName As String = "SAP BW BEx"

      Public Shared Function RegistryGet(ByVal iSection As String, ByVal iKey As String, ByVal iDefault As String) As String
         ' The default is returned when the section or the key is absent.
         Return GetSetting(cAppName, iSection, iKey, iDefault)
      End Function

      Public Shared Sub RegistrySet(ByVal iSection As String, ByVal iKey As String, ByVal iValue As String)
         SaveSetting(cAppName, iSection, iKey, iValue)
      End Sub

      Public Shared Function RegistryGetInt(ByVal iSection As String, ByVal iKey As String, ByVal iDefault As Integer) As Integer
         Dim lValue As Integer
         ' A stored "42" gives 42; "abc", or no value at all, gives iDefault.
         If Integer.TryParse(RegistryGet(iSection, iKey, ""), lValue) Then Return lValue
         Return iDefault
      End Function

      Public Shared Sub RegistrySetInt(ByVal iSection As String, ByVal iKey As String, ByVal iValue As Integer)
         RegistrySet(iSection, iKey, iValue.ToString)
      End Sub

      Public Shared Function RegistryGetBool(ByVal iSection As String, ByVal iKey As String, ByVal iDefault As Boolean) As Boolean
         Dim lValue As Boolean
         ' Boolean.TryParse accepts "True" and "False" in any case, which matches what
         ' RegistrySetBool writes; a value such as "1" gives iDefault.
         If Boolean.TryParse(RegistryGet(iSection, iKey, ""), lValue) Then Return lValue
         Return iDefault
      End Function

      Public Shared Sub RegistrySetBool(ByVal iSection As String, ByVal iKey As String, ByVal iValue As Boolean)
         RegistrySet(iSection, iKey, iValue.ToString)
      End Sub

      Public Shared Function GetRegAppSettingBool(ByVal iSection As String, ByVal iKey As String, ByVal iDefault As Boolean) As Boolean
         Return RegistryGetBool(iSection, iKey, iDefault)
      End Function

      ''' <summary>
      ''' Finds the installed component with the given ProgID among the classes the program can
      ''' create (its own and the libraries it references) and gives back its file version.
      ''' </summary>
      Public Shared Function CheckComponentInstalled(ByVal iProgID As String, ByRef eVersion As String) As Boolean
         ' GetEntryAssembly can be Nothing, for example when the code is hosted by unmanaged code,
         ' so the executing assembly is used instead.
         Dim lEntry As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly())
         Dim lAssemblies As New List(Of Reflection.Assembly) From {lEntry}
         ' Only the entry assembly's direct references are searched; a reference that fails to
         ' load is skipped, so it does not end the search.
         For Each lName As Reflection.AssemblyName In lEntry.GetReferencedAssemblies()
            Try
               lAssemblies.Add(Reflection.Assembly.Load(lName))
            Catch
            End Try
         Next
         For Each lAssembly As Reflection.Assembly In lAssemblies
            ' Assemblies from the global assembly cache are not searched.
            If lAssembly.GlobalAssemblyCache Then Continue For
            For Each lType As Type In lAssembly.GetTypes()
               Dim lProgId As Runtime.InteropServices.ProgIdAttribute = CType(Attribute.GetCustomAttribute(lType, GetType(Runtime.InteropServices.ProgIdAttribute)), Runtime.InteropServices.ProgIdAttribute)
               ' The ProgID is compared without case, and the first type that matches decides the
               ' result.
               If lProgId IsNot Nothing AndAlso String.Equals(lProgId.Value, iProgID, StringComparison.OrdinalIgnoreCase) Then
                  ' The version comes from the file of the assembly that holds the type.
                  eVersion = FileVersionInfo.GetVersionInfo(lAssembly.Location).FileVersion
                  Return True
               End If
            Next
         Next
         Return False
      End Function

   End Class

End Namespace
