' Stands in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library, not to be had
' here): DriveListBox, a drop-down list of the machine's drives.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Class DriveListBox
        Inherits System.Windows.Forms.ComboBox

        Public Sub New()
            DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Items.AddRange(Environment.GetLogicalDrives())
            Drive = Path.GetPathRoot(Environment.CurrentDirectory)
        End Sub

        ''' <summary>The chosen drive's root; setting it chooses the drive it names, a drive that
        ''' isn't there leaves the choice as it is.</summary>
        Public Property Drive As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(ByVal value As String)
                For Each lRoot As String In Items
                    If String.Equals(lRoot.TrimEnd("\"c, "/"c), value.TrimEnd("\"c, "/"c), StringComparison.OrdinalIgnoreCase) Then
                        SelectedItem = lRoot
                        Return
                    End If
                Next
            End Set
        End Property
    End Class
End Namespace
