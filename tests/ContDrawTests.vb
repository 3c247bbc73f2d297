''' <summary>
''' グラフ作画: ContDraw1 → ContDraw2 → ContDraw3, and ContDraw3's 戻る and コピー印刷.
''' </summary>
Public Class ContDrawTests
    ''' <summary>
    ''' グラフ作画 → 次へ → the contour conditions; fill chooses カラーフィル.
    ''' </summary>
    Private Shared Function Drawn(ByVal t As TestUtil, ByVal fill As Boolean) As ContDraw3
        ' GridData(4, 0) gives 16 nodes with Z = x + 2y, from 0 at (0, 0) up to 30 + 2 × 30 = 90
        ' at (30, 30), the range that FillsBandsFromBlueToRed expects.
        t.Read(t.WriteFile("g.csv", TestUtil.GridData(4, 0)))
        t.Menu.menuCalc.PerformClick()
        TestUtil.Find(Of ContDraw1)().Button1.PerformClick()
        Dim F2 As ContDraw2 = TestUtil.Find(Of ContDraw2)()
        ' BackShowsTheConditionsUsed reads TextBox3 back as 8, and a 0 in it is refused with
        ' データエラー.
        F2.TextBox3.Text = "8"
        ' Both buttons are set so that the choice does not depend on which one the form checks
        ' when it opens.
        F2.RadioButton2.Checked = fill
        F2.RadioButton1.Checked = Not fill
        F2.Button1.PerformClick()
        ' Find gives Nothing when ContDraw3 was not opened, so a refused condition shows up here
        ' as a null form.
        Return TestUtil.Find(Of ContDraw3)()
    End Function

    ''' <summary>
    ''' Counts the pixels left of xend (the legend lies right of Xupper) for which test holds.
    ''' </summary>
    Private Shared Function Count(ByVal b As Bitmap, ByVal xend As Single, ByVal test As Func(Of Color, Boolean)) As Integer
        Dim n = 0
        ' Both bounds are inclusive, so column CInt(xend) is counted too, and every row of the
        ' bitmap is scanned.
        For px = 0 To CInt(xend)
            For py = 0 To b.Height - 1
                If test(b.GetPixel(px, py)) Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub FillsBandsFromBlueToRed()
        Using t As New TestUtil()
            Dim F = Drawn(t, True)
            ' The display range comes from the data alone: 0 and 90 are the lowest and highest Z
            ' on the 4 × 4 grid.
            Assert.Equal(0F, ZdispMin)
            Assert.Equal(90.0F, ZdispMax)
            Assert.Equal(1, Kcolorfill)
            Dim b = CType(F.PictureBox1.Image, Bitmap)
            ' ColorSet's scale: the lowest band blue (0, 48, 191), the middle green, the top red (255, 1, 0).
            Assert.True(Count(b, Xupper, Function(c) c.R = 0 And c.G < 100 And c.B > 127) > 100)
            Assert.True(Count(b, Xupper, Function(c) c.R = 255 And c.G < 100 And c.B = 0) > 100)
            ' A strong green with no red marks the middle bands between the blue and red ends.
            Assert.True(Count(b, Xupper, Function(c) c.R = 0 And c.G > 150 And c.B < 150) > 100)
        End Using
    End Sub

    <Fact>
    Public Sub DrawsColouredLinesOnWhite()
        Using t As New TestUtil()
            Dim F = Drawn(t, False)
            Dim b = CType(F.PictureBox1.Image, Bitmap)
            ' A pixel counts as coloured when its brightest and dullest channels differ by more
            ' than 100: white, grey and black give a spread near 0, and the top red (255, 1, 0)
            ' gives 255.
            Dim coloured = Count(b, Xupper, Function(c) Math.Max(c.R, Math.Max(c.G, c.B)) - Math.Min(c.R, Math.Min(c.G, c.B)) > 100)
            Assert.True(coloured > 100)
            ' Line mode leaves the map mostly white, with more than 20 white pixels for each
            ' coloured one.
            Assert.True(Count(b, Xupper, Function(c) c.ToArgb() = Color.White.ToArgb()) > 20 * coloured)
        End Using
    End Sub

    <Fact>
    Public Sub RedrawsWithGridlinesAndTogglesTheScreenSize()
        Using t As New TestUtil()
            Dim F = Drawn(t, True)
            ' Dark pixels, with every channel under 60, are counted to detect what the redraw
            ' adds.
            Dim black As Func(Of Color, Boolean) = Function(c) c.R < 60 And c.G < 60 And c.B < 60
            Dim before = Count(F.PictureBox1.Image, Xupper, black)
            ' RadioButton2 is the option whose redraw by Button4 must add more than 100 dark
            ' pixels, as checked below.
            F.RadioButton2.PerformClick()
            ' An empty or zero text size keeps the size last used.
            F.TextBox1.Text = ""
            F.TextBox2.Text = "0"
            F.Button4.PerformClick()
            ' The emptied and zeroed boxes are rewritten with the sizes kept, 11 and 9, each after
            ' a leading space.
            Assert.Equal(" 11", F.TextBox1.Text)
            Assert.Equal(" 9", F.TextBox2.Text)
            Assert.True(Count(F.PictureBox1.Image, Xupper, black) > before + 100)
            ' Kscreen is shared program state, so its value is kept here and put back at the end
            ' for the tests that follow.
            Dim k = Kscreen
            F.Button3.PerformClick()
            ' 1 - k toggles the value: 0 becomes 1 and 1 becomes 0.
            Assert.Equal(1 - k, Kscreen)
            ' The new value is written at once as the second line of ContMenu.tmp in the test
            ' folder.
            Assert.Equal(CStr(Kscreen), File.ReadAllLines(Path.Combine(t.Dir, "ContMenu.tmp"))(1))
            Assert.Equal(F.PictureBox1.Size, F.PictureBox1.Image.Size)
            ' Only the size for Kscreen = 1 is pinned down; for the other value the picture is
            ' only checked against its image.
            If Kscreen = 1 Then Assert.Equal(New Size(720, 450), F.PictureBox1.Size)
            Kscreen = k
        End Using
    End Sub

    <Fact>
    Public Sub ALevelThroughANodeKeepsTheEdgesTheNextLevelCrosses()
        Using t As New TestUtil()
            ' Node 2 lies on the top level 20, between node 3 below and node 1 above.
            t.Read(t.WriteFile("t.csv", "プログラム名,Contour" & vbCrLf & "データ種別, 0" & vbCrLf & "三角" & vbCrLf & "節点数, 3" & vbCrLf &
                "要素数, 1" & vbCrLf & "要素データ" & vbCrLf & " 1, 1, 2, 3" & vbCrLf & "節点データ" & vbCrLf & " 1, 0, 0, 40" & vbCrLf &
                " 2, 10, 0, 20" & vbCrLf & " 3, 5, 10, 0" & vbCrLf))
            t.Menu.menuCalc.PerformClick()
            TestUtil.Find(Of ContDraw1)().Button1.PerformClick()
            Dim F2 As ContDraw2 = TestUtil.Find(Of ContDraw2)()
            ' TextBox2, which BackShowsTheConditionsUsed reads back as 90, takes the top level 20,
            ' and TextBox3 takes 2 intervals.
            F2.TextBox2.Text = "20"
            F2.TextBox3.Text = "2"
            F2.Button1.PerformClick()
            ' The crossings kept for a level above 20 lie on edge 1 (nodes 1-2) and edge 3 (nodes 3-1).
            Dim ksnum = GetType(ContDraw3).GetField("Ksnum", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Equal({1, 3}, CType(ksnum.GetValue(TestUtil.Find(Of ContDraw3)()), Integer()).Skip(1).Take(2))
        End Using
    End Sub

    <Fact>
    Public Sub DragPansAndAClickDoesNot()
        Using t As New TestUtil()
            Dim F = Drawn(t, True)
            Dim xmove = GetType(ContDraw3).GetField("Xmove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            TestUtil.Mouse(F.PictureBox1, "OnMouseDown", 100, 100)
            TestUtil.Mouse(F.PictureBox1, "OnMouseMove", 150, 130)
            TestUtil.Mouse(F.PictureBox1, "OnMouseUp", 150, 130)
            ' The drag moved 150 - 100 = 50 pixels to the right, and Xmove holds that 50.
            Assert.Equal(50.0F, CSng(xmove.GetValue(F)))
            ' A press and release at one spot, with no move between them, must leave the pan at
            ' 50, neither adding to it nor resetting it.
            TestUtil.Mouse(F.PictureBox1, "OnMouseDown", 300, 300)
            TestUtil.Mouse(F.PictureBox1, "OnMouseUp", 300, 300)
            Assert.Equal(50.0F, CSng(xmove.GetValue(F)))
        End Using
    End Sub

    <Fact>
    Public Sub BackShowsTheConditionsUsed()
        Using t As New TestUtil()
            Dim F = Drawn(t, True)
            ' Button2 is 戻る: it closes ContDraw3 and brings back ContDraw2.
            F.Button2.PerformClick()
            Dim F2 As ContDraw2 = TestUtil.Find(Of ContDraw2)()
            Assert.Null(TestUtil.Find(Of ContDraw3)())
            Assert.Equal(8, CInt(F2.TextBox3.Text))
            ' TextBox2 shows 90, the ZdispMax the drawing used.
            Assert.Equal(90, CInt(F2.TextBox2.Text))
            Assert.True(F2.RadioButton2.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub RefusesNoIntervalsAndPointOnlyData()
        Using t As New TestUtil()
            t.Read(t.WriteFile("g.csv", TestUtil.GridData(3, 0)))
            t.Menu.menuCalc.PerformClick()
            TestUtil.Find(Of ContDraw1)().Button1.PerformClick()
            Dim F2 As ContDraw2 = TestUtil.Find(Of ContDraw2)()
            F2.TextBox3.Text = "0"
            ' Answer clicks OK on each box and returns the titles, so exactly one box titled
            ' データエラー must have opened.
            Assert.Equal({"データエラー"}, TestUtil.Answer(DialogResult.OK, Sub() F2.Button1.PerformClick()))
            Assert.Null(TestUtil.Find(Of ContDraw3)())
            ' F2 is disposed so that the Null check on ContDraw2 below can only fail through a
            ' form the point data opens.
            F2.Dispose()
            ' PointData is kind 1, nodes without elements, and ContDraw1 refuses it before
            ' ContDraw2 can open.
            t.Read(t.WriteFile("p.csv", TestUtil.PointData))
            t.Menu.menuCalc.PerformClick()
            Dim F1 As ContDraw1 = TestUtil.Find(Of ContDraw1)()
            Assert.Equal({"データエラー"}, TestUtil.Answer(DialogResult.OK, Sub() F1.Button1.PerformClick()))
            Assert.Null(TestUtil.Find(Of ContDraw2)())
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheTitleAndTheMap()
        Using t As New TestUtil()
            Dim F = Drawn(t, True)
            ' PreviewPrintController keeps each page as an image instead of sending it to a
            ' printer.
            Dim pc As New Printing.PreviewPrintController()
            F.PrintDocument1.PrintController = pc
            ' Button1 is コピー印刷.
            F.Button1.PerformClick()
            Dim page = pc.GetPreviewPageInfo()
            Assert.Single(page)
            Dim b As New Bitmap(page(0).Image)
            ' The title at (20, 20), and the map left of the page's legend at x = 580.
            Assert.True(Count(b, 300, Function(c) c.R < 100 And c.G < 100 And c.B < 100) > 50)
            Assert.True(Count(b, 580, Function(c) c.R = 255 And c.G < 100 And c.B = 0) > 100)
            ' The same page to the default printer: the page's graphics stay with the print controller.
            F.PrintDocument1.PrintController = New Printing.StandardPrintController()
            ' No assertion follows, so the test only needs this print to finish without throwing.
            F.Button1.PerformClick()
        End Using
    End Sub
End Class
