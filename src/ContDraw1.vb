''' <summary>
''' X and Y axis conditions of the graph. The axes take the whole data range.
''' </summary>
Public Class ContDraw1
    Private Sub ContDraw1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim k As Integer

        ' The first point seeds each minimum and maximum. With no points the loop does not run,
        ' and the previous ranges remain.
        For k = 1 To Npoint
            If k = 1 Then
                XdMin = X(1)
                XdMax = X(1)
                YdMin = Y(1)
                YdMax = Y(1)
                ZdMin = Z(1)
                ZdMax = Z(1)
            Else
                If X(k) < XdMin Then XdMin = X(k)
                If X(k) > XdMax Then XdMax = X(k)
                If Y(k) < YdMin Then YdMin = Y(k)
                If Y(k) > YdMax Then YdMax = Y(k)
                If Z(k) < ZdMin Then ZdMin = Z(k)
                If Z(k) > ZdMax Then ZdMax = Z(k)
            End If
        Next k
        ' The axes and contour range are reset to the full data range each time this form opens.
        XaxisMin = XdMin
        XaxisMax = XdMax
        YaxisMin = YdMin
        YaxisMax = YdMax
        ZdispMin = ZdMin
        ZdispMax = ZdMax
        CYfigure = 1
        ' A zero means the value is unset, so defaults apply here: 5 mesh divisions on each axis,
        ' and -1 for XlenStd.
        If MeshX = 0 Then MeshX = 5
        If MeshY = 0 Then MeshY = 5
        If XlenStd = 0 Then XlenStd = -1
        ' Str puts a leading space before non-negative numbers, which spaces the label out.
        Label1.Text = "X：" & Str(XdMin) & " ～" & Str(XdMax) & "　　Y：" & Str(YdMin) & " ～" & Str(YdMax) & vbCrLf & "Z：" & Str(ZdMin) & " ～" & Str(ZdMax)
        TextBox1.Text = NameX
        TextBox2.Text = NameY
        TextBox3.Text = Str(MeshX)
        TextBox4.Text = Str(MeshY)
        TextBox5.Text = Str(Ksfx)
        TextBox6.Text = Str(Ksfy)
        TextBox7.Text = Str(XlenStd)
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button1_Click       次へ
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The graph needs elements, so point-only data, or data with no elements, is refused
        ' before any setting is stored.
        If Nelem = 0 Or KindData = 1 Then
            MsgBox("要素が設定されていません！節点のみのデータは、要素の生成で要素を作ってください。", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        NameX = TextBox1.Text
        NameY = TextBox2.Text
        ' Val reads the leading number and gives 0 for text, and CInt rounds it. For example,
        ' "7.6" gives 8 and "abc" gives 0, which becomes 5 again the next time the form loads.
        MeshX = CInt(Val(TextBox3.Text))
        MeshY = CInt(Val(TextBox4.Text))
        Ksfx = CInt(Val(TextBox5.Text))
        Ksfy = CInt(Val(TextBox6.Text))
        XlenStd = CSng(Val(TextBox7.Text))
        Dim F As New ContDraw2()
        ' The next form is shown before this one closes, so the settings above are already in the
        ' shared values it reads.
        F.Show()
        Me.Close()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
