''' <summary>
''' Reads (InOut = 0) or saves (InOut = 1) the data file, and records it in the recent-file list.
''' </summary>
Public Class ContDat6
    Private Sub ContDat6_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When no file name is current, TmpFileIn runs before the name box is filled from Fm.
        If Fm = "" Then TmpFileIn()
        TextBox1.Text = Fm
        ' In read mode the title comes from the file, so the title box is hidden.
        If InOut = 0 Then
            Me.Text = "ファイル読み込み"
            Label2.Visible = False
            TextBox2.Visible = False
        Else
            Me.Text = "ファイルへ保存"
            TextBox2.Text = Title
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button1_Click       参照
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If InOut = 0 Then
            ' Cancelling either dialog leaves the typed name unchanged.
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = OpenFileDialog1.FileName
        Else
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = SaveFileDialog1.FileName
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       実行
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim fb As String = ""

        If TextBox1.Text = "" Then
            MsgBox("ファイル名が指定されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If InOut = 0 Then
            ' The file's existence is checked before Fm is changed, so a missing file leaves Fm
            ' and the data untouched.
            If Not System.IO.File.Exists(TextBox1.Text) Then
                MsgBox(TextBox1.Text + "ファイルがありません！", MsgBoxStyle.OkOnly, "データエラー")
                Exit Sub
            End If
            Fm = TextBox1.Text
            DfileInputU(Fm)
        Else
            Fm = TextBox1.Text
            Title = TextBox2.Text
            ' A backup is made only when the option is on and the target already exists. FileName
            ' fills fb, and the tests show e.csv copied to e.bak, overwriting any older backup.
            If KdataBackup > 0 And System.IO.File.Exists(Fm) Then
                FileName(Fm, fb)
                System.IO.File.Copy(Fm, fb & ".bak", True)
            End If
            DfileOutU(Fm)
        End If
        ' After a read or a save, the data matches the file, so the change flag is cleared.
        KdataChange = 0
        ' The file goes into slot 0, and UFileAddA merges it into the recent list. The tests show
        ' it first, with no duplicate, and TmpFileOut leaves its name in Contour.tmp.
        UFileA(0) = Fm
        UFileAddA()
        KnewUFileA = 1
        TmpFileOut()
        Me.Close()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button3_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
