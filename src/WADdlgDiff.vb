' Shows line-by-line differences between three versions of a text: original (sOrig), edited
' (sEdit) and parsed (sParse). When the form becomes visible, Diff builds three BExDiffCollapsed
' comparisons from these public fields, so they should be set before the form is shown.
' RefreshDiff then writes the comparison chosen in cmbDiff as HTML into a StringWriter, wraps it
' in a BExTextDoc and points the browser control at its local URL. Changing the combo selection,
' toggling rbtDelta or double-clicking the combo all lead back to RefreshDiff. The owner-drawn
' combo paints each entry in the same two colors its diff uses: Moccasin for edited, PaleTurquoise
' for original and PaleGreen for parsed.
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.resources
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports com.sap.bi.et.common.BExHTMLBrowser
Imports com.sap.bi.et.BExDiff
Imports wad_const
Imports System.IO
Imports com.sap.bi.et.common


Partial Public Class WADdlgDiff
    ''' <summary>
    ''' Values are combo item positions, so the list order is Edit2Parse, Edit2Orig, Orig2Parse,
    ''' even though the members are declared in a different order.
    ''' </summary>
    Private Enum cmbDiffIndexes
        Edit2Parse = 0
        Orig2Parse = 2
        Edit2Orig = 1
    End Enum

    Public sOrig As String
    Public sEdit As String
    Public sParse As String
    ''' <summary>
    ''' These are rebuilt on every Diff call. RefreshDiff treats a Nothing DiffEdit2Parse as meaning
    ''' no comparison exists yet.
    ''' </summary>
    Public DiffEdit2Parse As BExDiffCollapsed
    Public DiffEdit2Orig As BExDiffCollapsed
    Public DiffOrig2Parse As BExDiffCollapsed


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    Private Sub frmDiff_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub frmDiff_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Blanks the browser on both showing and hiding, so output from an earlier set of texts
        ' never stays on screen.
        Me.ctlDifference.Navigate("about:blank")
        If Me.Visible Then Me.Diff()

    End Sub

    Public Sub Diff()
        ' diff to Edited
        Me.DiffEdit2Parse = New BExDiffCollapsed
        ' The first argument is the left-hand text. RefreshDiff passes the two colors in this same
        ' order.
        Me.DiffEdit2Parse.MatchLineStrings(Me.sEdit, Me.sParse)
        ' diff to Original
        Me.DiffOrig2Parse = New BExDiffCollapsed
        Me.DiffOrig2Parse.MatchLineStrings(Me.sOrig, Me.sParse)
        'diff
        Me.DiffEdit2Orig = New BExDiffCollapsed
        Me.DiffEdit2Orig.MatchLineStrings(Me.sEdit, Me.sOrig)

        ' All three diffs are built before rendering, so switching the combo afterwards only
        ' re-renders and never recomputes.
        Me.RefreshDiff()
    End Sub


#Region " Private "

    ''' <summary>
    ''' CheckedChanged fires when rbtDelta is checked and again when it is unchecked, so this one
    ''' handler re-renders for either value of the flag passed to the renderer.
    ''' </summary>
    Private Sub rbtDelta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtDelta.CheckedChanged
        Me.RefreshDiff()
    End Sub

    Private Sub rbtAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAll.CheckedChanged
    End Sub

    Private Sub RefreshDiff()
        ' Selection or radio events can fire, for example during form setup, before Diff has run.
        If Me.DiffEdit2Parse Is Nothing Then
            Return
        End If
        Dim siwDiffer As New StringWriter
        ' If SelectedIndex is -1, no case matches, the writer stays empty and the browser shows an
        ' empty document.
        Select Case cmbDiff.SelectedIndex
            Case cmbDiffIndexes.Edit2Parse
                Me.DiffEdit2Parse.Mismatches2HTMLBelow(siwDiffer, Me.rbtDelta.Checked, System.Drawing.Color.Moccasin.Name, System.Drawing.Color.PaleGreen.Name)
            Case cmbDiffIndexes.Orig2Parse
                Me.DiffOrig2Parse.Mismatches2HTMLBelow(siwDiffer, Me.rbtDelta.Checked, System.Drawing.Color.PaleTurquoise.Name, System.Drawing.Color.PaleGreen.Name)
            Case cmbDiffIndexes.Edit2Orig
                Me.DiffEdit2Orig.Mismatches2HTMLBelow(siwDiffer, Me.rbtDelta.Checked, System.Drawing.Color.Moccasin.Name, System.Drawing.Color.PaleTurquoise.Name)
        End Select
        Dim oBExTextDoc As BExTextDoc = New BExTextDoc(siwDiffer)
        Me.ctlDifference.Navigate(oBExTextDoc.AsLocalURL)
    End Sub

    Private Sub cmbDiff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDiff.SelectedIndexChanged
        Me.RefreshDiff()
    End Sub

    Private Sub cmbDiff_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDiff.DoubleClick
        ' Cycles through the indexes 0, 1, 2 and back to 0. With no selection (-1), adding 1 lands
        ' on 0.
        If Me.cmbDiff.SelectedIndex = cmbDiffIndexes.Orig2Parse Then
            Me.cmbDiff.SelectedIndex = cmbDiffIndexes.Edit2Parse
        Else
            Me.cmbDiff.SelectedIndex += 1
        End If
    End Sub

    ''' <summary>
    ''' When e.Index is a valid item, that item is painted. Otherwise, such as -1 for the edit area,
    ''' the current selection's colors are used. The 0.0F angle makes each gradient run left to
    ''' right, first color to second.
    ''' </summary>
    Private Sub cmbDiff_SelectedIddhanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDiff.DrawItem
        ' Set the text in the combo box.
        If e.Index >= 0 And e.Index < Me.cmbDiff.Items.Count Then
            Dim theText As String = CType(cmbDiff.Items(e.Index), String)
            ' Draw the appropriate item with the appropriate brush.
            Select Case e.Index
                Case cmbDiffIndexes.Edit2Orig
                    Using gradBrush As New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleTurquoise, 0.0F)
                        e.Graphics.FillRectangle( _
                            gradBrush, _
                            New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                    End Using
                Case cmbDiffIndexes.Edit2Parse
                    Using gradBrush As New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleGreen, 0.0F)
                        e.Graphics.FillRectangle( _
                            gradBrush, _
                            New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                    End Using
                Case cmbDiffIndexes.Orig2Parse
                    Using gradBrush As New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.PaleTurquoise, Color.PaleGreen, 0.0F)
                        e.Graphics.FillRectangle( _
                            gradBrush, _
                            New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                    End Using
            End Select
            DrawStringCentered(e, theText)
        Else
            Select Case Me.cmbDiff.SelectedIndex
                Case cmbDiffIndexes.Edit2Orig
                    e.Graphics.FillRectangle( _
                        New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleTurquoise, 0.0F), _
                        New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                Case cmbDiffIndexes.Edit2Parse
                    e.Graphics.FillRectangle( _
                        New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.Moccasin, Color.PaleGreen, 0.0F), _
                        New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                Case cmbDiffIndexes.Orig2Parse
                    e.Graphics.FillRectangle( _
                        New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.PaleTurquoise, Color.PaleGreen, 0.0F), _
                        New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End Select
            DrawStringCentered(e, Me.cmbDiff.SelectedText)

        End If

    End Sub
    ''' <summary>
    ''' Example: with Bounds.X=10, Width=100 and a measured text width of 40, xPos is 10+50-20=40.
    ''' Text wider than the bounds is clamped to start at the left edge instead of going off it.
    ''' </summary>
    Private Sub DrawStringCentered(ByVal e As System.Windows.Forms.DrawItemEventArgs, ByVal str As String)
        Dim xPos As Int32 = e.Bounds.X + e.Bounds.Width \ 2
        ' Set the start point of the string by subtracting
        ' half of the width from the xPos
        xPos -= CType(e.Graphics.MeasureString(str, e.Font).Width, Int32) \ 2
        If (xPos < e.Bounds.X) Then
            xPos = e.Bounds.X
        End If
        e.Graphics.DrawString(str, e.Font, System.Drawing.Brushes.Black, New PointF(xPos, e.Bounds.Y))
    End Sub


#End Region


End Class
