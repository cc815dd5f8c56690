Namespace Global.com.sap.bi.et.common.BExControls
    Public Class BExControlsConst
        ''' <summary>Whether a text box keeps its history in the registry ([Nothing]: not at all).</summary>
        Public Enum EnumRegMode
            [Nothing]
            User
            FalseCheck
            Custom
        End Enum
    End Class
End Namespace
