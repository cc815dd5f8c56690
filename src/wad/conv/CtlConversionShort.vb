Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.conv

    ''' <summary>The conversion wizard's progress view: runs the conversion and shows its outcome and messages.</summary>
    Partial Public Class CtlConversionShort

        ''' <summary>The wizard's settings: prepare the input as XML, keep the input for the "used XML/XSLT" links.</summary>
        Public Shared mCbPrepareXMLAuto As Boolean = True
        Public Shared mCbShowConversionInput As Boolean
        ''' <summary>After Execute with mCbShowConversionInput: the file holding the input XML, and the XSLT file; else "".</summary>
        Public Shared mInputXML As String = ""
        Public Shared mInputXSLT As String = ""

        Private mConverter As IWADConversion

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        Public Property Converter() As IWADConversion
            Get
                Return mConverter
            End Get
            Set(ByVal Value As IWADConversion)
                mConverter = Value
            End Set
        End Property

        Public Sub setActive(ByVal iActive As Boolean)
            Cursor = If(iActive, Cursors.WaitCursor, Cursors.Default)
            BackColor = If(iActive, SystemColors.Info, SystemColors.Window)
            If iActive Then
                lblStep.Text = WADR3Text.WADText("CONV_RUNNING", "Converting the Web template...")
                txtMessages.Text = ""
            End If
            Refresh()
        End Sub

        Public Function Execute() As Boolean
            Dim lOK As Boolean = mConverter.Convert(mCbPrepareXMLAuto)
            mInputXML = ""
            mInputXSLT = ""
            If mCbShowConversionInput AndAlso mConverter.InputXML IsNot Nothing Then
                mInputXML = BExFileServices.GetTempFileNameFN() & ".xml"
                BExFileServices.StringToFile(mInputXML, mConverter.InputXML)
                mInputXSLT = mConverter.XSLTFile
            End If
            lblStep.Text = If(lOK, WADR3Text.WADText("CONV_DONE", "The Web template has been converted."), WADR3Text.WADText("CONV_FAILED", "The Web template could not be converted."))
            txtMessages.Text = String.Join(vbCrLf, mConverter.Messages)
            Return lOK
        End Function

    End Class

End Namespace
