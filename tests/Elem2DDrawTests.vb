''' <summary>
''' 構造の作画 (Elem2DDraw): the drawing, the numbers, and the zoom by a dragged rectangle.
''' </summary>
Public Class Elem2DDrawTests
    ''' <summary>
    ''' MenuFile4 opens 構造の作画 on the data just read.
    ''' </summary>
    Private Shared Function Opened(ByVal t As TestUtil, ByVal text As String) As Elem2DDraw
        t.Read(t.WriteFile("g.csv", text))
        t.Menu.MenuFile4.PerformClick()
        Return TestUtil.Find(Of Elem2DDraw)()
    End Function

    ''' <summary>
    ''' XYCalc2 turns data coordinates into picture coordinates; adding 0.001 before CInt makes an
    ''' exact half such as 2.5 round up to 3 instead of to the even 2.
    ''' </summary>
    Private Shared Function Pixel(ByVal xb As Single, ByVal yb As Single) As Point
        XYCalc2(xb, yb)
        Return New Point(CInt(xb + 0.001), CInt(yb + 0.001))
    End Function

    ''' <summary>
    ''' Drags from data point (x1, y1) to (x2, y2) over the picture.
    ''' </summary>
    Private Shared Sub Drag(ByVal F As Elem2DDraw, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        Dim p1 = Pixel(x1, y1), p2 = Pixel(x2, y2)
        TestUtil.Mouse(F.PictureBox1, "OnMouseDown", p1.X, p1.Y)
        ' A move halfway between the two ends makes the press and release a drag rather than a
        ' click.
        TestUtil.Mouse(F.PictureBox1, "OnMouseMove", (p1.X + p2.X) \ 2, (p1.Y + p2.Y) \ 2)
        TestUtil.Mouse(F.PictureBox1, "OnMouseUp", p2.X, p2.Y)
    End Sub

    Private Shared Function Shown() As Integer()
        ' KdrawElem is compared from slot 1 and holds one flag per element, with 1 where the
        ' element is drawn.
        Return KdrawElem.Skip(1).ToArray()
    End Function

    <Fact>
    Public Sub DrawsEveryElementAndItsNumbers()
        Using t As New TestUtil()
            Dim F = Opened(t, TestUtil.GridData(3, 0))
            Dim before = New Bitmap(F.PictureBox1.Image)
            For k = 1 To Npoint
                Dim p = Pixel(X(k), Y(k))
                ' Every node is drawn in black at its computed pixel.
                Assert.Equal(Color.Black.ToArgb(), before.GetPixel(p.X, p.Y).ToArgb())
            Next
            Dim c = Pixel(15, 5)
            Assert.Equal(Color.LightYellow.ToArgb(), before.GetPixel(c.X, c.Y).ToArgb())
            ' Checking CheckBox1 sets KnumDisp and redraws with the numbers, which changes more
            ' than 50 pixels.
            F.CheckBox1.Checked = True
            Assert.Equal(1, KnumDisp)
            Dim after = CType(F.PictureBox1.Image, Bitmap)
            Dim changed = 0
            For px = 0 To after.Width - 1
                For py = 0 To after.Height - 1
                    If after.GetPixel(px, py) <> before.GetPixel(px, py) Then changed += 1
                Next
            Next
            Assert.True(changed > 50)
        End Using
    End Sub

    <Fact>
    Public Sub DragKeepsTheElementsInsideAndEnlargesThem()
        Using t As New TestUtil()
            Dim F = Opened(t, TestUtil.GridData(3, 0))
            Dim scale = XYscale
            ' The box x -1..11, y 9..21 wholly holds only element 5 (nodes 4, 5, 8) and element 6
            ' (nodes 4, 8, 7), which span x 0..10 and y 10..20. Fitting that 10-wide square
            ' instead of the 20-wide grid roughly doubles the scale.
            Drag(F, 11, 21, -1, 9)
            Assert.Equal({0, 0, 0, 0, 1, 1, 0, 0}, Shown())
            Assert.Equal(5, KE1)
            Assert.Equal(6, KE2)
            Assert.True(XYscale > 1.9 * scale)
            Assert.Equal(0F, XaxisMin)
            Assert.Equal(10.0F, YaxisMin)
            ' Button1 shows all eight elements again at the first scale.
            F.Button1.PerformClick()
            Assert.Equal(Enumerable.Repeat(1, 8), Shown())
            Assert.Equal(8, KE2)
            Assert.Equal(scale, XYscale)
        End Using
    End Sub

    <Fact>
    Public Sub DragKeepsThePointsInside()
        Using t As New TestUtil()
            Dim F = Opened(t, TestUtil.PointData)
            ' The box x 1..5, y 1..6 holds point 1 (1.5, 2) and point 2 (4, 5), but not point 3
            ' (7, 8).
            Drag(F, 1, 6, 5, 1)
            Assert.Equal({1, 1, 0}, Shown())
            Assert.Equal(1, KE1)
            Assert.Equal(2, KE2)
        End Using
    End Sub

    <Fact>
    Public Sub DragOverAnEmptyPartChangesNothing()
        Using t As New TestUtil()
            Dim F = Opened(t, TestUtil.GridData(3, 0))
            Dim scale = XYscale
            ' The box x 12..18, y 2..8 lies inside one cell and holds no node, so the view stays
            ' as it was.
            Drag(F, 12, 8, 18, 2)
            Assert.Equal(Enumerable.Repeat(1, 8), Shown())
            Assert.Equal(1, KE1)
            Assert.Equal(8, KE2)
            Assert.Equal(scale, XYscale)
        End Using
    End Sub
End Class
