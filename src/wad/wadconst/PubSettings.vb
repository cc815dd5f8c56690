Imports System.Reflection
Imports com.sap.bi.et.common

Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>
   ''' The user's settings. <see cref="AppSettings"/> is the one instance; its public fields and the
   ''' wait time are kept in the registry, section "WADSettings", one value per name.
   ''' </summary>
   Public Class PubSettings

      ''' <summary>
      ''' The one instance that AppSettings returns; it stays Nothing until InitSettings runs, and
      ''' InitSettings replaces it with a fresh instance each time.
      ''' </summary>
      Protected Shared soDEF As PubSettings
      ''' <summary>
      ''' Shared backing of ErrorUpdateWaitTime, so every instance sees the same value; being a
      ''' property, it falls outside StoredFields and is read and written by name.
      ''' </summary>
      Protected Shared soErrorUpdateWaitTime As Integer
      ''' <summary>
      ''' Shared, so StoredFields, which asks for instance fields only, never reads it from or
      ''' writes it to the registry.
      ''' </summary>
      Public Shared NoHTTPService As Boolean

      Private Const cSection As String = "WADSettings"

      Public Enum EnumVisualStyle
         Standard
         Themed
      End Enum

      Public Enum EnumRTLPreference
         Automatic
         LeftToRight
         RightToLeft
      End Enum

      ''' <summary>
      ''' Its field is excluded from StoredFields; the mount point alone is kept, under the name
      ''' MimeMountPoint.
      ''' </summary>
      Public Class MimeSync
         Public MimeMountPoint As String = "\"
      End Class

      Public TemplateFilePath As String = ""
      Public BrowserPath As String = ""
      Public HTMLEditorPath As String = ""
      Public DefStyleSheet As String = ""
      Public NewTemplateTypeName As String = ""
      Public MDHelpPrefix As String = ""
      Public HTMLHelpPattern As String = ""
      Public MetaDataVersion As String = ""
      Public ShowHiddenTagsMsg As Boolean
      Public ShortNameProposals As Boolean = True
      Public ShowInitialLayoutSelection As Boolean = True
      Public CollectionsStableIndex As Boolean
      Public ArrangeDocument As Boolean = True
      Public CorrectKeyWords As Boolean = True
      Public ExpertMode As Boolean
      Public DebugMode As Boolean
      Public NewTemplateSkipNewDialog As Boolean
      Public ThemedDisplay As Boolean
      Public FewerTooltips As Boolean
      Public UnhideHidden As Boolean
      Public CompactDisplay As Boolean
      Public RTLHTML As Boolean
      Public CleanUpTrace As Boolean = True
      Public CleanUpScratch As Boolean = True
      Public VisualStyle As EnumVisualStyle
      Public RTLPReferenceHTML As EnumRTLPreference
      Public RTLPreferenceUI As EnumRTLPreference
      Public TraceLevel As Integer
      Public MimeSyncSettings As New MimeSync
      Public VersionString As String = ""

      Public Shared ReadOnly Property AppSettings() As PubSettings
         Get
            Return soDEF
         End Get
      End Property

      ''' <summary>
      ''' Order matters: initDef sets the wait time to 5 before the registry is read, and that 5 is
      ''' then the default RegistryGetInt falls back on when no value is stored.
      ''' </summary>
      Public Shared Sub InitSettings()
         soDEF = New PubSettings
         initDef()
         soDEF.ReadSettingsFromRegistry()
      End Sub

      ''' <summary>The defaults that are not field initialisers.</summary>
      Protected Shared Sub initDef()
         soDEF.ErrorUpdateWaitTime = 5
      End Sub

      ''' <summary>Seconds after a change until the template's errors are checked again.</summary>
      Public Overridable Property ErrorUpdateWaitTime() As Integer
         Get
            Return soErrorUpdateWaitTime
         End Get
         Set(ByVal Value As Integer)
            soErrorUpdateWaitTime = Value
         End Set
      End Property

      Public ReadOnly Property TechNameMode() As BExTextServices.EnumDisplayKeyValueMode
         Get
            Return BExTextServices.DisplayKeyValueMode
         End Get
      End Property

      ''' <summary>
      ''' Flips between ShowValueOnly and ShowTechness; any other mode also becomes ShowValueOnly.
      ''' The mode lives in BExTextServices, so it is shared by everything that uses it.
      ''' </summary>
      Public Sub ToggleTechNameMode()
         If BExTextServices.DisplayKeyValueMode = BExTextServices.EnumDisplayKeyValueMode.ShowValueOnly Then
            BExTextServices.DisplayKeyValueMode = BExTextServices.EnumDisplayKeyValueMode.ShowTechness
         Else
            BExTextServices.DisplayKeyValueMode = BExTextServices.EnumDisplayKeyValueMode.ShowValueOnly
         End If
      End Sub

      ''' <summary>
      ''' Public instance fields except VersionString and MimeSyncSettings; the field name is the
      ''' registry value name, so renaming a field loses its stored value.
      ''' </summary>
      Private Function StoredFields() As IEnumerable(Of FieldInfo)
         Return From f In GetType(PubSettings).GetFields(BindingFlags.Public Or BindingFlags.Instance)
                Where f.Name <> "VersionString" AndAlso f.FieldType IsNot GetType(MimeSync)
      End Function

      Public Sub ReadSettingsFromRegistry()
         For Each lField As FieldInfo In StoredFields()
            Dim lValue As String = BExRegistryServices.RegistryGet(cSection, lField.Name, "")
            ' An empty or missing value keeps the field initialiser's default.
            If lValue = "" Then Continue For
            Try
               ' Enums are stored by member name (e.g. "Themed"); other types are converted with
               ' the invariant culture, e.g. "True" to Boolean or "3" to Integer. A
               ' FormatException leaves the field as it was and is traced.
               If lField.FieldType.IsEnum Then
                  lField.SetValue(Me, [Enum].Parse(lField.FieldType, lValue))
               Else
                  lField.SetValue(Me, Convert.ChangeType(lValue, lField.FieldType, Globalization.CultureInfo.InvariantCulture))
               End If
            Catch ex As FormatException
               BExTrace.WriteLine("Setting " & lField.Name & " ignored: " & lValue)
            End Try
         Next
         MimeSyncSettings.MimeMountPoint = BExRegistryServices.RegistryGet(cSection, "MimeMountPoint", MimeSyncSettings.MimeMountPoint)
         ErrorUpdateWaitTime = BExRegistryServices.RegistryGetInt(cSection, "ErrorUpdateWaitTime", ErrorUpdateWaitTime)
         ' TechNameMode is kept as the mode's integer value, with the current mode as default.
         BExTextServices.DisplayKeyValueMode = CType(BExRegistryServices.RegistryGetInt(cSection, "TechNameMode", BExTextServices.DisplayKeyValueMode), BExTextServices.EnumDisplayKeyValueMode)
      End Sub

      Public Sub WriteSettingsToRegistry()
         For Each lField As FieldInfo In StoredFields()
            ' Convert.ToString writes enums by member name and Booleans as True or False, the
            ' forms ReadSettingsFromRegistry parses back.
            BExRegistryServices.RegistrySet(cSection, lField.Name, Convert.ToString(lField.GetValue(Me), Globalization.CultureInfo.InvariantCulture))
         Next
         BExRegistryServices.RegistrySet(cSection, "MimeMountPoint", MimeSyncSettings.MimeMountPoint)
         BExRegistryServices.RegistrySetInt(cSection, "ErrorUpdateWaitTime", ErrorUpdateWaitTime)
         BExRegistryServices.RegistrySetInt(cSection, "TechNameMode", TechNameMode)
      End Sub

   End Class

End Namespace
