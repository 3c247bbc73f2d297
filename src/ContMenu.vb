''' <summary>
''' Main menu form for the contour-drawing program. Load sets the startup folder and the description
''' label, reads options and the recent-file list, then fills the six recent-file items. Each
''' handler checks shared module-level state (KdataChange, Npoint, Nelem, KindData) before opening
''' another form, and passes a mode through shared fields (InOut, KindDel, Fm) set just before the
''' form is shown. The recent-file items are rebuilt again only when the menu pops up and KnewUFileA
''' is positive.
''' </summary>
Public Class ContMenu
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化を InitializeComponent() 呼び出しの後で追加します。

    End Sub

    ''' <summary>
    ''' Opens recent-file entry i (1 to 6) with InOut 0 after the same unsaved-data prompt as the
    ''' file-read menu; the save menu uses 1.
    ''' </summary>
    Private Sub UFileAOpen(ByVal i As Integer)
        ' A nonzero KdataChange triggers the Yes/No prompt. Yes resets the flag and goes on; No
        ' exits leaving Fm and InOut unchanged.
        If KdataChange > 0 Then
            If MsgBox(Fm + "ファイルが変更されていますが、保存なしでよいですか？", MsgBoxStyle.YesNo, "データ変更の警告") = MsgBoxResult.Yes Then
                KdataChange = 0
            Else
                Exit Sub
            End If
        End If
        ' Fm and InOut are assigned before ContDat6 is created, so both hold the new values when
        ' that form starts.
        Fm = UFileA(i)
        InOut = 0
        Dim F As New ContDat6()
        F.Show()
    End Sub

    Private Sub UFileAtreat()
        ' Each of the six slots follows the same rule: a non-empty path enables the item and
        ' labels it with its slot number, so UFileA(2) = "a.dat" shows "2: a.dat"; an empty path
        ' disables the item and blanks its text.
        If UFileA(1) <> "" Then
            UseFileA1.Enabled = True
            UseFileA1.Text = "1: " & UFileA(1)
        Else
            UseFileA1.Enabled = False
            UseFileA1.Text = ""
        End If

        If UFileA(2) <> "" Then
            UseFileA2.Enabled = True
            UseFileA2.Text = "2: " & UFileA(2)
        Else
            UseFileA2.Enabled = False
            UseFileA2.Text = ""
        End If

        If UFileA(3) <> "" Then
            UseFileA3.Enabled = True
            UseFileA3.Text = "3: " & UFileA(3)
        Else
            UseFileA3.Enabled = False
            UseFileA3.Text = ""
        End If

        If UFileA(4) <> "" Then
            UseFileA4.Enabled = True
            UseFileA4.Text = "4: " & UFileA(4)
        Else
            UseFileA4.Enabled = False
            UseFileA4.Text = ""
        End If

        If UFileA(5) <> "" Then
            UseFileA5.Enabled = True
            UseFileA5.Text = "5: " & UFileA(5)
        Else
            UseFileA5.Enabled = False
            UseFileA5.Text = ""
        End If

        If UFileA(6) <> "" Then
            UseFileA6.Enabled = True
            UseFileA6.Text = "6: " & UFileA(6)
        Else
            UseFileA6.Enabled = False
            UseFileA6.Text = ""
        End If

        ' Clearing this stops UseFileA_Popup from rebuilding the items again until KnewUFileA is
        ' set above zero once more.
        KnewUFileA = 0

    End Sub

    Private Sub menuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEnd.Click
        ' With changed data, only Yes ends the program; No returns and leaves everything open. End
        ' stops the program at once, with no further prompts.
        If KdataChange > 0 Then
            If MsgBox(Fm + "ファイルが変更されていますが、保存なしでよいですか？", MsgBoxStyle.YesNo, "データ変更の警告") = MsgBoxResult.Yes Then
                End
            End If
        Else
            End
        End If
    End Sub

    Private Sub ContMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DirOpen = System.Windows.Forms.Application.StartupPath

        Dim S1 As String
        Dim S As String
        Dim S2 As String
        Dim S3 As String

        ' The label text is four lines joined with blank lines between them, using Cr, which is
        ' set here and used across the program.
        S1 = "等高線図はカラーフィルも可能"
        S2 = "入力データは三角形要素・節点または節点のみ"
        S3 = "節点データは（X座標、Y座標、Z値）"
        Cr = vbCrLf

        S = S1 + Cr + Cr + S2
        S = S + Cr + Cr + S3

        S1 = "全データ範囲を作画"

        Label1.Text = S + Cr + Cr + S1

        ' The default of 1 is set before OptFileIn, so it stays on unless OptFileIn changes it;
        ' the menu check reflects the value after reading.
        KdataBackup = 1

        OptFileIn()

        If KdataBackup > 0 Then MenuItem3.Checked = True

        ' UseFileAIn must run before UFileAtreat, which builds the menu items from UFileA.
        UseFileAIn()

        UFileAtreat()

    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        KfileOK = 1
    End Sub

    Private Sub MenuFile0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile0.Click
        If KdataChange > 0 Then
            If MsgBox(Fm + "ファイルが変更されていますが、保存なしでよいですか？", MsgBoxStyle.YesNo, "データ変更の警告") = MsgBoxResult.Yes Then
                KdataChange = 0
            Else
                Exit Sub
            End If
        End If
        ' Same prompt as UFileAOpen, but the current Fm is kept rather than replaced.
        InOut = 0
        Dim F As New ContDat6()
        F.Show()
    End Sub

    Private Sub MenuFile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile1.Click
        Dim F As New ContDat1()
        F.Show()
    End Sub

    Private Sub MenuFile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile2.Click
        'ヘッダー文字列の入力　等はここで行われる。
        InOut = 1
        Dim F As New ContDat6()
        F.Show()
    End Sub

    Private Sub MenuFile4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile4.Click
        ' Elem2DPrep runs before the drawing form is created.
        Elem2DPrep()
        Dim F As New Elem2DDraw()
        F.Show()
    End Sub

    Private Sub MenuFile5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile5.Click
        ' Generating elements needs at least one point and KindData other than 0; the messages
        ' treat 0 as the element-and-node format.
        If Npoint = 0 Then
            MsgBox("点が設定されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If KindData = 0 Then
            MsgBox("点設定のみのデータ形式でないと、要素の生成はできません！", MsgBoxStyle.OkOnly, "選択エラー")
            Exit Sub
        End If
        Dim F As New ContDat3()
        F.Show()

    End Sub

    Private Sub MenuFile6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile6.Click
        ' Element deletion needs Nelem > 0 and KindData other than 1, which the messages treat as
        ' the point-only format.
        If Nelem = 0 Then
            MsgBox("要素が設定されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If KindData = 1 Then
            MsgBox("要素・節点のデータ形式でないと、要素を削除できません！", MsgBoxStyle.OkOnly, "選択エラー")
            Exit Sub
        End If
        ' KindDel tells ContDel1 what to delete: 0 here with elements, 1 in MenuFile7 with nodes.
        KindDel = 0
        Dim F As New ContDel1()
        F.Show()
    End Sub

    Private Sub MenuFile7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile7.Click
        ' Mirrors the element check: node deletion needs points and a KindData other than 0.
        If Npoint = 0 Then
            MsgBox("節点が設定されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If KindData = 0 Then
            MsgBox("節点設定のみのデータ形式でないと、点を削除できません！", MsgBoxStyle.OkOnly, "選択エラー")
            Exit Sub
        End If
        KindDel = 1
        Dim F As New ContDel1()
        F.Show()
    End Sub

    Private Sub menuCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuCalc.Click
        ' Yes clears KdataChange before drawing even though nothing has been saved.
        If KdataChange > 0 Then
            If MsgBox(Fm + "ファイルが変更されていますが、保存なしでよいですか？", MsgBoxStyle.YesNo, "データ変更の警告") = MsgBoxResult.Yes Then
                KdataChange = 0
            Else
                Exit Sub
            End If
        End If
        Dim F As New ContDraw1()
        F.Show()
    End Sub

    Private Sub UseFileA1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileA1.Click
        UFileAOpen(1)
    End Sub


    Private Sub UseFileA2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileA2.Click
        UFileAOpen(2)
    End Sub

    Private Sub UseFileA3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileA3.Click
        UFileAOpen(3)
    End Sub

    Private Sub UseFileA4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileA4.Click
        UFileAOpen(4)
    End Sub

    Private Sub UseFileA5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileA5.Click
        UFileAOpen(5)
    End Sub

    Private Sub UseFileA6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileA6.Click
        UFileAOpen(6)
    End Sub

    Private Sub UseFileA_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileA.Popup
        ' The popup rebuilds the items only when KnewUFileA is positive, so an unchanged list is
        ' not rebuilt each time the menu opens.
        If KnewUFileA > 0 Then UFileAtreat()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' The check mark and KdataBackup always change together, and OptFileOut is called only
        ' after the new value is set.
        If MenuItem3.Checked Then
            MenuItem3.Checked = False
            KdataBackup = 0
        Else
            MenuItem3.Checked = True
            KdataBackup = 1
        End If

        OptFileOut()
    End Sub

End Class
