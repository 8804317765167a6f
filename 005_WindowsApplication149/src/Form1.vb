''' <summary>
''' Animates four rings of circles by redrawing an off-screen bitmap on each timer tick and showing
''' it in PictureBox1. Each paint of the form resets the five nested radii and their steps and
''' starts the timer. Each tick bounces three colour channels and the five radii within limits,
''' sweeps the circle count up and down, and redraws every ring before handing the bitmap to the
''' picture box. After 925 ticks the tick handler starts another program and ends this one.
''' </summary>
Public Class Form1
    Dim d3 As Single = 13
    Dim d2 As Single = 9
    Dim d1 As Single = 5
    Dim countN As Integer
    Dim exitN As Integer
    Dim dirN As Integer
    Dim pi = 3.14159
    Dim dth = 0.2
    Dim bmp1 As New Bitmap(2000, 1000)
    Dim cx As Integer
    Dim cy As Integer
    Dim rad As Integer
    Dim m As Integer
    Dim dia1 As Single
    Dim dia2 As Single
    Dim dia3 As Single
    Dim thi As Single
    Dim thii As Single
    Dim clr1 = 185
    Dim clr2 = 160
    Dim clr3 = 170
    Dim rad1 As Integer
    Dim rad2 As Integer
    Dim rad3 As Integer
    Dim rad4 As Integer
    Dim rad5 As Integer
    Dim dr1 As Integer
    Dim dr2 As Integer
    Dim dr3 As Integer
    Dim dr4 As Integer
    Dim dr5 As Integer
    Dim n = 10
    Dim dn = 1
    ''' <summary>
    ''' Declared after bmp1 because field initialisers run in order; every tick draws into that
    ''' bitmap through this object.
    ''' </summary>
    Dim g1 As Graphics = Graphics.FromImage(bmp1)

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Every repaint restarts the radii, nested 700 > 550 > 400 > 240 > 100, with steps of 1 to
        ' 5.
        dr1 = 1 : dr2 = 2 : dr3 = 3 : dr4 = 4 : dr5 = 5
        rad1 = 700 : rad2 = 550 : rad3 = 400 : rad4 = 240 : rad5 = 100
        Timer1.Enabled = True
        Me.WindowState = FormWindowState.Maximized
        Me.Text = "067---  彈簧  "
    End Sub

    ' Mono paints only the part of the form that no child covers, and PictureBox1 covers it all:
    ' invalidating the form once it is shown brings the first Form1_Paint, as Windows does.
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Invalidate()
    End Sub
    Private Sub timer1_tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim p1, p2, p3, p4 As Pen

        exitN = exitN + 1
        If exitN > 925 Then
            exitN = 0
            Process.Start("068150.exe")
            If Debugger.IsAttached Then Stop
            End
        End If

        clr1 += d1
        ' A channel overshoots a limit by less than one step before its step flips, so it stays
        ' below 255; for example 170 + 13 * 6 = 248.
        If clr1 > 241 Or clr1 < 70 Then d1 = -d1

        clr2 += d2
        If clr2 > 241 Or clr2 < 70 Then d2 = -d2

        clr3 += d3
        If clr3 > 241 Or clr3 < 70 Then d3 = -d3

        rad1 += dr1
        ' Each radius bounces while keeping at least a 40-pixel gap to its neighbours, so the
        ' rings stay ordered from rad1 (at most 800) down to rad5 (at least 10).
        If rad1 > 800 Or rad1 < rad2 + 40 Then dr1 = -dr1

        rad2 += dr2
        If rad2 > rad1 - 40 Or rad2 < rad3 + 40 Then dr2 = -dr2

        rad3 += dr3
        If rad3 > rad2 - 40 Or rad3 < rad4 + 40 Then dr3 = -dr3

        rad4 += dr4
        If rad4 > rad3 - 40 Or rad4 < rad5 + 40 Then dr4 = -dr4

        rad5 += dr5
        If rad5 > rad4 - 40 Or rad5 < 10 Then dr5 = -dr5


        ' Circles fill the band between two adjacent radii: the centres sit on the middle radius,
        ' and each circle's radius is half the band. On the first tick, 701 and 552 give 626.5 and
        ' 74.5, which is stored as 74.
        dia1 = rad2
        dia3 = rad1
        dia2 = (dia1 + dia3) / 2
        rad = (dia3 - dia1) / 2
        ' n climbs from 10 to 141, then falls to 7 and turns at each end; dirN counts the low
        ' turns, wrapping after 5.
        n += dn
        If n < 8 Then
            dn = -dn
            dirN = dirN + 1
            If dirN > 5 Then
                dirN = 0
            End If
        End If

        If n > 140 Then
            dn = -dn
        End If



        p1 = New Pen(Color.FromArgb(clr1 * 0.5, clr2 * 0.5, clr3 * 0.5))
        p2 = New Pen(Color.FromArgb(clr1 * 0.7, clr2 * 0.7, clr3 * 0.7))
        p3 = New Pen(Color.FromArgb(clr1 * 0.8, clr2 * 0.8, clr3 * 0.8))
        p4 = New Pen(Color.FromArgb(clr1, clr2, clr3))

        thi = 2 * pi / n

        ' Clearing removes the previous frame before the rings are redrawn.
        g1.Clear(System.Drawing.Color.Transparent)

        For m = 1 To n
            ' DrawEllipse takes the top-left corner, so rad is subtracted from the centre point.
            cx = 640 + dia2 * Math.Cos(thi * m) - rad
            cy = 325 + dia2 * Math.Sin(thi * m) - rad
            g1.DrawEllipse(p1, cx, cy, 2 * rad, 2 * rad)
        Next

        dia1 = rad3
        dia3 = rad2
        dia2 = (dia1 + dia3) / 2
        rad = (dia3 - dia1) / 2

        For m = 1 To n
            cx = 640 + dia2 * Math.Cos(thi * m) - rad
            cy = 325 + dia2 * Math.Sin(thi * m) - rad
            g1.DrawEllipse(p2, cx, cy, 2 * rad, 2 * rad)
        Next

        dia1 = rad4
        dia3 = rad3
        dia2 = (dia1 + dia3) / 2
        rad = (dia3 - dia1) / 2

        For m = 1 To n
            cx = 640 + dia2 * Math.Cos(thi * m) - rad
            cy = 325 + dia2 * Math.Sin(thi * m) - rad
            g1.DrawEllipse(p3, cx, cy, 2 * rad, 2 * rad)
        Next


        dia1 = rad5
        dia3 = rad4
        dia2 = (dia1 + dia3) / 2
        rad = (dia3 - dia1) / 2

        For m = 1 To n
            cx = 640 + dia2 * Math.Cos(thi * m) - rad
            cy = 325 + dia2 * Math.Sin(thi * m) - rad
            g1.DrawEllipse(p4, cx, cy, 2 * rad, 2 * rad)
        Next
        ' Four new pens are made on every tick, so they are released here.
        p1.Dispose() : p2.Dispose() : p3.Dispose() : p4.Dispose()


        PictureBox1.Image = bmp1
    End Sub

End Class
