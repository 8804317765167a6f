''' <summary>
''' Animates a tiled pattern of glowing discs with hexagonal circle-and-line figures over them. The
''' Paint handler sets the starting size, starts Timer1 and maximizes the form. Each tick clears the
''' shared off-screen bitmap bmp1 and redraws every tile into it, then shows the bitmap in
''' PictureBox1. The diameter dia grows and shrinks between bounds, and each reversal moves dirN to
''' the next of eight colour schemes. After 152 ticks, the next tick launches another executable and
''' ends the program.
''' </summary>
Public Class Form1
    Dim cx As Integer
    Dim cy As Integer
    Dim tx As Integer
    Dim ty As Integer
    Dim i As Integer
    Dim j As Integer
    Dim m As Integer
    Dim n As Integer
    Dim countN As Integer
    Dim exitN As Integer
    Dim dirN = 0
    Dim horiN As Integer
    Dim vertN As Integer
    Dim x(7) As Integer
    Dim y(7) As Integer
    Dim xx(7) As Integer
    Dim yy(7) As Integer
    Dim rad As Integer
    Dim dia As Integer
    Dim ddia = 2
    Dim pi = 3.14159
    ''' <summary>
    ''' Fixed 2000x1000 canvas reused on every tick; anything drawn past its edges is clipped.
    ''' </summary>
    Dim bmp1 As New Bitmap(2000, 1000)
    Dim g1 As Graphics = Graphics.FromImage(bmp1)
    ''' <summary>
    ''' Runs on every repaint, not just once, so each repaint resets dia to 80 and rad to 40.
    ''' </summary>
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        dia = 80
        rad = 40
        Timer1.Enabled = True
        Me.WindowState = FormWindowState.Maximized
        Me.Text = "060---  苯環上的圓  彩色背景 "
    End Sub

    ' Mono paints only the part of the form that no child covers, and PictureBox1 covers it all:
    ' invalidating the form once it is shown brings the first Form1_Paint, as Windows does.
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Invalidate()
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' exitN counts ticks; the test first passes when exitN reaches 153. The relative file name
        ' resolves against the current working directory.
        exitN += 1
        If exitN > 152 Then
            exitN = 0
            Process.Start("061143.exe")
            If Debugger.IsAttached Then Stop
            End
        End If
        ' Transparent clear wipes the previous frame, because the same bitmap carries over between
        ' ticks.
        g1.Clear(Color.Transparent)
        countN += 1
        If countN > 200 Then
            countN = 0
        End If

        ' dia bounces by overshooting a bound before reversing. Starting at 80 with step 2 it
        ' reaches 102 and then turns back, and it goes down to 8 before rising again. Each turn
        ' advances dirN, wrapping 7 to 0.
        dia += ddia
        If dia > 100 Or dia < 10 Then
            ddia = -ddia
            dirN += 1
            If dirN > 7 Then dirN = 0
        End If

        ' dia starts at 80 and changes by 2, so it stays even and rad is exactly half of it.
        rad = Int(dia / 2)
        ' Tile counts shrink as discs grow. At rad 40, horiN is Int(3.89) = 3 and vertN is 2,
        ' giving 4 by 3 tiles. At rad 4 this becomes 39 by 21 tiles.
        horiN = Int(1400 / 9 / rad)
        vertN = Int(80 / rad)
        For m = 0 To horiN
            For n = 0 To vertN
                ' Tile centres are 9*rad apart across and 10*rad apart down. At rad 40 this gives
                ' cx = 180 + 360m and cy = 200 + 400n.
                cx = 4.5 * rad + m * 9 * rad
                cy = 5 * rad + n * 10 * rad
                ' Draws from the largest disc (radius 5*rad) down to the smallest, so smaller,
                ' brighter discs land on top. For i from 0 to 4, each colour formula stays within
                ' 0 to 255.
                For i = 4 To 0 Step -1
                    Select Case dirN
                        Case 2
                            Dim brush = New SolidBrush(Color.FromArgb(255 - 50 * i, 242 - 48 * i, 0))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)
                        Case 4
                            Dim brush = New SolidBrush(Color.FromArgb(0, 162 - 32 * i, 232 - 46 * i))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)
                        Case 3
                            Dim brush = New SolidBrush(Color.FromArgb(34 - 6 * i, 177 - 35 * i, 76 - 15 * i))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)
                        Case 0
                            Dim brush = New SolidBrush(Color.FromArgb(237 - 47 * i, 28 - 5 * i, 36 - 7 * i))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)

                        Case 6
                            Dim brush = New SolidBrush(Color.FromArgb(163 - 32 * i, 73 - 14 * i, 164 - 32 * i))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)
                        Case 7
                            Dim brush = New SolidBrush(Color.FromArgb(255 - 51 * i, 174 - 34 * i, 201 - 40 * i))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)
                        Case 1
                            Dim brush = New SolidBrush(Color.FromArgb(255 - 50 * i, 127 - 25 * i, 39 - 7 * i))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)
                        Case 5
                            Dim brush = New SolidBrush(Color.FromArgb(63 - 12 * i, 72 - 14 * i, 204 - 40 * i))
                            g1.FillEllipse(brush, cx - i * rad - rad, cy - i * rad - rad, (i + 1) * rad * 2, (i + 1) * rad * 2)
                    End Select
                Next
                Dim pen As New Pen(Color.FromArgb(200, 255, 255))

                g1.DrawEllipse(pen, cx - rad, cy - rad, dia + 1, dia + 1)
                For i = 0 To 5
                    ' Six points at distance 2*rad, at angles 30° + 60°·i, form a hexagon. Circles
                    ' of radius rad centred there touch the central circle.
                    tx = cx + 2 * rad * Math.Cos(pi / 6 + i * pi / 3)
                    ty = cy + 2 * rad * Math.Sin(pi / 6 + i * pi / 3)
                    x(i) = tx
                    y(i) = ty
                    g1.DrawEllipse(pen, tx - rad, ty - rad, dia + 1, dia + 1)
                Next
                ' Copying vertices 0 and 1 into slots 6 and 7 lets the loops below use i+1 and i+2
                ' without wrapping.
                x(6) = x(0)
                y(6) = y(0)
                x(7) = x(1)
                y(7) = y(1)

                For i = 0 To 5
                    ' Outer hexagon at distance 4*rad, with the same angles as the inner ring.
                    tx = cx + 4 * rad * Math.Cos(pi / 6 + i * pi / 3)
                    ty = cy + 4 * rad * Math.Sin(pi / 6 + i * pi / 3)
                    xx(i) = tx
                    yy(i) = ty
                    g1.DrawEllipse(pen, tx - rad, ty - rad, dia + 1, dia + 1)
                Next
                xx(6) = xx(0)
                yy(6) = yy(0)
                xx(7) = xx(1)
                yy(7) = yy(1)

                For i = 0 To 5
                    ' Each ring gets its hexagon sides and its skip-one chords, which trace two
                    ' overlapping triangles.
                    g1.DrawLine(pen, x(i), y(i), x(i + 1), y(i + 1))
                    g1.DrawLine(pen, xx(i), yy(i), xx(i + 1), yy(i + 1))
                    g1.DrawLine(pen, x(i), y(i), x(i + 2), y(i + 2))
                    g1.DrawLine(pen, xx(i), yy(i), xx(i + 2), yy(i + 2))
                Next
                For i = 0 To 5
                    ' Joins every inner vertex to every outer vertex, 36 lines per tile.
                    For j = 0 To 5
                        g1.DrawLine(pen, x(i), y(i), xx(j), yy(j))
                    Next
                Next
                pen.Dispose()
            Next
        Next
        PictureBox1.Image = bmp1
    End Sub
End Class
