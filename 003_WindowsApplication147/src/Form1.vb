' Animates a field of rotating hexagons, each ringed by six squares, drawn into one off-screen
' bitmap that PictureBox1 shows. Form1_Paint sets the starting colours, size and colour steps and
' enables Timer1. Each tick then advances the shared size, angle and colour state, clears the
' bitmap, redraws two offset grids of shapes and hands the bitmap to the picture box. After 925
' ticks the tick handler starts another program and ends this one.
Imports System
Imports System.Windows.Forms

Public Class Form1
    Dim cx As Integer
    Dim cy As Integer
    Dim tx As Integer
    Dim ty As Integer
    Dim px As Integer
    Dim py As Integer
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
    Dim thi As Single
    Dim dthi = 0.04
    Dim ddia = 2
    Dim clr1 As Integer
    Dim clr2 As Integer
    Dim clr3 As Integer
    Dim d1 As Integer
    Dim d2 As Integer
    Dim d3 As Integer
    Dim hexagon(5) As Point
    Dim tetra(3) As Point
    Dim pi = 3.14159
    ''' <summary>
    ''' Every tick draws through g1 into this one bitmap, so shapes outside its 2000 by 1000 area
    ''' are never seen.
    ''' </summary>
    Dim bmp1 As New Bitmap(2000, 1000)
    Dim g1 As Graphics = Graphics.FromImage(bmp1)
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        clr1 = 150
        clr2 = 150
        clr3 = 150
        d1 = 5
        d2 = -2
        d3 = 3
        dia = 80
        ' rad is kept at half of dia, as the tick recomputes it.
        rad = 40
        Timer1.Enabled = True
        Me.WindowState = FormWindowState.Maximized
        Me.Text = "065---  苯環上的旋轉方塊  "
    End Sub

    ' Mono paints only the part of the form that no child covers, and PictureBox1 covers it all:
    ' invalidating the form once it is shown brings the first Form1_Paint, as Windows does.
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Invalidate()
    End Sub
    Private Sub timer1_tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        exitN = exitN + 1
        ' With one increment per tick, the 926th tick launches the next program and ends this one.
        If exitN > 925 Then
            exitN = 0
            System.Diagnostics.Process.Start("066148.exe")
            If Debugger.IsAttached Then Stop
            End
        End If
        g1.Clear(Color.Transparent)

        countN += 1
        If countN > 200 Then countN = 0
        dia += ddia
        ' The size bounces. Starting at 80 and growing by 2, dia reaches 202 on tick 61, which
        ' flips ddia to -2. It then shrinks until it drops below 10 (to 8) and flips back.
        If dia > 200 Or dia < 10 Then ddia = -ddia
        rad = Int(dia / 2)
        ' Int floors, so bigger shapes mean fewer cells: at dia 80, horiN = Int(4.375) = 4 and
        ' vertN = Int(1.43) = 1.
        horiN = Int(1400 / dia / 4)
        vertN = Int(800 / dia / 7)
        thi += dthi
        If thi > 2 * pi Then thi -= 2 * pi
        For m = 0 To horiN + 1
            '修改色彩
            clr1 = clr1 + d1
            ' Each channel steps and reverses only after leaving 116..248, so it can overshoot.
            ' clr1 climbs 150, 155 … 250 before turning back.
            If clr1 > 248 Or clr1 < 116 Then d1 = -d1
            clr2 = clr2 + d2
            If clr2 > 248 Or clr2 < 116 Then d2 = -d2
            clr3 = clr3 + d3
            If clr3 > 248 Or clr3 < 116 Then d3 = -d3
            PictureBox1.BackColor = Color.FromArgb(clr1 * 0.8, clr2 * 0.4, clr3 * 0.4)
            Dim sbrush As New SolidBrush(Color.FromArgb(clr1, clr2 * 0.2, clr3 * 0.2))
            Dim sbrush3 As New SolidBrush(Color.FromArgb(clr1, clr2, clr3))

            For n = 0 To vertN
                ' The column pitch is 2*dia + dia*√3 and the row pitch is dia*(4 + 3√3/2), about
                ' 298.6 and 527.8 pixels at dia 80.
                cx = Int(m * (2 * dia + dia * Math.Sqrt(3)))
                cy = Int(n * dia * (4 + 3 * Math.Sqrt(3) / 2))
                For i = 0 To 5
                    ' The hexagon vertices lie at radius 2*rad, rotated by thi. x(6), x(7), y(6)
                    ' and y(7) repeat the first two vertices, but only indexes 0 to 5 reach the
                    ' polygon.
                    tx = cx + 2 * rad * Math.Cos(thi + i * pi / 3)
                    ty = cy + 2 * rad * Math.Sin(thi + i * pi / 3)
                    x(i) = tx : y(i) = ty
                Next
                x(6) = x(0) : y(6) = y(0) : x(7) = x(1) : y(7) = y(1)
                For i = 0 To 5
                    hexagon(i) = New Point(x(i), y(i))
                    '小方塊
                    tx = cx + dia * Math.Cos(thi + i * pi / 3)
                    ty = cy + dia * Math.Sin(thi + i * pi / 3)
                    tetra(0) = New Point(tx, ty) : px = tx : py = ty
                    tx = px + dia * Math.Cos(thi + pi / 6 + i * pi / 3)
                    ty = py + dia * Math.Sin(thi + pi / 6 + i * pi / 3)
                    tetra(1) = New Point(tx, ty)
                    tx = px + dia * Math.Cos(thi + pi / 6 + i * pi / 3 + pi / 2)
                    ty = py + dia * Math.Sin(thi + pi / 6 + i * pi / 3 + pi / 2)
                    tetra(3) = New Point(tx, ty)
                    tx = px + Math.Sqrt(2) * dia * Math.Cos(thi + pi / 6 + i * pi / 3 + pi / 4)
                    ty = py + Math.Sqrt(2) * dia * Math.Sin(thi + pi / 6 + i * pi / 3 + pi / 4)
                    tetra(2) = New Point(tx, ty)
                    g1.FillPolygon(sbrush3, tetra)
                Next
                ' The hexagon is filled after its squares, so it covers their inner corners.
                g1.FillPolygon(sbrush, hexagon)
            Next
            sbrush.Dispose() : sbrush3.Dispose()
        Next


        ' This pass reuses the colours left by the first pass without stepping them. It shifts
        ' every cell by dia + √3*dia/2 across and 3/2*dia + √3*dia down, so its cells fall between
        ' those of the first grid.
        For m = 0 To horiN + 1
            '修改色彩
            PictureBox1.BackColor = Color.FromArgb(clr1 * 0.8, clr2 * 0.4, clr3 * 0.4)
            Dim sbrush1 As New SolidBrush(Color.FromArgb(clr1, clr2 * 0.2, clr3 * 0.2))
            Dim sbrush3 As New SolidBrush(Color.FromArgb(clr1, clr2, clr3))

            For n = 0 To vertN
                cx = Int(m * (2 * dia + dia * Math.Sqrt(3)) + dia + Math.Sqrt(3) * dia / 2)
                cy = Int(n * dia * (4 + 3 * Math.Sqrt(3) / 2) + 3 / 2 * dia + Math.Sqrt(3) * dia)
                For i = 0 To 5
                    tx = cx + 2 * rad * Math.Cos(thi + i * pi / 3)
                    ty = cy + 2 * rad * Math.Sin(thi + i * pi / 3)
                    x(i) = tx : y(i) = ty
                Next
                x(6) = x(0) : y(6) = y(0) : x(7) = x(1) : y(7) = y(1)
                For i = 0 To 5
                    hexagon(i) = New Point(x(i), y(i))
                    '小方塊
                    tx = cx + dia * Math.Cos(thi + i * pi / 3)
                    ty = cy + dia * Math.Sin(thi + i * pi / 3)
                    tetra(0) = New Point(tx, ty) : px = tx : py = ty
                    tx = px + dia * Math.Cos(thi + pi / 6 + i * pi / 3)
                    ty = py + dia * Math.Sin(thi + pi / 6 + i * pi / 3)
                    tetra(1) = New Point(tx, ty)
                    tx = px + dia * Math.Cos(thi + pi / 6 + i * pi / 3 + pi / 2)
                    ty = py + dia * Math.Sin(thi + pi / 6 + i * pi / 3 + pi / 2)
                    tetra(3) = New Point(tx, ty)
                    tx = px + Math.Sqrt(2) * dia * Math.Cos(thi + pi / 6 + i * pi / 3 + pi / 4)
                    ty = py + Math.Sqrt(2) * dia * Math.Sin(thi + pi / 6 + i * pi / 3 + pi / 4)
                    tetra(2) = New Point(tx, ty)
                    g1.FillPolygon(sbrush3, tetra)
                Next
                g1.FillPolygon(sbrush1, hexagon)
            Next
            sbrush1.Dispose() : sbrush3.Dispose()
        Next
        ' Assigning the finished bitmap makes the picture box show this frame.
        PictureBox1.Image = bmp1
    End Sub
End Class
