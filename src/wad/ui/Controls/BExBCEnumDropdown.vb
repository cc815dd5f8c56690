Namespace Global.com.sap.bi.et.wad.ui.Controls
    ''' <summary>
    ''' Lists the names of an enum; SelectedKey is the chosen value.
    ''' </summary>
    Public Class BExBCEnumDropdown
        Inherits System.Windows.Forms.ComboBox

        Private mEnumType As Type

        Public Property EnumType As Type
            Get
                Return mEnumType
            End Get
            Set(ByVal value As Type)
                mEnumType = value
                Items.Clear()
                If value IsNot Nothing Then
                    For Each lValue As Object In [Enum].GetValues(value)
                        Items.Add(lValue)
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting an enum value while no EnumType is set takes the value's type as EnumType.
        ''' </summary>
        Public Property SelectedKey As Object
            Get
                Return SelectedItem
            End Get
            Set(ByVal value As Object)
                If mEnumType Is Nothing AndAlso value IsNot Nothing AndAlso value.GetType().IsEnum Then EnumType = value.GetType()
                If value Is Nothing OrElse mEnumType Is Nothing Then
                    SelectedIndex = -1
                Else
                    SelectedItem = [Enum].ToObject(mEnumType, value)
                End If
            End Set
        End Property
    End Class
End Namespace
