''' <summary>
''' Contour conditions of the graph: the range and number of the contour intervals, and lines
''' or colour fill.
''' </summary>
Public Class ContDraw2
    Private Sub ContDraw2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A zero interval count means unset, so 10 is used.
        If MeshZ = 0 Then MeshZ = 10
        Label1.Text = "Z値の範囲：" & Str(ZdMin) & " ～" & Str(ZdMax)
        ' ZdispMin and ZdispMax arrive from ContDraw1's load, which sets them to the data's Z
        ' range.
        TextBox1.Text = Str(ZdispMin)
        TextBox2.Text = Str(ZdispMax)
        TextBox3.Text = Str(MeshZ)
        If Kcolorfill = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button1_Click       作画
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' ContDraw3 divides by the number of intervals and by the range.
        If Val(TextBox3.Text) < 1 Then
            ' Val gives "0.5" a value below 1, so it is refused, while "1.4" passes and CInt makes
            ' it 1.
            MsgBox("等高線の分割数は1以上にしてください！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If Val(TextBox2.Text) <= Val(TextBox1.Text) Then
            ' Equal values such as 5 and 5 are refused as well. Both checks finish before anything
            ' is stored.
            MsgBox("等高線の最大値は最小値より大きくしてください！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ZdispMin = CSng(Val(TextBox1.Text))
        ZdispMax = CSng(Val(TextBox2.Text))
        MeshZ = CInt(Val(TextBox3.Text))
        If RadioButton1.Checked Then
            Kcolorfill = 0
        Else
            Kcolorfill = 1
        End If
        Dim F As New ContDraw3()
        F.Show()
        Me.Close()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' ContDraw1's load resets the contour range to the data range, so values typed here are
        ' lost on going back.
        Dim F As New ContDraw1()
        F.Show()
        Me.Close()
    End Sub
End Class
