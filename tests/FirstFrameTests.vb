Imports Xunit

' Each program's Form1 as its start makes it: shown, first painted, then drawn by Timer1. Timer1 is
' stopped after the frames a test looks at, long before the tick that hands on and ends the process.
Public Class FirstFrameTests
    Private Shared Function Frames(form As Form, timer As Timer, count As Integer) As List(Of Bitmap)
        Dim shots As New List(Of Bitmap)
        Dim picture = CType(form.Controls(0), PictureBox)
        AddHandler timer.Tick, Sub()
                                   shots.Add(CType(picture.Image.Clone(), Bitmap))
                                   If shots.Count = count Then timer.Enabled = False
                               End Sub
        form.Show()
        Dim clock = Diagnostics.Stopwatch.StartNew()
        Do While shots.Count < count And clock.ElapsedMilliseconds < 20000
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
        Assert.Equal(count, shots.Count)
        Return shots
    End Function

    Private Shared Sub AssertPixel(expected As Color, frame As Bitmap, x As Integer, y As Integer)
        Assert.Equal(expected.ToArgb(), frame.GetPixel(x, y).ToArgb())
    End Sub

    ' g1.Clear(Color.Transparent) leaves what no shape covers with alpha 0.
    Private Shared Sub AssertClear(frame As Bitmap, x As Integer, y As Integer)
        Assert.Equal(0, frame.GetPixel(x, y).A)
    End Sub

    ' First tick: dia 82, rad 41, so the first hexagon sits at (184, 205); dirN 0 picks Case 0.
    <Fact>
    Public Sub Program061143DrawsRingedCirclesAtTheCorners()
        Using form As New WindowsApplication143.Form1()
            Dim frame = Frames(form, form.Timer1, 1)(0)
            Assert.Equal("061---  苯環 角點上的圓  ", form.Text)
            AssertPixel(Color.FromArgb(237, 28, 36), frame, 194, 205)
            AssertPixel(Color.FromArgb(255, 242, 255), frame, 187, 205)
            AssertPixel(Color.FromArgb(200, 255, 255), frame, 184, 205)
            AssertClear(frame, 0, 0)
        End Using
    End Sub

    <Fact>
    Public Sub Program060142DrawsShadedDiscsBehindTheHexagons()
        Using form As New WindowsApplication142.Form1()
            Dim frame = Frames(form, form.Timer1, 1)(0)
            Assert.Equal("060---  苯環上的圓  彩色背景 ", form.Text)
            AssertPixel(Color.FromArgb(237, 28, 36), frame, 194, 205)
            AssertPixel(Color.FromArgb(190, 23, 29), frame, 140, 205)
            AssertClear(frame, 0, 0)
        End Using
    End Sub

    ' First column: the colours have stepped once, to 155, 148 and 153; the hexagon round (0, 0) is
    ' filled last, in (clr1, clr2 * 0.2, clr3 * 0.2).
    <Fact>
    Public Sub Program065147DrawsHexagonsWithSquares()
        Using form As New WindowsApplication147.Form1()
            Dim frame = Frames(form, form.Timer1, 1)(0)
            Assert.Equal("065---  苯環上的旋轉方塊  ", form.Text)
            AssertPixel(Color.FromArgb(155, 30, 31), frame, 10, 10)
        End Using
    End Sub

    ' First tick: a 425, rad 232; the circle at x = -a has its top-left corner at (85, 195).
    <Fact>
    Public Sub Program043120DrawsAnEllipseOfCircles()
        Using form As New WindowsApplication120.Form1()
            Dim frame = Frames(form, form.Timer1, 1)(0)
            Assert.Equal("043---   圓形 堆成的橢圓", form.Text)
            AssertPixel(Color.FromArgb(0, 0, 180), frame, 85, 311)
            AssertClear(frame, 10, 10)
        End Using
    End Sub

    ' First tick: rad4 244 and rad5 105, so the inner ring's circles have radius 70 on a ring of 174.5
    ' round (640, 325); the one at angle 0 starts at x 744.
    <Fact>
    Public Sub Program067149DrawsRingsOfCircles()
        Using form As New WindowsApplication149.Form1()
            Dim frame = Frames(form, form.Timer1, 1)(0)
            Assert.Equal("067---  彈簧  ", form.Text)
            AssertPixel(Color.FromArgb(190, 169, 183), frame, 744, 325)
            AssertClear(frame, 640, 325)
        End Using
    End Sub

    ' First tick: rad 306 at angle 0.02 puts the star's centre at (956, 356), drawn in (4, 6, 8).
    <Fact>
    Public Sub Program039106DrawsAStarOfLines()
        Using form As New WindowsApplication106.Form1()
            Dim frame = Frames(form, form.Timer1, 1)(0)
            Assert.Equal("039--- 幾何形的重疊", form.Text)
            AssertPixel(Color.FromArgb(4, 6, 8), frame, 1056, 356)
            AssertClear(frame, 10, 10)
        End Using
    End Sub

    ' dia climbs 82, 84 ... 100 in ten ticks; at the eleventh it passes 100, turns, and dirN moves
    ' the fill from Case 0 to Case 1. rad 50 puts the first hexagon at (225, 250), rad 51 at (230, 255).
    <Fact>
    Public Sub DiscColourTurnsToTheNextCaseWhenDiaReverses()
        Using benzene As New WindowsApplication143.Form1(), coloured As New WindowsApplication142.Form1()
            For Each shots In {Frames(benzene, benzene.Timer1, 11), Frames(coloured, coloured.Timer1, 11)}
                AssertPixel(Color.FromArgb(237, 28, 36), shots(9), 235, 250)
                AssertPixel(Color.FromArgb(255, 127, 39), shots(10), 240, 255)
            Next
        End Using
    End Sub
End Class
