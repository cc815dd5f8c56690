Namespace Global.com.sap.bi.et.wad.ui.Controls
    ''' <summary>
    ''' Adds a switch over the inherited name casing of the text box.
    ''' </summary>
    Public Class BExBCTextBox
        Inherits Global.com.sap.bi.et.common.BExControls.BExBCTextBox

        ''' <summary>True leaves the casing of technical names to CharacterCasing.</summary>
        Public Property UseNativeCasing As Boolean
            Get
                ' This is always the inverse of the inherited flag mUpperCaseNames, so reading and
                ' writing stay consistent.
                Return Not mUpperCaseNames
            End Get
            Set(ByVal value As Boolean)
                mUpperCaseNames = Not value
            End Set
        End Property
    End Class
End Namespace
