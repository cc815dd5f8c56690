''' <summary>
''' Shows a credits screen with a growing plot. Load clears three labels and starts a 500 ms timer.
''' The first tick stops the timer and fills the labels from the string arrays. It then runs
''' Calconce, which plots iterates of the map sx = ei*sx*(sx-1) onto mCanvas, one row per parameter
''' value. The pnlFull Paint handler creates mCanvas and hands it to PictureBox1, so Calconce relies
''' on that paint having happened before the tick, or mCanvas is Nothing.
''' </summary>
Friend Class WADctlDPDisplay
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    ''' <summary>
    ''' Header and spacer entries begin with a space, so Button1_Click leaves them as they are and
    ''' indents only the names.
    ''' </summary>
    Dim sMgMt() As String = New String() {" ", "  Management:", "Paul Mertens", "Lena Vogt(Q)", "Jonas Richter(Prod)"}

    Dim sCore() As String = New String() {" ", "       Execution:", "Felix Hartung(Dev)", "Simon Lorenz(Dev)", "Ravi Menon(Prod)", "Piotr Nowak(Q)"}

    Dim sContrib() As String = New String() {" ", "  Contributors:", "Ursula Engel", "Birgit Stein", "Lukas Brenner", "XY,ZQ & many others..."}

    Dim sConcept() As String = New String() {" ", "  Concept:", "Martin Ebert", "Felix Hartung", "Dirk Wagner"}

    Dim sSecAuthor() As String = New String() {" ", "  Software Components by:", "Martin Ebert", "Stefan Kuhn", "Vikram Rao", "Oliver Franke", "Benedikt Roth", "Samir Haddad", "Nadia Petrova"}

    Dim sItemsAuthor() As String = New String() {"  Item Authors:", "Nadia Petrova", "Luca Ferri", "Priya Sundar"}

    Private mCanvas As System.Drawing.Bitmap

    ''' <summary>
    ''' These four set the plotted range: cStart and cLen span the parameter, and cLow and cHigh
    ''' span the value range mapped across the canvas width.
    ''' </summary>
    Dim cStart As Double = 1.4   'stating constant of mandelbrot set
    Dim cLen As Double = 0.25       ' length of mandelbrot set
    Dim cHigh As Double = 0.89       ' high boundary of interest
    Dim cLow As Double = 0.3       ' low boundary of interest

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblRight.BorderStyle = Windows.Forms.BorderStyle.None
        lblCent.BorderStyle = Windows.Forms.BorderStyle.None
        lblTopLeft.BorderStyle = Windows.Forms.BorderStyle.None

        lblCent.Text = ""
        lblTopLeft.Text = ""
        lblRight.Text = ""

        mTimer = New com.sap.bi.et.wad.ui.Forms.Timer
        mTimer.Interval = 500
        mTimer.Start()
    End Sub

    Private WithEvents mTimer As System.Windows.Forms.Timer

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblTopLeft.ForeColor = Color.Gold
        lblRight.ForeColor = Color.Gold
        lblCent.ForeColor = Color.Gold

        ' Labels were emptied at load and this appends to them, so a second call would list every
        ' entry twice.
        Dim s As String = "    "
        For Each s2 As String In sConcept
            If s2.StartsWith(" ") = False Then
                s2 = s & s2
            End If
            lblTopLeft.Text &= vbCrLf & s2
        Next

        For Each s2 As String In sMgMt
            If s2.StartsWith(" ") = False Then
                s2 = s & s2
            End If
            lblTopLeft.Text &= vbCrLf & s2
        Next

        For Each s2 As String In sCore
            If s2.StartsWith(" ") = False Then
                s2 = s & s2
            End If
            lblCent.Text &= vbCrLf & s2

        Next

        For Each s2 As String In sItemsAuthor
            If s2.StartsWith(" ") = False Then
                s2 = s & s2
            End If
            lblRight.Text &= vbCrLf & s2

        Next

        For Each s2 As String In sSecAuthor
            If s2.StartsWith(" ") = False Then
                s2 = s & s2
            End If
            lblRight.Text &= vbCrLf & s2

        Next

        For Each s2 As String In sContrib
            If s2.StartsWith(" ") = False Then
                s2 = s & s2
            End If
            lblRight.Text &= vbCrLf & s2

        Next
        Calconce()

        pnlFull.Refresh()
    End Sub


    Private Sub Calconce()

        Dim sx As Double = 0.5   'starting point

        sx = 0.5
        Dim rs As Double
        Dim k As Integer = 0
        Dim zoom As Integer = 1

        ' With a 400-pixel-high canvas, al and rs are 400 and t runs from 400 down to 0, so ei
        ' goes from 1.65 down to 1.4.
        Dim al As Integer = zoom * mCanvas.Height
        For t As Integer = al To 0 Step -1
            rs = al / (1.0 * (zoom * 1.0))


            Dim qp As Integer = t / zoom

            Dim ei As Double = cStart + (cLen * t) / (rs * zoom)

            sx = 1.3
            'first we have to
            'skip the starting points to avoid black lines in
            'the display
            Dim tmp As Double
            ' Up to 1001 unplotted iterations let the orbit settle, and any orbit beyond magnitude
            ' 4 is dropped.
            For k = 0 To 1000
                sx = ei * sx * (sx - 1.0)
                If Math.Abs(sx) > 4.0 Then Exit For
            Next

            For k = 1 To 1600
                sx = ei * sx * (sx - 1.0)
                If Math.Abs(sx) > 4.0 Then Exit For
                ' Values are scaled so cLow maps to 0 and cHigh maps to 1; zero or below is not
                ' drawn. For example, sx = 0.89 gives tmp = 1, il = 600 capped to 599, and x = 0,
                ' so larger values appear further left.
                tmp = (sx - cLow) / (cHigh - cLow)
                If tmp > 0 Then
                    Dim il As Integer = mCanvas.Width * tmp
                    il = Math.Min(Math.Abs(il), mCanvas.Width - 1)
                    ' The row is t capped at Height-1, so t = 400 lands on row 399.
                    mCanvas.SetPixel(mCanvas.Width - 1 - il, Math.Min(mCanvas.Height * (qp / rs), mCanvas.Height - 1), Color.Yellow)
                End If
            Next
            ' Repainting every third row shows progress without refreshing after every row.
            If qp Mod 3 = 0 Then pnlFull.Refresh()
        Next
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlFull.Paint
        ' The bitmap is created and filled with the gradient only on the first paint; later paints
        ' reuse it.
        If mCanvas Is Nothing Then
            mCanvas = New System.Drawing.Bitmap(600, 400, e.Graphics)

            Dim mBrush As System.Drawing.Brush = New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(650, 300), Color.IndianRed, Color.Blue)
            Dim mPen As System.Drawing.Pen = New Pen(mBrush, 1.0)

            Dim g As System.Drawing.Graphics = Graphics.FromImage(mCanvas)
            g.FillRectangle(mBrush, 0, 0, mCanvas.Width, mCanvas.Height)
            g.Dispose()
            mPen.Dispose()
            mBrush.Dispose()

            PictureBox1.Image = mCanvas
        End If

    End Sub

    Private Sub mTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTimer.Tick
        ' The timer is stopped before the work so the credits and the plot run only once.
        mTimer.Stop()
        Button1_Click(Nothing, Nothing)
    End Sub

End Class
