''' <summary>
''' Draws the elements, or the points of point-only data, numbered KE1 to KE2 whose KdrawElem is
''' set. A rectangle dragged with the left button keeps only what lies inside and enlarges it.
''' </summary>
Public Class Elem2DDraw
    ''' <summary>
    ''' PicImage is the whole picture, rebuilt on every draw. Kdrag is 1 while a left-button drag is
    ''' in progress.
    ''' </summary>
    Private PicImage As Bitmap
    Private Kdrag As Integer

    Private Sub DrawExe()
        Dim k, m As Integer
        Dim xb, yb, xmax, ymax As Single
        ' Element and point numbers are drawn at size KnumSize.
        Dim font1 As New Font("ＭＳ ゴシック", KnumSize)

        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = PicImage
        Dim gr As Graphics = Graphics.FromImage(PicImage)
        gr.Clear(Color.White)
        ' A margin of 20 pixels is left on every side; a box 400 wide is drawn from 20 to 380.
        Xlower = 20
        Xupper = PictureBox1.Width - 20
        Ylower = 20
        Yupper = PictureBox1.Height - 20
        ' AxisCheck2D works over the items KE1 to KE2, and DrawScale then fits those axis values
        ' into the drawing area in pixels.
        AxisCheck2D(KE1, KE2, XaxisMin, xmax, YaxisMin, ymax)
        DrawScale(gr.DpiX, gr.DpiY, Xupper - Xlower, Yupper - Ylower, XaxisMin, xmax, YaxisMin, ymax)
        For k = KE1 To KE2
            If KdrawElem(k) > 0 Then
                If KindData = 0 Then
                    For m = 1 To 3
                        ' Each corner's node coordinates go through XYCalc2 to pixels and are
                        ' stored in Xdraw/Ydraw(1..3), which PaintExe fills as a triangle.
                        xb = X(NNelem(k, m))
                        yb = Y(NNelem(k, m))
                        XYCalc2(xb, yb)
                        Xdraw(m) = xb
                        Ydraw(m) = yb
                    Next m
                    PaintExe(gr, 3, Color.LightYellow, 1)
                    ' The number is written at the centre of the element.
                    xb = (Xdraw(1) + Xdraw(2) + Xdraw(3)) / 3
                    ' For corners at pixels (0,0), (30,0) and (0,30), the number is placed at
                    ' (10,10).
                    yb = (Ydraw(1) + Ydraw(2) + Ydraw(3)) / 3
                Else
                    xb = X(k)
                    yb = Y(k)
                    XYCalc2(xb, yb)
                    ' Each point is drawn as a 5-by-5 square from xb-2 to xb+2, centred on the
                    ' point.
                    gr.FillRectangle(Brushes.Black, xb - 2, yb - 2, 5, 5)
                End If
                If KnumDisp > 0 Then
                    ' The label's top left corner sits at the centre or at the point.
                    gr.DrawString(Str(k), font1, Brushes.Blue, xb, yb)
                End If
            End If
        Next k
        ' Only the Graphics is disposed; the bitmap stays in use as the picture's image.
        gr.Dispose()
    End Sub

    Private Sub Elem2DDraw_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Indexes 1 and 2 hold the two corners of the dragged rectangle.
        ReDim Xmouse(2)
        ReDim Ymouse(2)
        DrawExe()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            KnumDisp = 1
        Else
            KnumDisp = 0
        End If
        ' Changing the check box redraws at once, with the current range KE1 to KE2.
        DrawExe()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button1_Click       全体表示
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Elem2DPrep()
        ' KnumDisp is set from the box after Elem2DPrep, so the shown numbers follow the check
        ' box.
        If CheckBox1.Checked Then KnumDisp = 1
        DrawExe()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Only the left button starts a drag. Both corners start at the press point, so a click
        ' without movement gives an empty rectangle.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Xmouse(1) = e.X
            Ymouse(1) = e.Y
            Xmouse(2) = e.X
            Ymouse(2) = e.Y
            Kdrag = 1
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If Kdrag > 0 Then
            Xmouse(2) = e.X
            Ymouse(2) = e.Y
            ' Invalidate only repaints the picture box; Paint then draws the rectangle over the
            ' kept image.
            PictureBox1.Invalidate()
        End If
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' The rectangle is drawn only during a drag, so the repaint after release removes it.
        If Kdrag > 0 Then DrawFocusRect(e.Graphics)
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim k1, k2 As Integer
        Dim xb As Single

        ' A release with no drag started, such as after a right press, is ignored.
        If Kdrag = 0 Then Exit Sub
        Kdrag = 0
        Xmouse(2) = e.X
        Ymouse(2) = e.Y
        ' ElemSearch2 and ElemSearch2P expect corner 1 at the left and top.
        If Xmouse(1) > Xmouse(2) Then
            ' A drag from (300,50) to (100,200) ends with corner 1 at (100,50) and corner 2 at
            ' (300,200).
            xb = Xmouse(1)
            Xmouse(1) = Xmouse(2)
            Xmouse(2) = xb
        End If
        If Ymouse(1) > Ymouse(2) Then
            xb = Ymouse(1)
            Ymouse(1) = Ymouse(2)
            Ymouse(2) = xb
        End If
        ' MouseCalc2 runs after the corners are ordered.
        MouseCalc2()
        If KindData = 0 Then
            ElemSearch2(k1, k2)
        Else
            ElemSearch2P(k1, k2)
        End If
        ' A k1 of 0 means nothing was found inside; the range is then kept, and only the rectangle
        ' is cleared.
        If k1 > 0 Then
            KE1 = k1
            KE2 = k2
            DrawExe()
        Else
            PictureBox1.Invalidate()
        End If
    End Sub
End Class
