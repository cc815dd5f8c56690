''' <summary>
''' Setting ErrorUpdateWaitTime in seconds also pushes it to WebTemplateFactory in milliseconds, so
''' 5 becomes 5000. InitSettings makes this type the shared default, runs initDef, reads the
''' registry, then applies the trace level to tracing and to the settings dialog.
''' </summary>
Public Class WADExtendedSettings
    Inherits wadconst.PubSettings
    Public Shared Function Factory() As wadconst.PubSettings
        Dim oS As New WADExtendedSettings
        Return oS
    End Function

    Public Shared Shadows Sub InitSettings()
        soDEF = New WADExtendedSettings

        initDef()

        soDEF.ReadSettingsFromRegistry()
        common.BExTrace.SetTraceLevel(soDEF.TraceLevel)
        WADdlgSettings.SetLogTraceLevel(CType(soDEF.TraceLevel, TraceLevel).ToString)
    End Sub

    Public Overrides Property ErrorUpdateWaitTime() As Integer
        Get
            Return soErrorUpdateWaitTime
        End Get
        Set(ByVal Value As Integer)
            soErrorUpdateWaitTime = Value
            com.sap.bi.et.wad.pageobjects.WebTemplateFactory.ErrorUpdateWaitTimeMS = Value * 1000
        End Set
    End Property

End Class
