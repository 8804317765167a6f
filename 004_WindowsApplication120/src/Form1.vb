''' <summary>
''' A timer animates circles drawn along an ellipse whose semi-axes and circle radius change on
''' every tick, each bouncing between fixed bounds. The circles are drawn into one shared bitmap,
''' which PictureBox1 then shows. The first paint starts the timer, and after 420 ticks another
''' executable is launched and the program ends.
''' </summary>
Public Class Form1
    Dim countN, dirN, exitN As Integer
    Dim pi = 3.14159
    Dim dth = 0.2
    Dim bmp1 As New Bitmap(2000, 1000)
    Dim clr3, clr2, cx, cy As Integer
    Dim b = 280, a = 400, rad = 230, clr1 = 85
    Dim xmax, x, y As Single
    Dim dc1 = -5
    Dim dc2 = -5
    Dim dc3 = -5
    Dim da = 25
    Dim db = 17
    Dim dr = 2
    Dim g1 As Graphics = Graphics.FromImage(bmp1)
    Private Sub Form1_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Timer1.Enabled = True
        Me.WindowState = FormWindowState.Maximized
        Me.Text = "043---   圓形 堆成的橢圓"
    End Sub

    ' Mono paints only the part of the form that no child covers, and PictureBox1 covers it all:
    ' invalidating the form once it is shown brings the first Form1_Paint, as Windows does.
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Invalidate()
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        exitN += 1
        ' The check fires on tick 421, since exitN is incremented before it.
        If exitN > 420 Then
            exitN = 0
            Process.Start("044123.exe")
            If Debugger.IsAttached Then Stop
            End
        End If
        b -= db
        a += da
        ' A step flips sign once its value leaves its range, so b falls 280, 263, and so on until
        ' it drops below 20, then rises again.
        If b < 20 Or b > 500 Then db = -db
        If a > 780 Or a < 26 Then da = -da

        rad += dr
        If rad > 480 Or rad < 20 Then dr = -dr
        xmax = a


        Dim p1 As New Pen(Color.FromArgb(0, 0, 180))

        Select Case dirN
            Case 0
                ' Clearing first stops circles from earlier ticks staying in the bitmap.
                g1.Clear(Color.Transparent)
                x = -xmax
                Do Until x > xmax
                    ' This gives the upper half of an ellipse with semi-axes a and b. Since x runs
                    ' from -a to a, the square root never gets a negative argument; with a=425 and
                    ' b=263, x=0 gives y=263.
                    y = (b / a) * Math.Sqrt(a * a - x * x)
                    g1.DrawEllipse(p1, 510 + x, 195 + y, rad, rad)
                    g1.DrawEllipse(p1, 510 + x, 195 - y, rad, rad)
                    x += 5
                Loop

                PictureBox1.Image = bmp1
        End Select
        p1.Dispose()

    End Sub
End Class
