Imports com.sap.bi.et.common

Public Class WADCtlEditViewRTF2
    Private Shared sDTSIntellisense As New RTFIntellisense.dtsIS

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Loads the intellisense data once for all instances; a failed read is only logged, so
    ''' construction still succeeds.
    ''' </summary>
    Shared Sub New()
        Try
            Call sDTSIntellisense.ReadXml(BExFileServices.ResolveFilename(wadconst.Resources.DTSIS))
        Catch oEx As Exception
            appl.Log.Debug.Exception("Corrupted RTFIntellisenseFile " & BExFileServices.ResolveFilename(wadconst.Resources.DTSIS), oEx)
        End Try
    End Sub
End Class
