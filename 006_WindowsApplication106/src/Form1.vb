''' <summary>
''' Animates overlapping geometric line figures that pile up on one off-screen bitmap, driven
''' entirely by Timer1. The form's paint starts the timer. Each tick then shifts the pen colour,
''' moves a centre point around a circle about (650, 350), and draws one family of figures there
''' through g1 onto bmp1. Because bmp1 is never cleared, each tick's lines overlap all earlier ones.
''' After 851 ticks the form starts another executable and ends the program.
''' </summary>
Public Class Form1
    Dim d3 As Single = 8
    Dim d2 As Single = 6
    Dim d1 As Single = 4
    Dim countN As Integer
    Dim HV As Integer
    Dim rptN As Integer
    Dim exitN As Integer
    Dim thi As Single
    Dim thi2 As Single
    Dim dthi = 0.02
    ''' <summary>
    ''' Canvas for every figure; g1 draws into it, and nothing ever clears it.
    ''' </summary>
    Dim bmp1 As New Bitmap(2000, 1000)
    Dim clr3, clr2, clr1 As Integer
    Dim rad = 300
    Dim drad = 6
    Dim x1, y1, x2, y2, x3, y3, x4, y4, x5, y5, dx, dy As Integer
    Dim drawN As Integer
    Dim n As Integer
    Dim fx, fy As Integer
    Dim tmrItv = 100
    Dim p2x = 200
    Dim p2y = 150
    Dim g2L = 3
    Dim g2h = 3
    Dim enlg = 294
    Dim dg2L = 1
    Dim p2xd = 5
    Dim p2yd = 3
    Dim cx As Object = 350
    Dim cy As Object = 250
    Dim g1 As Graphics = Graphics.FromImage(bmp1)
    Dim rayx As Integer
    Dim rayy As Integer
    Dim endx As Integer
    Dim endy As Integer
    ''' <summary>
    ''' Any paint runs this handler, but only the first one changes anything: it enables the timer
    ''' and maximizes the form.
    ''' </summary>
    Private Sub Form1_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Timer1.Enabled = True
        Me.WindowState = FormWindowState.Maximized
        Me.Text = "039--- 幾何形的重疊"
    End Sub

    ' Mono paints only the part of the form that no child covers, and PictureBox1 covers it all:
    ' invalidating the form once it is shown brings the first Form1_Paint, as Windows does.
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Invalidate()
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' On the 851st tick this launches 040107.exe, breaks into an attached debugger, and then
        ' End terminates the program.
        exitN += 1
        If exitN > 850 Then
            exitN = 0
            Process.Start("040107.exe")
            If Debugger.IsAttached Then Stop
            End
        End If
        ' countN runs 0 to 199, so the figure pattern repeats every 200 ticks.
        countN += 1
        If countN > 199 Then countN = 0
        Dim ranBrush As New SolidBrush(Color.FromArgb(clr1, clr2, clr3))

        HV = Int(Rnd() * 2)
        x1 = 0 : y1 = 0 : x2 = Rnd() * 55 + 10
        ' Each channel climbs from 0 by its step and is reset once past 254, keeping FromArgb
        ' within 0–255. For example, clr3 goes from 248 to 256 and is reset to 115.
        clr2 = clr2 + d2 : If clr2 > 254 Then clr2 = 110
        clr1 = clr1 + d1 : If clr1 > 254 Then clr1 = 120
        clr3 = clr3 + d3 : If clr3 > 254 Then clr3 = 115
        ' drad flips sign outside 50–600. The For loops in Cases 1 to 3 reuse rad and leave it at
        ' 410 (10 plus 16 steps of 25), so the orbit radius jumps there.
        rad += drad : If rad > 600 Or rad < 50 Then drad = -drad
        ' thi2 wraps near 2π. The figure centre sits rad from (650, 350); for example, thi2 0 and
        ' rad 300 give (950, 350).
        thi2 += dthi : If thi2 > 6.2832 Then thi2 = 0
        rayx = rad * Math.Cos(thi2) + 650
        rayy = rad * Math.Sin(thi2) + 350

        Dim pns As New Pen(Color.FromArgb(clr1, clr2, clr3))
        ' "/" yields a Double that is rounded to even on assignment. countN 0–25 gives 0, 26–74
        ' gives 1, 75–125 gives 2, and 126–174 gives 3. For 175–199 it gives 4, which no Case
        ' matches. Example: countN 60 gives 1.2, so 1.
        rptN = countN / 50
        Select Case rptN
            Case 0
                ' About 126 rays, one every 0.05 radians. The loop leaves thi just past 6.283, and
                ' Cases 1–3 use that value as their first vertex angle.
                For thi = 0 To 6.283 Step 0.05
                    endx = rayx + Math.Cos(thi) * 400
                    endy = rayy + Math.Sin(thi) * 400
                    g1.DrawLine(pns, rayx, rayy, endx, endy)
                Next
            Case 1
                ' Sixteen concentric triangles with circumradius rad*2, from 20 to 770 in steps of
                ' 50, with vertices 2*3.1415/3 radians apart.
                For rad = 10 To 400 Step 25
                    x1 = rayx + Math.Cos(thi) * rad * 2
                    y1 = rayy + Math.Sin(thi) * rad * 2
                    x2 = rayx + Math.Cos(thi + 2 * 3.1415 / 3) * rad * 2
                    y2 = rayy + Math.Sin(thi + 2 * 3.1415 / 3) * rad * 2
                    x3 = rayx + Math.Cos(thi + 4 * 3.1415 / 3) * rad * 2
                    y3 = rayy + Math.Sin(thi + 4 * 3.1415 / 3) * rad * 2
                    g1.DrawLine(pns, x1, y1, x2, y2)
                    g1.DrawLine(pns, x1, y1, x3, y3)
                    g1.DrawLine(pns, x3, y3, x2, y2)
                Next
            Case 2
                ' The same construction with four vertices, 3.1415/2 apart, which gives squares.
                For rad = 10 To 400 Step 25
                    x1 = rayx + Math.Cos(thi) * rad * 2
                    y1 = rayy + Math.Sin(thi) * rad * 2
                    x2 = rayx + Math.Cos(thi + 3.1415 / 2) * rad * 2
                    y2 = rayy + Math.Sin(thi + 3.1415 / 2) * rad * 2
                    x3 = rayx + Math.Cos(thi + 3.1415) * rad * 2
                    y3 = rayy + Math.Sin(thi + 3.1415) * rad * 2
                    x4 = rayx + Math.Cos(thi + 3 * 3.1415 / 2) * rad * 2
                    y4 = rayy + Math.Sin(thi + 3 * 3.1415 / 2) * rad * 2
                    g1.DrawLine(pns, x1, y1, x2, y2)
                    g1.DrawLine(pns, x4, y4, x3, y3)
                    g1.DrawLine(pns, x3, y3, x2, y2)
                    g1.DrawLine(pns, x1, y1, x4, y4)
                Next
            Case 3
                ' The same construction with five vertices, 2*3.1415/5 apart, which gives
                ' pentagons.
                For rad = 10 To 400 Step 25
                    x1 = rayx + Math.Cos(thi) * rad * 2
                    y1 = rayy + Math.Sin(thi) * rad * 2
                    x2 = rayx + Math.Cos(thi + 3.1415 * 2 / 5) * rad * 2
                    y2 = rayy + Math.Sin(thi + 3.1415 * 2 / 5) * rad * 2
                    x3 = rayx + Math.Cos(thi + 3.1415 * 4 / 5) * rad * 2
                    y3 = rayy + Math.Sin(thi + 3.1415 * 4 / 5) * rad * 2
                    x4 = rayx + Math.Cos(thi + 3.1415 * 6 / 5) * rad * 2
                    y4 = rayy + Math.Sin(thi + 3.1415 * 6 / 5) * rad * 2
                    x5 = rayx + Math.Cos(thi + 3.1415 * 8 / 5) * rad * 2
                    y5 = rayy + Math.Sin(thi + 3.1415 * 8 / 5) * rad * 2
                    g1.DrawLine(pns, x1, y1, x2, y2)
                    g1.DrawLine(pns, x4, y4, x3, y3)
                    g1.DrawLine(pns, x3, y3, x2, y2)
                    g1.DrawLine(pns, x5, y5, x4, y4)
                    g1.DrawLine(pns, x5, y5, x1, y1)
                Next
        End Select
        pns.Dispose() : ranBrush.Dispose()
        ' Reassigning bmp1 makes the PictureBox show the lines just drawn.
        PictureBox1.Image = bmp1
    End Sub
End Class
