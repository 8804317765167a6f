' Animates a grid of hexagram figures whose rings swell and shrink with a timer. Form1_Paint sets
' the starting size, maximizes the form and starts Timer1. Each tick then redraws the whole frame
' on the off-screen bitmap bmp1 and hands it to PictureBox1. The fields carry the animation state
' from tick to tick: size, step direction, colour index and the exit counter. After a fixed number
' of ticks the program launches another executable and ends.
Imports System.Math

Public Class Form1
    ''' <summary>
    ''' The loop counters i, j, m and n are fields, not locals, so every loop in timer1_tick shares
    ''' and overwrites them.
    ''' </summary>
    Dim cx, cy, tx, ty, i, j, m, n, countN, rayN, rayNH, exitN, dirN, horiN, vertN As Integer
    ''' <summary>
    ''' Slots 0 to 5 hold the six vertices of a hexagon; slots 6 and 7 repeat slots 0 and 1 so that
    ''' index i + 2 stays in bounds when i is 5.
    ''' </summary>
    Dim x(7), y(7), xx(7), yy(7) As Integer
    Dim rad, dia As Integer
    ''' <summary>
    ''' ddia is the size step per tick, and its sign is the direction of growth; pi is a rounded
    ''' constant, so vertex positions carry a tiny error.
    ''' </summary>
    Dim ddia = 2, pi = 3.14159
    ''' <summary>
    ''' Every frame is drawn on this 2000 by 1000 bitmap through g1, and anything outside it is
    ''' clipped.
    ''' </summary>
    Dim bmp1 As New Bitmap(2000, 1000)
    Dim g1 As Graphics = Graphics.FromImage(bmp1)
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' dia and rad are set back to 80 and 40 on every paint of the form, not only the first.
        dia = 80
        rad = 40
        Timer1.Enabled = True
        WindowState = FormWindowState.Maximized
        Text = "061---  苯環 角點上的圓  "
    End Sub

    ' Mono paints only the part of the form that no child covers, and PictureBox1 covers it all:
    ' invalidating the form once it is shown brings the first Form1_Paint, as Windows does.
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Invalidate()
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' exitN counts ticks: 152 ticks draw a frame, and on the 153rd the program starts
        ' "062144.exe" from the working directory and ends without drawing.
        exitN += 1
        If (exitN > 152) Then
            exitN = 0
            Process.Start("062144.exe")
            ' Stop breaks into the debugger only when one is attached; End then ends the process.
            If Debugger.IsAttached Then Stop
            End
        End If
        ' Clearing first keeps the previous, differently sized frame from showing through.
        g1.Clear(Color.Transparent)
        countN += 1
        If (countN > 200) Then
            countN = 0
        End If
        ' dia is always even because it starts at 80 and moves by 2, so rad below is exactly half
        ' of it. From 80 it rises to 102, where the step turns to -2 and dirN advances; it then
        ' falls to 8, turns again, and so on.
        dia += ddia
        If dia > 100 Or dia < 10 Then
            ddia = -ddia
            dirN += 1
            ' dirN cycles through 0 to 7, one value per bounce, and picks one of eight fill
            ' colours below.
            If dirN > 7 Then
                dirN = 0
            End If
        End If
        rad = Int(dia / 2)
        ' horiN and vertN are the last column and row indexes. With rad 40: horiN = Int(1400 / 9 /
        ' 40) = 3 (four columns) and vertN = Int(80 / 40) = 2 (three rows). With rad 4: 38 and 20,
        ' so smaller figures tile far more of the bitmap.
        horiN = Int(1400 / 9 / rad)
        vertN = Int(80 / rad)
        '---------------------設定圓的實心線的點-------------------------
        For m = 0 To horiN Step 1
            For n = 0 To vertN Step 1
                ' Columns are 9 rad apart and rows 10 rad apart. cy = 5 rad places the top outer
                ' vertex at y = rad, so its ring just touches the top edge; with rad 40, cy runs
                ' 200, 600, 1000.
                cx = 4.5 * rad + m * 9 * rad
                cy = 5 * rad + n * 10 * rad
                For i = 0 To 5 Step 1
                    ' Angles start at pi/6 and step by pi/3, giving a hexagon with vertices
                    ' straight above and below the centre, at distance 2 rad.
                    tx = cx + 2 * rad * Cos(pi / 6 + i * pi / 3)
                    ty = cy + 2 * rad * Sin(pi / 6 + i * pi / 3)
                    x(i) = tx
                    y(i) = ty
                Next i
                For i = 0 To 5 Step 1
                    ' The outer hexagon has the same angles at twice the distance, so each outer
                    ' vertex lies in line with an inner one.
                    tx = cx + 4 * rad * Cos(pi / 6 + i * pi / 3)
                    ty = cy + 4 * rad * Sin(pi / 6 + i * pi / 3)
                    xx(i) = tx
                    yy(i) = ty
                Next i
                ' Dot radii scale with size: rad 40 gives rayN 13 and rayNH 6, so the dots are 27
                ' and 13 pixels across; at rad 4, rayNH is 0 and the highlight is a single pixel.
                rayN = Int(rad / 3)
                rayNH = Int(rad / 6)
                Select Case dirN
                    Case 2
                        ' Every case draws the same pattern and differs only in colour: a full dot
                        ' at the centre and at all twelve vertices, then a smaller pale dot on top
                        ' of each.
                        Dim b As New SolidBrush(Color.FromArgb(255, 242, 0))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                    Case 4
                        Dim b As New SolidBrush(Color.FromArgb(0, 162, 232))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                    Case 3
                        Dim b As New SolidBrush(Color.FromArgb(34, 177, 76))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                    Case 0
                        Dim b As New SolidBrush(Color.FromArgb(237, 28, 36))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                    Case 6
                        Dim b As New SolidBrush(Color.FromArgb(163, 73, 164))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                    Case 7
                        Dim b As New SolidBrush(Color.FromArgb(255, 174, 201))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                    Case 1
                        Dim b As New SolidBrush(Color.FromArgb(255, 127, 39))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                    Case 5
                        Dim b As New SolidBrush(Color.FromArgb(63, 72, 204))
                        g1.FillEllipse(b, cx - rayN, cy - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(b, x(i) - rayN, y(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                            g1.FillEllipse(b, xx(i) - rayN, yy(i) - rayN, 2 * rayN + 1, 2 * rayN + 1)
                        Next i
                        Dim bh As New SolidBrush(Color.FromArgb(255, 242, 255))
                        g1.FillEllipse(bh, cx - rayNH, cy - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        For i = 0 To 5 Step 1
                            g1.FillEllipse(bh, x(i) - rayNH, y(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                            g1.FillEllipse(bh, xx(i) - rayNH, yy(i) - rayNH, 2 * rayNH + 1, 2 * rayNH + 1)
                        Next i
                End Select

                Dim p As New Pen(Color.FromArgb(200, 255, 255))
                ' A ring of diameter dia + 1 is centred on the centre and on each inner vertex;
                ' offsetting by rad centres it exactly because dia is even.
                g1.DrawEllipse(p, cx - rad, cy - rad, dia + 1, dia + 1)
                For i = 0 To 5 Step 1
                    g1.DrawEllipse(p, x(i) - rad, y(i) - rad, dia + 1, dia + 1)
                Next i
                ' The wrap copies are made after the vertex loops, so they always match the
                ' current figure.
                x(6) = x(0)
                y(6) = y(0)
                x(7) = x(1)
                y(7) = y(1)
                For i = 0 To 5 Step 1
                    g1.DrawEllipse(p, xx(i) - rad, yy(i) - rad, dia + 1, dia + 1)
                Next i
                xx(6) = xx(0)
                yy(6) = yy(0)
                xx(7) = xx(1)
                yy(7) = yy(1)
                '----------------------畫線 小圓與大圓
                For i = 0 To 5 Step 1
                    ' Joining i to i + 1 draws each hexagon's edges, and joining i to i + 2 draws
                    ' the two triangles of a six-pointed star.
                    g1.DrawLine(p, x(i), y(i), x(i + 1), y(i + 1))
                    g1.DrawLine(p, xx(i), yy(i), xx(i + 1), yy(i + 1))
                    g1.DrawLine(p, x(i), y(i), x(i + 2), y(i + 2))
                    g1.DrawLine(p, xx(i), yy(i), xx(i + 2), yy(i + 2))
                Next i
                For i = 0 To 5 Step 1
                    For j = 0 To 5 Step 1
                        ' Each of the 6 inner vertices is joined to all 6 outer vertices, 36 lines
                        ' per figure.
                        g1.DrawLine(p, x(i), y(i), xx(j), yy(j))
                    Next j
                Next i


            Next n
        Next m

        ' The same bitmap object is assigned on every tick, after all figures for the frame are
        ' drawn.
        PictureBox1.Image = bmp1
    End Sub


End Class
