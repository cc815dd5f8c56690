' Stands in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library, not to be had
' here): DirListBox, the open folder with its parent folders above it and its subfolders below;
' a double click opens an entry.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Class DirListBox
        Inherits System.Windows.Forms.ListBox

        Public Event Change As EventHandler
        Private mPath As String
        Private ReadOnly mPaths As New List(Of String)

        Public Sub New()
            IntegralHeight = False
            Path = Environment.CurrentDirectory
        End Sub

        ''' <summary>The open folder; a path that is no folder leaves it as it is.</summary>
        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(ByVal value As String)
                If Not Directory.Exists(value) Then Return
                value = IO.Path.GetFullPath(value)
                If value = mPath Then Return
                mPath = value
                Fill()
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub Fill()
            Dim lChain As New List(Of String)
            Dim lDir As DirectoryInfo = New DirectoryInfo(mPath)
            Do While lDir IsNot Nothing
                lChain.Insert(0, lDir.FullName)
                lDir = lDir.Parent
            Loop
            mPaths.Clear()
            Items.Clear()
            For lLevel As Integer = 0 To lChain.Count - 1
                Add(lChain(lLevel), lLevel)
            Next
            Dim lSubs As String() = Directory.GetDirectories(mPath)
            Array.Sort(lSubs, StringComparer.OrdinalIgnoreCase)
            For Each lSub As String In lSubs
                Add(lSub, lChain.Count)
            Next
            SelectedIndex = lChain.Count - 1
        End Sub

        Private Sub Add(ByVal iPath As String, ByVal iLevel As Integer)
            Dim lName As String = IO.Path.GetFileName(iPath.TrimEnd(IO.Path.DirectorySeparatorChar))
            mPaths.Add(iPath)
            Items.Add(New String(" "c, 2 * iLevel) & If(lName = "", iPath, lName))
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then Path = mPaths(SelectedIndex)
        End Sub
    End Class
End Namespace
