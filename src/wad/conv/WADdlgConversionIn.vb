Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.conv

    ''' <summary>
    ''' Converts a JSP template when shown: the input on the left, the BISP result on the right, the
    ''' messages below; OK takes the result.
    ''' </summary>
    Partial Public Class WADdlgConversionIn

        Private mConverter As IWADConversion

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        ''' <summary>Set before TextIn: TextIn and TextOut are the converter's.</summary>
        Public Property ConverterIn10() As IWADConversion
            Get
                Return mConverter
            End Get
            Set(ByVal Value As IWADConversion)
                mConverter = Value
            End Set
        End Property

        Public Property TextIn() As String
            Get
                Return mConverter.TextIn
            End Get
            Set(ByVal Value As String)
                mConverter.TextIn = Value
            End Set
        End Property

        Public ReadOnly Property TextOut() As String
            Get
                Return mConverter.TextOut
            End Get
        End Property

        Private Sub WADdlgConversionIn_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Text = WADR3Text.WADText("CONV_JSP_TITLE", "JSP Conversion")
            lblIn.Text = WADR3Text.WADText("CONV_JSP_IN", "JSP Template")
            lblOut.Text = WADR3Text.WADText("CONV_JSP_OUT", "Converted Web Template")
            btnOK.Text = WADR3Text.cOK
            btnCancel.Text = WADR3Text.cCANCEL
            mConverter.Convert(True)
            txtIn.Text = mConverter.TextIn
            txtOut.Text = mConverter.TextOut
            lstMessages.Items.AddRange(mConverter.Messages.ToArray)
            ActiveControl = btnOK
        End Sub

    End Class

End Namespace
