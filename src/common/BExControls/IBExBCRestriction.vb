Namespace Global.com.sap.bi.et.common.BExControls
    ''' <summary>
    ''' A control that restricts the characters a user can type.
    ''' </summary>
    Public Interface IBExBCRestriction
        Enum BExBCRestrictionMode
            None
            NoRestriction
            cAnyTextRE
            Custom
            alphanumAndSpace
            RestrictNameNoSpecialChars
            vlbeW3C_ITEMNAME
            BCrestrictWAD_ELTypes
        End Enum

        Property RestrictionMode() As BExBCRestrictionMode
    End Interface
End Namespace
