Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.conv

    ''' <summary>The conversion wizard's detailed view: the input (as XML once converted), the BISP result and the messages.</summary>
    Partial Public Class WADctlConversionVerbose

        Private mConverter As IWADConversion

        Public Sub New()
            MyBase.New()
            InitializeComponent()
            btnConvert.Text = WADR3Text.WADText("CONV_CONVERT", "Convert")
        End Sub

        Public Property Converter() As IWADConversion
            Get
                Return mConverter
            End Get
            Set(ByVal Value As IWADConversion)
                ' Setting a converter refreshes the view at once.
                mConverter = Value
                ShowConversion()
            End Set
        End Property

        Private Sub ShowConversion()
            lstMessages.Items.Clear()
            If mConverter Is Nothing Then
                txtInput.Text = ""
                txtOutput.Text = ""
                Exit Sub
            End If
            ' Before any prepared conversion InputXML is Nothing, so the raw text shows;
            ' afterwards, the XML that went into the XSLT.
            txtInput.Text = If(mConverter.InputXML, mConverter.TextIn)
            ' TextOut is Nothing after a failed run, which leaves this box empty.
            txtOutput.Text = mConverter.TextOut
            lstMessages.Items.AddRange(mConverter.Messages.ToArray)
        End Sub

        Private Sub btnConvert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConvert.Click
            ' Uses the wizard's shared preparation setting, so this view converts the same way as
            ' the progress view.
            mConverter.Convert(CtlConversionShort.mCbPrepareXMLAuto)
            ShowConversion()
        End Sub

        Private Sub WADctlConversionVerbose_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
            ' Refreshing when shown picks up a conversion run elsewhere meanwhile.
            If Visible Then ShowConversion()
        End Sub

    End Class

End Namespace
