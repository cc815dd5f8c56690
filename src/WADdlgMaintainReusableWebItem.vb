' Dialog that stores an edited web library item and, in Run, hands an XML element and itself to
' WADdlgMaintainMItem.MaintainItem, turning the Boolean outcome into a dialog result.
Partial Public Class WADdlgMaintainReusableWebItem

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private mWebItem As com.sap.bi.et.wad.pageobjects.WebLibItem
    Public Property EditedWebItem() As com.sap.bi.et.wad.pageobjects.WebLibItem
        Get
            Return Me.mWebItem
        End Get
        Set(ByVal Value As com.sap.bi.et.wad.pageobjects.WebLibItem)
            Me.mWebItem = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns OK only when MaintainItem reports True; any other result gives Cancel.
    ''' </summary>
    Public Function Run(ByVal IWebLibItem As System.Xml.XmlElement) As System.Windows.Forms.DialogResult
        If WADdlgMaintainMItem.MaintainItem(IWebLibItem, Me) = True Then
            Return DialogResult.OK
        Else
            Return DialogResult.Cancel
        End If
    End Function

End Class
