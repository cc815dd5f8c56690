Partial Class WADctlItemPropertyTable

    '... ----------------------------------------------------------------------------------------------------------------------
    Private Sub InitializeComponent()
        Me.Name = "WADCtlPropertyTable"
        Me.Size = New System.Drawing.Size(256, 509)
    End Sub

End Class
